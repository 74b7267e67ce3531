' Builds and fills the document overview grid of this user control, which runs either as general
' document management or as process-document assignment depending on the mode passed to the
' constructor. The constructor sets up state and a column description string (taken from a stored
' setting or a built-in default). The Load handler then turns that description into grid columns,
' loads the document table filtered by the user's permissions, and in process-document mode also
' prepares and loads the assigned-documents grid. Setting the assigned ID or the extra IDs reloads
' the process documents in that mode.
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.BLL.MFact
Imports TORTERIO.BLL.DRARALIO
Imports GarlaRen.ucDocControl
Imports System.Linq
Imports Secure.Interface
Imports GarlaRen.DBlayer
Imports TORTERIO.RKVView.CommonUIControls
Imports System.Runtime.Remoting
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Partial Public Class ucDocControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Starts as an empty list from the constructor; the setter replaces the list reference rather
    ''' than copying items.
    ''' </summary>
    Public Property SelDocuments() As List(Of Integer)
        Get
            Return m_selDocuments
        End Get
        Set(value As List(Of Integer))
            m_selDocuments = value
        End Set
    End Property

    Public Property ZugewieseneAutoID() As Integer
        Get
            Return m_ZugewieseneAutoID
        End Get
        Set(value As Integer)
            ' Besides storing the ID, the setter shows it in the label; the Load handler hides
            ' that label again, so a value set before first display is not visible afterwards.
            m_ZugewieseneAutoID = value
            lbZugewiesenVertrag.Text = CStr(value)
            lbZugewiesenVertrag.Visible = True
            ' Only process-document mode reloads here; in document-management mode the new ID is
            ' only stored and shown.
            If m_EnumMod = EnumModulDocUebersicht.Prozessdokumente Then LoadDatenProzessdokumente()
        End Set
    End Property

    Public Property ZusaetzlicheIDs() As String
        Get
            Return m_ZusaetzlicheIDs
        End Get
        Set(value As String)
            m_ZusaetzlicheIDs = value
            ' The IDs arrive as a single string and are stored unparsed; like the assigned ID,
            ' they trigger a reload only in process-document mode.
            If m_EnumMod = EnumModulDocUebersicht.Prozessdokumente Then LoadDatenProzessdokumente()
        End Set
    End Property

    Public Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource, pluginm As TORTERIO.PlugInLib.PlugInManager, EnumMod As EnumModulDocUebersicht)
        ' All fields are given defaults before InitializeComponent, so designer-created controls
        ' never see uninitialized state.
        m_ReportWindows = New Dictionary(Of Guid, TORTERIO.BLL.DRARALIO.FReports)
        isDateFilterOff = True
        m_RowfilterTree = ""
        m_selDocuments = New List(Of Integer)
        m_ZugewieseneAutoID = 0
        m_ZusaetzlicheIDs = ""
        m_Spaltenbeschreibung = ""
        InitializeComponent()
        m_PluginManager = pluginm
        m_EnumMod = EnumMod
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName)
        m_SecPolicyNorm = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedNameNorm)
        m_ds = TORTERIO.XMLStructure.XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
        cmdAddDok.Enabled = True
        ' Automatic column generation is off because LoadStruktur adds every column explicitly
        ' from the description string.
        dgDokumente.AutoGenerateColumns = False
        dgZugewiesene.AutoGenerateColumns = False
        ' Each description entry has the form Header-Field-Width and entries are separated by
        ' semicolons; an empty stored setting falls back to this default list.
        If TORTERIO.PropertyService.Get(Of String)("RKVView.Dokumentenmanagement.Spalten", "") = String.Empty Then
            m_Spaltenbeschreibung = "Objekttyp-Objekttyp-150;"
            m_Spaltenbeschreibung &= "Wirtschaftskörper-wirtschaftskoerper-170;"
            m_Spaltenbeschreibung &= "Objektbez-objektbez-120;"
            m_Spaltenbeschreibung &= "Kategorie-category-150;"
            m_Spaltenbeschreibung &= "Unterkategorie-word-130;"
            m_Spaltenbeschreibung &= "Dokumentenname-bezeichnung-180;"
            m_Spaltenbeschreibung &= "AZ-AZ-100;"
            m_Spaltenbeschreibung &= "Schlagwort-Schlagwoerter-100;"
            m_Spaltenbeschreibung &= "Dokumentenart-Schlagwoerter2-115;"
            m_Spaltenbeschreibung &= "Firma-firma-100;"
            m_Spaltenbeschreibung &= "Anlage/Element-hidfullname-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB0-hidname0-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB1-hidname1-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB2-hidname2-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB3-hidname3-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB4-hidname4-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB5-hidname5-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB6-hidname6-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB7-hidname7-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB8-hidname8-190;"
            m_Spaltenbeschreibung &= "Anlage/Element EB9-hidname9-190;"
            m_Spaltenbeschreibung &= "Schlüssel-rkv_id-90;"
            m_Spaltenbeschreibung &= "Datum Dokument-datum_vertrag-90;"
            m_Spaltenbeschreibung &= "DokID-docid-50;"
            m_Spaltenbeschreibung &= "Beginndatum-Datum_Beginn-90;"
            m_Spaltenbeschreibung &= "Enddatum-Datum_Ende-90;"
            m_Spaltenbeschreibung &= "Erinnerungsdatum-Datum_Erinnerung-90;"
        Else
            m_Spaltenbeschreibung = TORTERIO.PropertyService.Get(Of String)("RKVView.Dokumentenmanagement.Spalten", "")
        End If
        LoadSchlagwort_Dokumentenart()
    End Sub

    Private Sub ucDocControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Columns must exist before LoadDaten fills the grid, so the structure is built first.
            LoadStruktur()
            LoadDaten()
            LoadBerechtigung()
            LoadTree()
            LoadTreeLiegenschaften()
            If m_EnumMod = EnumModulDocUebersicht.Dokumentenmanagent Then
                lbZugewiesenVertrag.Visible = False
            ElseIf m_EnumMod = EnumModulDocUebersicht.Prozessdokumente Then
                lbZugewiesenVertrag.Visible = False
                LoadStrukturZugewieseneProzessdokumente()
                LoadDatenProzessdokumente()
            End If
            ' The filter handlers are attached only after the initial loads, so combo value
            ' changes made while loading do not invoke them.
            AddHandler cmbSchlagwort.SelectedValueChanged, AddressOf cmbSchlagwort_SelectedValueChanged
            AddHandler cmbDokumentenArt.SelectedValueChanged, AddressOf cmbDokumentenArt_SelectedValueChanged
            ' Any exception from the steps above is caught once here and shown as a load error, so
            ' later steps are skipped after a failure.
            TORTERIO.Tools.DataGridViewTools.DoubleBuffered(dgDokumente, True)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DocMain), "Fehler beim OnLoad " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadStruktur()
        Try
            ' The move-image column is added first so it appears left of the checkbox column, and
            ' only in process-document mode.
            If m_EnumMod = EnumModulDocUebersicht.Prozessdokumente Then TORTERIO.BLL.FMCommon.AddImageColumnToDG(dgDokumente, "colZuweisung", My.Resources.verschieben, 25, Nothing)
            TORTERIO.BLL.FMCommon.AddCheckboxColumnToDG(dgDokumente, "colChk", "", "", 25, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            Dim spalten As String() = m_Spaltenbeschreibung.Split(";"c)
            For Each spalte As String In spalten
                If spalte <> String.Empty Then
                    ' For example, "AZ-AZ-100" yields header "AZ", bound field "AZ", column name
                    ' "colAZ" and width 100. A header or field containing "-" would shift the
                    ' parts.
                    Dim teile As String() = spalte.Split("-"c)
                    ' The document name field becomes a clickable link column with the fixed name
                    ' colDocName, which is looked up by name on the next line.
                    If teile(1) = "bezeichnung" Then
                        TORTERIO.BLL.FMCommon.AddLinkColumnToDG(dgDokumente, "colDocName", teile(0), teile(1), CInt(teile(2)), DataGridViewAutoSizeColumnsMode.None, False, True)
                        dgDokumente.Columns("colDocName").SortMode = DataGridViewColumnSortMode.Automatic
                    Else
                        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "col" & teile(1), teile(0), teile(1), 10, CInt(teile(2)), DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
                    End If
                End If
            Next
            TORTERIO.BLL.FMCommon.AddEditColumnToDG(dgDokumente)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DocMain), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Try
            Dim secProvider As Secure.Interface.ISecurityProvider = TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider
            Dim providedNames As HashSet(Of String) = TORTERIO.BLL.FMCommon.GetProvidedNamesFromCurrentUser(secProvider)
            m_ModulnamenBerechtigung = ""
            For Each name As String In providedNames
                ' Each permission name is quoted for use as a list; names A and B become
                ' "'A','B',", and the trailing comma is trimmed on the next line.
                m_ModulnamenBerechtigung = m_ModulnamenBerechtigung & "'" & name & "',"
            Next
            m_ModulnamenBerechtigung = m_ModulnamenBerechtigung.TrimEnd(","c)
            ' An admin with no provided names falls back to the single entry 'SGAdmin' so the
            ' query still receives a non-empty list.
            If secProvider.IsUserSGAdmin() AndAlso String.IsNullOrWhiteSpace(m_ModulnamenBerechtigung) Then m_ModulnamenBerechtigung = "'SGAdmin'"
            Dim dt As DataTable = DBlayer.GetAlleDokumente(m_ds, m_ModulnamenBerechtigung, chkShowAuchInaktive.Checked, cmbSchlagwort.Text, cmbDokumentenArt.Text)
            ' Per-row filtering applies only when the group level exceeds 100; lower levels keep
            ' every row the query returned.
            If m_SecPolicy.GroupLevel > 100 Then
                ' Rows are collected first and removed afterwards because removing from dt.Rows
                ' while enumerating it would break the loop.
                Dim toRemove As New ArrayList
                For Each row As DataRow In dt.Rows
                    Try
                        ' A document without a LIEGID is always hidden at this level, since no
                        ' project-dependent policy can be checked for it.
                        If row("LIEGID").ToString() = String.Empty Then
                            toRemove.Add(row)
                        Else
                            Dim policy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, row("LIEGID").ToString())
                            If Not policy.AllowRead Then toRemove.Add(row)
                        End If
                    Catch ex As Exception
                        ' A row whose check throws is hidden as well; the Contains test keeps it
                        ' from being listed twice.
                        If Not toRemove.Contains(row) Then toRemove.Add(row)
                    End Try
                Next
                For Each rowDel As DataRow In toRemove
                    dt.Rows.Remove(rowDel)
                Next
            End If
            ' These ten columns receive the split parts of the full name and match the hidname0 to
            ' hidname9 fields in the column description.
            dt.Columns.Add("hidname0")
            dt.Columns.Add("hidname1")
            dt.Columns.Add("hidname2")
            dt.Columns.Add("hidname3")
            dt.Columns.Add("hidname4")
            dt.Columns.Add("hidname5")
            dt.Columns.Add("hidname6")
            dt.Columns.Add("hidname7")
            dt.Columns.Add("hidname8")
            dt.Columns.Add("hidname9")
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim dr As DataRow = dt.Rows(i)
                If Not IsDBNull(dr("hidfullname")) Then
                    Try
                        Dim idx As Integer = 0
                        ' A value "A||B||C" fills hidname0 to hidname2 with A, B and C; empty
                        ' parts are dropped. An eleventh part has no column, so the exception is
                        ' swallowed with the first ten kept.
                        Dim namen As String() = dr("hidfullname2").ToString().Split(New String() {"||"}, StringSplitOptions.RemoveEmptyEntries)
                        For Each teil As String In namen
                            dr("hidname" & CStr(idx)) = teil
                            idx += 1
                        Next
                    Catch ex As Exception
                    End Try
                End If
            Next
            ' The table is handed over only after filtering and splitting, so the grid shows the
            ' permitted rows with their name parts filled in.
            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgDokumente, dt)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DocMain), "Fehler bei Laden der Daten " & ex.Message, ex)
        End Try
    End Sub
End Class
