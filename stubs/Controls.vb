' Stand-in for the host program's controls and theming: plain subclasses of the WinForms types.
Namespace TORTERIO.TORTERIO_Theming.Themes
    Public Class DefaultTheme
        Public Property AccentColor As Color = Color.FromArgb(0, 122, 204)
    End Class
End Namespace

Namespace TORTERIO.TORTERIO_Theming
    Public Class Theming
        Public Shared Property CurrentTheme As New Themes.DefaultTheme
    End Class
End Namespace

Namespace TORTERIO
    Public Class TORTERIO_CellStyleDG
        Inherits DataGridViewCellStyle
        Public Property Theme As TORTERIO_Theming.Themes.DefaultTheme
    End Class
    Public Class TORTERIO_AlternatingRowsDefaultCellStyleDG
        Inherits TORTERIO_CellStyleDG
    End Class
    Public Class TORTERIO_ColumnHeadersDefaultCellStyleDG
        Inherits TORTERIO_CellStyleDG
    End Class
    Public Class TORTERIO_DefaultCellStyleDG
        Inherits TORTERIO_CellStyleDG
    End Class
    Public Class TORTERIO_RowHeadersDefaultCellStyleDG
        Inherits TORTERIO_CellStyleDG
    End Class

    Public Class TORTERIO_DataGridView
        Inherits DataGridView
        Public Property Theme As TORTERIO_Theming.Themes.DefaultTheme

        ''' <summary>Column names are found regardless of case, as on .NET (Mono compares them by case).</summary>
        Public Shadows ReadOnly Property Columns As TORTERIO_ColumnCollection
            Get
                Return CType(MyBase.Columns, TORTERIO_ColumnCollection)
            End Get
        End Property

        Protected Overrides Function CreateColumnsInstance() As DataGridViewColumnCollection
            Return New TORTERIO_ColumnCollection(Me)
        End Function

        Protected Overrides Function CreateRowsInstance() As DataGridViewRowCollection
            Return New TORTERIO_RowCollection(Me)
        End Function
    End Class

    ''' <summary>Removing a bound row deletes its row of the data source, as on .NET (Mono removes only the grid's row).</summary>
    Public Class TORTERIO_RowCollection
        Inherits DataGridViewRowCollection
        Public Sub New(grid As DataGridView)
            MyBase.New(grid)
        End Sub
        Public Overrides Sub Remove(dataGridViewRow As DataGridViewRow)
            Dim bound As DataRowView = TryCast(dataGridViewRow.DataBoundItem, DataRowView)
            If bound Is Nothing Then MyBase.Remove(dataGridViewRow) Else bound.Delete()
        End Sub
    End Class

    Public Class TORTERIO_ColumnCollection
        Inherits DataGridViewColumnCollection
        Public Sub New(grid As DataGridView)
            MyBase.New(grid)
        End Sub
        Default Public Overloads ReadOnly Property Item(columnName As String) As DataGridViewColumn
            Get
                Return Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) String.Equals(c.Name, columnName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Overloads Function Contains(columnName As String) As Boolean
            Return Item(columnName) IsNot Nothing
        End Function
    End Class

    Public Class TORTERIO_TreeView
        Inherits TreeView
        Public Property Theme As TORTERIO_Theming.Themes.DefaultTheme
    End Class

    ''' <summary>A button that opens its SplitMenuStrip below itself.</summary>
    Public Class SplitButton
        Inherits Button
        Public Property SplitMenu As ContextMenu
        Public Property SplitMenuStrip As ContextMenuStrip
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If SplitMenuStrip IsNot Nothing Then SplitMenuStrip.Show(Me, New Point(0, Height))
        End Sub
    End Class

    ''' <summary>Typing filters the grid's bound table by the text over the grid's columns, together
    ''' with ManualFilter; FilterLabel shows the count. New data in the grid is filtered and counted too.</summary>
    Public Class DataGridFilterBox
        Inherits TextBox
        Private WithEvents m_Timer As New Timer With {.Interval = 250}
        Private m_ManualFilter As String
        Public WithEvents Datagrid As DataGridView
        Public Property ExcludeColumns As String()
        Public Property FilterLabel As Label
        Public Property FilterPrefix As String
        Public Property FilterPrefixOr As Boolean
        Public Property ManualFilterOr As Boolean

        Public Property FilterDelay As Integer
            Get
                Return m_Timer.Interval
            End Get
            Set(value As Integer)
                m_Timer.Interval = Math.Max(1, value)
            End Set
        End Property

        Public Property ManualFilter As String
            Get
                Return m_ManualFilter
            End Get
            Set(value As String)
                m_ManualFilter = value
                ApplyFilter()
            End Set
        End Property

        Public WriteOnly Property SetFiltertext As String
            Set(value As String)
                Text = value
                ApplyFilter()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            m_Timer.Stop()
            m_Timer.Start()
        End Sub

        Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
            m_Timer.Stop()
            ApplyFilter()
        End Sub

        Private Sub Datagrid_DataSourceChanged(sender As Object, e As EventArgs) Handles Datagrid.DataSourceChanged
            ApplyFilter()
        End Sub

        Public Sub ApplyFilter()
            Dim table As DataTable = TryCast(Datagrid?.DataSource, DataTable)
            If table Is Nothing Then Return
            Dim parts As New List(Of String)
            If Not String.IsNullOrWhiteSpace(m_ManualFilter) Then parts.Add("(" & m_ManualFilter & ")")
            If Text.Trim <> "" Then
                Dim needle As String = Text.Trim.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
                Dim columns = From c As DataGridViewColumn In Datagrid.Columns
                              Where c.DataPropertyName <> "" AndAlso table.Columns.Contains(c.DataPropertyName) AndAlso
                                    (ExcludeColumns Is Nothing OrElse Not ExcludeColumns.Contains(c.Name))
                              Select "Convert([" & table.Columns(c.DataPropertyName).ColumnName & "], 'System.String') LIKE '%" & needle & "%'"
                If columns.Any Then parts.Add("(" & String.Join(" OR ", columns.Distinct) & ")")
            End If
            table.DefaultView.RowFilter = String.Join(If(ManualFilterOr, " OR ", " AND "), parts)
            If FilterLabel IsNot Nothing Then FilterLabel.Text = "Anzahl: " & table.DefaultView.Count
        End Sub
    End Class
End Namespace

Namespace TORTERIO.ADGV
    <Flags>
    Public Enum ADGVColumnHeaderCellBehavior
        Sort = 1
        Filter = 2
        SortAndFilter = 3
        GroupBy = 4
    End Enum

    <Flags>
    Public Enum ADGVFilterMenuDateTimeGrouping
        Year = 1
        Month = 2
        Day = 4
        MultipleLevelsAndFilterByMonth = 8
    End Enum

    Public Class AdvancedDataGridView
        Inherits TORTERIO_DataGridView
        Public Property DefaultCellBehavior As ADGVColumnHeaderCellBehavior
        Public Property DefaultDateTimeGrouping As ADGVFilterMenuDateTimeGrouping
        Public Property SortDescription As Dictionary(Of String, String)
    End Class
End Namespace

Namespace TORTERIO.BLL
    Public Class TORTERIOHelpProvider
        Inherits HelpProvider
    End Class
End Namespace

Namespace TORTERIO.Tools
    Public Class DataGridViewTools
        Public Shared Sub DoubleBuffered(grid As DataGridView, value As Boolean)
            GetType(DataGridView).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(grid, value, Nothing)
        End Sub
    End Class
End Namespace

Namespace TORTERIO.RKVView.CommonUIControls.Tools
    Public Class DataGridViewServiceProvider
        Public Shared Sub Register(grid As DataGridView)
            TORTERIO.Tools.DataGridViewTools.DoubleBuffered(grid, True)
        End Sub
        Public Shared Sub Fill(grid As DataGridView, table As DataTable)
            grid.DataSource = table
        End Sub
    End Class
End Namespace
