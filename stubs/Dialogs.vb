' Stand-in for the host program's dialogs: plain forms with the members the plug-in sets and reads.
Imports System.IO
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL
    ''' <summary>A window with a grid of what the SQL returns; OK sets AuswahlID from the chosen row.</summary>
    Public Class FAuswahl
        Inherits Form
        Public ReadOnly dgAuswahl As New DataGridView With {.Dock = DockStyle.Fill, .Name = "dgAuswahl", .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        Public WithEvents cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .Name = "cmdOK"}
        Private ReadOnly m_IdField As String
        Public Property AuswahlID As Integer

        Public Sub New(ds As TORTERIODataSource, title As String, icon As Icon, caption As String, sql As String, spalten As dtSpalten, idField As String)
            Text = title & " - " & caption
            Me.Icon = icon
            Size = New Size(500, 400)
            m_IdField = idField
            Controls.Add(dgAuswahl)
            Controls.Add(cmdOK)
            spalten.AddColumnsTo(dgAuswahl)
            dgAuswahl.DataSource = ds.RunQuery(sql)
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
            If dgAuswahl.CurrentRow IsNot Nothing Then AuswahlID = CInt(CType(dgAuswahl.CurrentRow.DataBoundItem, DataRowView)(m_IdField))
            DialogResult = DialogResult.OK
        End Sub
    End Class

    ''' <summary>The entries of one table: add (with the extra insert values), delete, OK.</summary>
    Public Class FEintragAdd
        Inherits Form
        Public ReadOnly dgEintraege As New DataGridView With {.Dock = DockStyle.Fill, .Name = "dgEintraege", .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        Public ReadOnly tbEintrag As New TextBox With {.Width = 150, .Name = "tbEintrag"}
        Public WithEvents cmdAdd As New Button With {.Text = "Hinzufügen", .Name = "cmdAdd"}
        Public WithEvents cmdDelete As New Button With {.Text = "Löschen", .Name = "cmdDelete"}
        Public WithEvents cmdOK As New Button With {.Text = "OK", .Name = "cmdOK"}
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Table, m_TextField, m_IdField As String
        Public Property WhereBedingungSQL As String = ""
        Public Property ZusatzFuerInsertStatements As New Dictionary(Of String, String)

        Public Sub New(ds As TORTERIODataSource, title As String, caption As String, table As String, textField As String, idField As String, spalten As dtSpalten)
            m_ds = ds
            m_Table = table
            m_TextField = textField
            m_IdField = idField
            Text = title & " - " & caption
            Size = New Size(450, 400)
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
            bar.Controls.AddRange({tbEintrag, cmdAdd, cmdDelete, cmdOK})
            Controls.Add(dgEintraege)
            Controls.Add(bar)
            spalten.AddColumnsTo(dgEintraege)
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            LoadEintraege()
        End Sub

        Private Sub LoadEintraege()
            dgEintraege.DataSource = m_ds.RunQuery("select * from " & m_Table & " " & WhereBedingungSQL & " order by " & m_TextField)
        End Sub

        Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
            If tbEintrag.Text.Trim = "" Then Return
            Dim ins As New InsertUpateManager(m_ds, m_Table)
            ins.AddDataParameter(m_TextField, tbEintrag.Text.Trim)
            For Each z As KeyValuePair(Of String, String) In ZusatzFuerInsertStatements
                ins.AddDataParameter(z.Key, z.Value)
            Next
            ins.PerformInsert()
            tbEintrag.Clear()
            LoadEintraege()
        End Sub

        Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
            If dgEintraege.CurrentRow Is Nothing Then Return
            m_ds.ExcecuteNonQuery("delete from " & m_Table & " where " & m_IdField & " = @p0", CType(dgEintraege.CurrentRow.DataBoundItem, DataRowView)(m_IdField))
            LoadEintraege()
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
            DialogResult = DialogResult.OK
        End Sub
    End Class

    ''' <summary>The document categories: edit, add rows, save.</summary>
    Public Class FObjektsortierung
        Inherits Form
        Public ReadOnly dgKategorien As New DataGridView With {.Dock = DockStyle.Fill, .Name = "dgKategorien"}
        Public WithEvents cmdSave As New Button With {.Text = "Speichern", .Dock = DockStyle.Bottom, .Name = "cmdSave"}
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_dt As DataTable

        Public Sub New(ds As TORTERIODataSource)
            m_ds = ds
            Text = "Dokumentenkategorien"
            Size = New Size(600, 400)
            Controls.Add(dgKategorien)
            Controls.Add(cmdSave)
            m_dt = ds.RunQuery("select categoryid, category, catdir, providedname from T_DOC_CAT order by categoryid")
            dgKategorien.DataSource = m_dt
        End Sub

        Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
            For Each r As DataRow In m_dt.Rows
                If r.RowState = DataRowState.Added Then
                    FMDocuments.CreateCategory(m_ds, CInt(r("categoryid")), r("category").ToString, r("catdir").ToString, r("providedname").ToString)
                ElseIf r.RowState = DataRowState.Modified Then
                    m_ds.ExcecuteNonQuery("update T_DOC_CAT set category = @p0, catdir = @p1, providedname = @p2 where categoryid = @p3", r("category"), r("catdir"), r("providedname"), r("categoryid"))
                End If
            Next
            m_dt.AcceptChanges()
        End Sub
    End Class

    ''' <summary>Adds a file as a document of the given category, word and key.</summary>
    Public Class FDocAdd
        Inherits Form
        Public WithEvents cmdDatei As New Button With {.Text = "Datei wählen ...", .Dock = DockStyle.Fill, .Name = "cmdDatei"}
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_User As Secure.Interface.User
        Private ReadOnly m_Category, m_Word As Integer
        Private ReadOnly m_Key As String

        Public Sub New(ds As TORTERIODataSource, user As Secure.Interface.User, category As String, word As String, key As String)
            m_ds = ds
            m_User = user
            m_Category = CInt(category)
            m_Word = CInt(word)
            m_Key = key
            Text = "Dokument hinzufügen"
            Size = New Size(300, 100)
            Controls.Add(cmdDatei)
        End Sub

        Public Sub AddFile(file As String)
            Dim root As String = PropertyService.Get(Of String)("RKVView.Documents.DocServerPath", Path.GetTempPath())
            FMDocuments.InsertDocument(m_ds, New Documents.Document With {.Category = m_Category, .Word = m_Word, .Key = m_Key, .SourceFile = file, .DestFile = Path.Combine(root, Path.GetFileName(file))}, m_User.ID)
            DialogResult = DialogResult.OK
        End Sub

        Private Sub cmdDatei_Click(sender As Object, e As EventArgs) Handles cmdDatei.Click
            Using o As New OpenFileDialog
                If o.ShowDialog() = DialogResult.OK Then AddFile(o.FileName)
            End Using
        End Sub
    End Class

    Public Class FProgressform
        Inherits Form
        Public ReadOnly pbFortschritt As New ProgressBar With {.Dock = DockStyle.Top}
        Public ReadOnly tbAusgabe As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Both, .Name = "tbAusgabe"}
        Public Sub New(minimum As Integer, maximum As Integer)
            Text = "Fortschritt"
            Size = New Size(600, 400)
            pbFortschritt.Minimum = minimum
            pbFortschritt.Maximum = maximum
            Controls.Add(tbAusgabe)
            Controls.Add(pbFortschritt)
        End Sub
        Public Property ProgressValue As Integer
            Get
                Return pbFortschritt.Value
            End Get
            Set(value As Integer)
                pbFortschritt.Value = Math.Min(value, pbFortschritt.Maximum)
            End Set
        End Property
        Public Property AusgabeText As String
            Get
                Return tbAusgabe.Text
            End Get
            Set(value As String)
                tbAusgabe.Text = value
            End Set
        End Property
    End Class

    Public Class ProgressBarPopUp
        Inherits Form
        Public ReadOnly ProgressBar As New ProgressBar With {.Dock = DockStyle.Bottom}
        Public ReadOnly Label1 As New Label With {.Dock = DockStyle.Fill}
        Public Sub New()
            Size = New Size(400, 100)
            Controls.Add(Label1)
            Controls.Add(ProgressBar)
        End Sub
    End Class
