' Stand-in for the host program: the plug-in frame (loading, header, properties, session, log).
Imports System.IO

Namespace TORTERIO.PlugInLib

    ''' <summary>Base of every plug-in control; the host sets PlugInManager before showing it.</summary>
    Public Class AbstractPlugInUC
        Inherits UserControl
        Public Property PlugInManager As PlugInManager
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute
        Public ReadOnly Property Name As String
        Public ReadOnly Property Visible As Boolean
        Public ReadOnly Property Title As String
        Public Sub New(name As String, visible As Boolean, title As String, flag As Boolean, info As String, enabled As Boolean)
            Me.Name = name
            Me.Visible = visible
            Me.Title = title
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute
        Public ReadOnly Property ModuleName As String
        Public Sub New(moduleName As String, description As String)
            Me.ModuleName = moduleName
        End Sub
    End Class

    Public Class PlugInManager
        Public Shared Property Instance As PlugInManager
        Public Shared Property AppDataPath As String = ""
        Public Shared Property ReportsPath As String = ""
        Public Property SecurityProvider As Secure.Interface.ISecurityProvider

        ''' <summary>The host has no help viewer here: it shows the requested topic in a window.</summary>
        Public Shared Sub ShowHelp(owner As Control, url As String)
            Dim f As New Form With {.Text = "Hilfe", .Name = "FHilfe", .Size = New Size(500, 120)}
            f.Controls.Add(New Label With {.Text = url, .Dock = DockStyle.Fill, .Name = "lbTopic"})
            f.Show(owner)
        End Sub
    End Class

    Public Class ucHeader
        Inherits UserControl
        Private lbTitle As New Label With {.Dock = DockStyle.Fill, .Font = New Font("Arial", 14.0!), .TextAlign = ContentAlignment.MiddleLeft}
        Public WithEvents cmdHelp As New Button With {.Text = "?", .Dock = DockStyle.Right, .Width = 32, .Name = "cmdHelp"}
        Public WithEvents cmdReports As New Button With {.Text = "Berichte", .Dock = DockStyle.Right, .Width = 70}
        Public Event HelpClicked As EventHandler

        Public Sub New()
            Controls.Add(lbTitle)
            Controls.Add(cmdReports)
            Controls.Add(cmdHelp)
        End Sub
        Public Property Title As String
            Get
                Return lbTitle.Text
            End Get
            Set(value As String)
                lbTitle.Text = value
            End Set
        End Property
        Public Property ShowReports As Boolean
            Get
                Return cmdReports.Visible
            End Get
            Set(value As Boolean)
                cmdReports.Visible = value
            End Set
        End Property
        Public Property ShowHelp As Boolean
            Get
                Return cmdHelp.Visible
            End Get
            Set(value As Boolean)
                cmdHelp.Visible = value
            End Set
        End Property
        Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
            RaiseEvent HelpClicked(Me, e)
        End Sub
    End Class
End Namespace

Namespace TORTERIO.XMLStructure
    ''' <summary>The host's open project: the data sources it knows by name.</summary>
    Public Class XMLProject
        Public Shared Property ActiveProject As XMLProject
        Private ReadOnly m_Default As TORTERIODataSource
        Public Sub New(defaultSource As TORTERIODataSource)
            m_Default = defaultSource
        End Sub
        ''' <summary>This host has one database, so every name gives it.</summary>
        Public Function GetDataSource(name As String) As TORTERIODataSource
            Return m_Default
        End Function
    End Class
End Namespace

Namespace TORTERIO
    ''' <summary>Settings of the host, read at start from a key=value file.</summary>
    Public Class PropertyService
        Private Shared ReadOnly m_Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Shared Sub Load(file As String)
            m_Values.Clear()
            If file = "" OrElse Not IO.File.Exists(file) Then Return
            For Each line As String In IO.File.ReadAllLines(file)
                Dim i As Integer = line.IndexOf("="c)
                If i > 0 AndAlso Not line.TrimStart.StartsWith("#") Then m_Values(line.Substring(0, i).Trim) = line.Substring(i + 1).Trim
            Next
        End Sub

        Public Shared Function [Get](Of T)(key As String, defaultValue As T) As T
            Dim value As String = Nothing
            If Not m_Values.TryGetValue(key, value) Then Return defaultValue
            Return CType(Convert.ChangeType(value, GetType(T), Globalization.CultureInfo.InvariantCulture), T)
        End Function
    End Class

    Public Class SessionValueChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Key As String
        Public ReadOnly Property NewValue As Object
        Public Sub New(key As String, newValue As Object)
            Me.Key = key
            Me.NewValue = newValue
        End Sub
    End Class

    ''' <summary>Values the host's modules hand each other; setting one tells every listener.</summary>
    Public Class SessionService
        Public Shared Event SessionValueChanged As EventHandler(Of SessionValueChangedEventArgs)
        Public Shared Sub SetValue(key As String, value As Object)
            RaiseEvent SessionValueChanged(Nothing, New SessionValueChangedEventArgs(key, value))
        End Sub
    End Class

    Public Class LogHandler
        Public Shared Property LogFile As String = Path.Combine(Path.GetTempPath(), "torterio-host.log")

        Public Shared Sub ShowError(source As Type, message As String, ex As Exception)
            LogError(source, message, ex)
            MessageBox.Show(message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
        Public Shared Sub LogError(source As Type, message As String, ex As Exception)
            Write("ERROR", source, message, ex)
        End Sub
        Public Shared Sub LogDebug(source As Type, message As String, Optional ex As Exception = Nothing)
            Write("DEBUG", source, message, ex)
        End Sub
        Private Shared Sub Write(level As String, source As Type, message As String, ex As Exception)
            Dim line As String = String.Format("{0:s} {1} {2}: {3}{4}", Now, level, source?.Name, message, If(ex Is Nothing, "", " | " & ex.ToString))
            Console.Error.WriteLine(line)
            Try
                IO.File.AppendAllText(LogFile, line & Environment.NewLine)
            Catch
            End Try
        End Sub
    End Class
End Namespace

Namespace TORTERIO.Utilites
    Public Class Info
        Public Shared ReadOnly Property UserName As String
            Get
                Return Environment.UserName
            End Get
        End Property
    End Class
    Public Class Clipboard
        Public Shared Sub SetText(text As String)
            If text <> "" Then System.Windows.Forms.Clipboard.SetText(text)
        End Sub
    End Class
End Namespace