End Namespace

Namespace TORTERIO.BLL.DRARALIO
    Public Enum ReportWindowStyle
        Normal
        TransparentPictureBox
        ModalDialog
    End Enum

    Public Enum EnumReportAusgabe
        Normal
        Bildschirm
        Anzeigen
        Screen
    End Enum

    Public Class UpdateReportDataSetEventArgs
        Inherits EventArgs
        Public ReadOnly Property Parameters As Dictionary(Of String, Object)
        Public Sub New(parameters As Dictionary(Of String, Object))
            Me.Parameters = parameters
        End Sub
    End Class

    ''' <summary>The host's report window. There is no report engine here: it shows the report, its
    ''' filter scope and the parameters it was given.</summary>
    Public Class FReports
        Inherits Form
        Public Enum FilterScope
            Document
            Personendaten
            Blg
            Sonderfall
        End Enum

        Public ReadOnly tbBericht As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .Name = "tbBericht"}
        Public ReadOnly cbBericht As New ComboBox With {.Dock = DockStyle.Top, .Name = "cbBericht"}
        Public WithEvents cmdArrange As New Button With {.Text = "Nebeneinander", .AutoSize = True}
        Public WithEvents cmdMinimize As New Button With {.Text = "Alle minimieren", .AutoSize = True}
        Public WithEvents cmdRestore As New Button With {.Text = "Alle wiederherstellen", .AutoSize = True}
        Public ReadOnly Property ID As Guid = Guid.NewGuid
        Public ReadOnly Property ReportFile As String
        Public ReadOnly Property SQLParameters As New Dictionary(Of String, Object)
        Public Property Filter As FilterScope
        Public Event ArrangeReportWindows As EventHandler
        Public Event MinimizeReportWindows As EventHandler
        Public Event RestoreReportWindows As EventHandler
        Public Event UpdateReportDataSetEvent(sender As Object, e As UpdateReportDataSetEventArgs)

        Public Sub New(reportsPath As String, reportFile As String, objects As String(), connection As IDbConnection, datum As String, userName As String, style As ReportWindowStyle, ausgabe As EnumReportAusgabe)
            Me.ReportFile = Path.Combine(reportsPath, reportFile)
            Text = "Berichte - " & userName
            Size = New Size(500, 350)
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34}
            bar.Controls.AddRange({cmdArrange, cmdMinimize, cmdRestore})
            Controls.Add(tbBericht)
            Controls.Add(cbBericht)
            Controls.Add(bar)
        End Sub

        Public Property SelectedReport As String
            Get
                Return cbBericht.Text
            End Get
            Set(value As String)
                cbBericht.Text = value
            End Set
        End Property

        Public Property SelectReportEnabled As Boolean
            Get
                Return cbBericht.Enabled
            End Get
            Set(value As Boolean)
                cbBericht.Enabled = value
            End Set
        End Property

        Public Sub RunReport()
            RaiseEvent UpdateReportDataSetEvent(Me, New UpdateReportDataSetEventArgs(SQLParameters))
            tbBericht.Text = "Bericht: " & SelectedReport & vbCrLf & "Datei: " & ReportFile & vbCrLf & "Filter: " & Filter.ToString & vbCrLf &
                String.Join(vbCrLf, SQLParameters.Select(Function(p) p.Key & " = " & Convert.ToString(p.Value)))
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            RunReport()
        End Sub

        Private Sub cmdArrange_Click(sender As Object, e As EventArgs) Handles cmdArrange.Click
            RaiseEvent ArrangeReportWindows(Me, e)
        End Sub
        Private Sub cmdMinimize_Click(sender As Object, e As EventArgs) Handles cmdMinimize.Click
            RaiseEvent MinimizeReportWindows(Me, e)
        End Sub
        Private Sub cmdRestore_Click(sender As Object, e As EventArgs) Handles cmdRestore.Click
            RaiseEvent RestoreReportWindows(Me, e)
        End Sub
    End Class

    ''' <summary>The documents of one key, category and word: edit their texts, remove, upload, OK.</summary>
    Public Class FDoc
        Inherits Form
        Public WithEvents dgDocs As New DataGridView With {.Dock = DockStyle.Fill, .Name = "dgDocs", .AllowUserToAddRows = False, .AutoGenerateColumns = False}
        Public WithEvents cmdUpload As New Button With {.Text = "Datei hochladen ...", .AutoSize = True, .Name = "cmdUpload"}
        Public WithEvents cmdAddLink As New Button With {.Text = "Verknüpfung hinzufügen ...", .AutoSize = True, .Name = "cmdAddLink"}
        Public WithEvents cmdOK As New Button With {.Text = "OK", .Name = "cmdOK"}
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Category, m_Word As Integer
        Private ReadOnly m_Key, m_DocRoot As String
        Private m_dt As DataTable
        Public Property DocServerPath As String = Path.GetTempPath()
        Public Property DocServerVerifyPath As String
        Public Property DocServerTimeOut As Integer
        Public Property DocServerUse As Boolean
        Public Property SelectedDokID As Integer
        Public Property DokLaufzeit As BLL.Dokumentenlaufzeit
        Public Property UploadedDokument As Documents.Document
        Public ReadOnly Property RemovedDokIDs As New List(Of Integer)

        Public Sub New(ds As TORTERIODataSource, manager As PlugInLib.PlugInManager, category As Integer, word As Integer, key As String, allowWrite As Boolean, Optional docRoot As String = Nothing)
            m_ds = ds
            m_Category = category
            m_Word = word
            m_Key = key
            m_DocRoot = docRoot
            Text = "Dokumente " & key
            Size = New Size(700, 350)
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34}
            bar.Controls.AddRange({cmdUpload, cmdAddLink, cmdOK})
            Controls.Add(dgDocs)
            Controls.Add(bar)
            FMCommon.AddTextboxColumnToDG(dgDocs, "colDocID", "DokID", "docid", 0, 50, DataGridViewAutoSizeColumnsMode.None, True, True)
            FMCommon.AddTextboxColumnToDG(dgDocs, "colBezeichnung", "Bezeichnung", "bezeichnung", 500, 200, DataGridViewAutoSizeColumnsMode.Fill, Not allowWrite, True)
            FMCommon.AddTextboxColumnToDG(dgDocs, "colFirma", "Firma", "firma", 200, 120, DataGridViewAutoSizeColumnsMode.None, Not allowWrite, True)
            FMCommon.AddTextboxColumnToDG(dgDocs, "colSchlagwoerter", "Schlagwörter", "schlagwoerter", 500, 120, DataGridViewAutoSizeColumnsMode.None, Not allowWrite, True)
            FMCommon.AddTextboxColumnToDG(dgDocs, "colSchlagwoerter2", "Dokumentenart", "schlagwoerter2", 500, 120, DataGridViewAutoSizeColumnsMode.None, Not allowWrite, True)
            dgDocs.Columns.Add(New DataGridViewButtonColumn With {.Name = "colEntfernen", .HeaderText = "", .Text = "Entfernen", .UseColumnTextForButtonValue = True})
            cmdUpload.Visible = allowWrite
            LoadDocs()
        End Sub

        Public Property ShowAddLink As Boolean
            Get
                Return cmdAddLink.Visible
            End Get
            Set(value As Boolean)
                cmdAddLink.Visible = value
            End Set
        End Property

        Public Property ShowEntfernenColumn As Boolean
            Get
                Return dgDocs.Columns("colEntfernen").Visible
            End Get
            Set(value As Boolean)
                dgDocs.Columns("colEntfernen").Visible = value
            End Set
        End Property

        ''' <summary>Loads the documents again; texts edited so far are saved first.</summary>
        Private Sub LoadDocs()
            If m_dt IsNot Nothing Then SaveTexts()
            m_dt = m_ds.RunQuery("select ext.docid, ext.bezeichnung, fir.firma, ext.schlagwoerter, ext.schlagwoerter2 from T_DOC_EXT ext inner join ixDoc ix on ix.id = ext.docid " &
                                 "left join T_FIRMENVERWALTUNG fir on fir.autoid = ext.firmenid " &
                                 "where ext.rkv_id = @p0 and ext.categoryid = @p1 and ext.wid = @p2 order by ext.docid", m_Key, m_Category, m_Word)
            dgDocs.DataSource = m_dt
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            For Each r As DataGridViewRow In dgDocs.Rows
                If CInt(r.Cells("colDocID").Value) = SelectedDokID Then dgDocs.CurrentCell = r.Cells("colBezeichnung")
            Next
        End Sub

        ''' <summary>Copies the file under DocRoot (else DocServerPath) and makes it a document of this key.</summary>
        Public Sub UploadFile(file As String, Optional asLink As Boolean = False)
            Dim dest As String = If(asLink, file, Path.Combine(If(m_DocRoot, DocServerPath), Path.GetFileName(file)))
            Dim doc As New Documents.Document With {.Category = m_Category, .Word = m_Word, .Key = m_Key, .SourceFile = file, .DestFile = dest, .Bezeichnung = Path.GetFileNameWithoutExtension(file)}
            FMDocuments.InsertDocument(m_ds, doc, DRARALIOSecurityProvider.CurrentUser.ID)
            UploadedDokument = doc
            LoadDocs()
        End Sub

        Private Sub ChooseFile(asLink As Boolean)
            Using o As New OpenFileDialog
                If o.ShowDialog() = DialogResult.OK Then UploadFile(o.FileName, asLink)
            End Using
        End Sub

        Private Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click
            ChooseFile(False)
        End Sub

        Private Sub cmdAddLink_Click(sender As Object, e As EventArgs) Handles cmdAddLink.Click
            ChooseFile(True)
        End Sub

        Private Sub dgDocs_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDocs.CellContentClick
            If e.RowIndex < 0 OrElse dgDocs.Columns(e.ColumnIndex).Name <> "colEntfernen" Then Return
            Dim docID As Integer = CInt(dgDocs.Rows(e.RowIndex).Cells("colDocID").Value)
            Documents.DocumentHelper.RemoveDocument(m_ds, docID, Nothing)
            RemovedDokIDs.Add(docID)
            LoadDocs()
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
            SaveTexts()
            DialogResult = DialogResult.OK
        End Sub

        Private Sub SaveTexts()
            dgDocs.EndEdit()
            dgDocs.BindingContext(m_dt).EndCurrentEdit()
            For Each r As DataRow In m_dt.Rows
                If r.RowState = DataRowState.Modified Then
                    ' The firm is given by its name; a name not yet known becomes a new firm.
                    If r("firma").ToString <> "" AndAlso m_ds.RunQuery("select autoid from T_FIRMENVERWALTUNG where firma = @p0", r("firma")).Rows.Count = 0 Then
                        m_ds.ExcecuteNonQuery("insert into T_FIRMENVERWALTUNG (firma) values (@p0)", r("firma"))
                    End If
                    m_ds.ExcecuteNonQuery("update T_DOC_EXT set bezeichnung = @p0, firmenid = (select autoid from T_FIRMENVERWALTUNG where firma = @p1), schlagwoerter = @p2, schlagwoerter2 = @p3 where docid = @p4",
                                          r("bezeichnung"), r("firma"), r("schlagwoerter"), r("schlagwoerter2"), r("docid"))
                End If
            Next
            m_dt.AcceptChanges()
        End Sub
    End Class
End Namespace
