' A form that lists the norm records of table t_doc_norm in a grid, where users add, edit and
' delete them and attach one document to each. On load it makes sure the document category and
' word exist, builds the grid columns by hand, binds the data, applies write permission and fills
' three filter combos. The combos narrow each other through distinct-value queries, and Search
' applies their choices as a row filter on the table already in memory. Adding, deleting and
' attaching a document write to the database at once. Cell edits stay in the bound DataTable until
' Save sends the rows marked Modified.
Imports System.IO
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib

Public Class FNormen
    ''' <summary>
    ''' Data source shared by every query and by the document helpers and dialogs this form opens.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    ''' <summary>
    ''' The table currently bound to the grid; LoadDaten replaces it on every reload, and Speichern
    ''' walks its rows.
    ''' </summary>
    Private m_dt As DataTable
    Private m_secPolicyNorm As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Only tested for being non-empty before a document is opened; the upload dialog reads its own
    ''' root folder from the property service.
    ''' </summary>
    Private m_PfadFuerNorm As String = ""
    Private m_Pluginmanager As PlugInManager
    ''' <summary>
    ''' Autoid of the row to select after a reload; -1 means no row is to be selected.
    ''' </summary>
    Private m_LastSelected As Integer = -1
    ''' <summary>
    ''' Row index to scroll to after a reload; -1 means the scroll position is left unchanged.
    ''' </summary>
    Private m_FirstVisibleRowIndex As Integer = -1
    ''' <summary>
    ''' Public and Shared, so every instance of the form shares these ids. The load handler creates
    ''' the category and word with them, and the upload dialog files documents under them.
    ''' </summary>
    Public Shared m_CatID As Integer = 2065
    Public Shared m_WID As Integer = 10

    Sub New(ByVal ds As TORTERIODataSource, ByVal secPolNorm As DRARALIOSecurityPolicy, ByVal tPluginManager As PlugInManager)

        InitializeComponent()
        ' InitializeComponent must run before this point, because the grid set up below is created
        ' there.
        m_ds = ds
        m_secPolicyNorm = secPolNorm
        ' Columns are added only by LoadStruktur, so the bound table's fields do not produce extra
        ' columns of their own.
        dgStammdaten.AutoGenerateColumns = False
        m_Pluginmanager = tPluginManager
        m_PfadFuerNorm = TORTERIO.PropertyService.Get(Of String)("RKVView.Dokumentenmanagement.PfadNormen", "D:\Temp")
    End Sub

    ''' <summary>
    ''' The order matters: LoadBerechtigung looks up columns by name, so it must follow
    ''' LoadStruktur. LoadComboOenorm runs first, while the other two combos still have no data
    ''' source, and so it must allow for their selections being Nothing.
    ''' </summary>
    Private Sub FNormen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Category and word are created with the shared ids before any document can be
            ' uploaded under them.
            BLL.FMDocuments.CreateCategory(m_ds, m_CatID, "Dokumentenmanagement", "DOKUMENTENMANAGEMENT", "Dokumentenmanagement")
            BLL.FMDocuments.CreateWord(m_ds, m_CatID, m_WID, "DOKUMENTENMANAGEMENT")
            LoadStruktur()
            LoadDaten()
            LoadBerechtigung()
            LoadComboOenorm()
            LoadComboCode()
            LoadComboNr()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadBerechtigung()
        Try
            ' The import menu entry is disabled here whatever the permission, and no code in this
            ' form enables it again.
            cmnuImportNormenPVA.Enabled = False
            If m_secPolicyNorm.AllowWrite Then
            Else
                cmdAdd.Enabled = False
                tbNorm.Enabled = False
                ' These lookups fail if LoadStruktur has not yet added the columns.
                dgStammdaten.Columns("colDelete").Visible = False
                dgStammdaten.Columns("colPfadAuswahl").Visible = False
                dgStammdaten.ReadOnly = True
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Setzen der Berechtigung " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadStruktur()
        Try
            ' colNorm and colAutoid are the only text columns that pass True in this position,
            ' unlike all the others.
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colNorm", "ÖNORM", "Norm", 250, 60, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colCode", "Code", "Code", 250, 50, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colNr", "fortl. Nr.", "nr", 250, 50, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colTeil", "Teil", "teil", 250, 50, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colHauptabschnittnr", "Haupt- abschnittnr", "hauptabschnittnr", 250, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colzusaetze", "Zusätze", "zusaetze", 250, 80, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colHaupttext", "Haupttext", "Haupttext", 250, 250, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colTextTeil", "Text des Teiles", "textteil", 250, 180, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colTextHauptabschnitt", "Text des Hauptabschnittes", "TextHauptabschnitt", 250, 150, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' This is the only column that passes a value type, Date, as its last argument; every
            ' other column passes Nothing.
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAusgabedatum", "Ausgabe- datum", "sortdatum", 250, 80, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, GetType(Date))

            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colForm", "Form", "Form", 250, 70, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colSprache", "Sprache", "Sprache", 250, 70, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colArchiv", "Archiv", "Archiv", 250, 70, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colZusatz", "Zusatz", "zusatz", 250, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            BLL.FMCommon.AddLinkColumnToDG(dgStammdaten, "colDatei", "Datei", "datei", 250, DataGridViewAutoSizeColumnsMode.None, False, True)
            BLL.FMCommon.AddLinkColumnToDG(dgStammdaten, "colPfadAuswahl", "", "Pfadauswahl", 25, DataGridViewAutoSizeColumnsMode.None, False, True)

            ' The docid and autoid columns are part of the grid because the click handlers and
            ' MarkierungAusgewaehlteZeile read these values from the row and its cells.
            BLL.FMCommon.AddLinkColumnToDG(dgStammdaten, "coldocid", "DokID", "docid", 55, DataGridViewAutoSizeColumnsMode.None, True, False)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAutoid", "autoid", "autoid", 200, 55, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' The delete column is looked up as "colDelete" by LoadBerechtigung and by the click
            ' handler.
            BLL.FMCommon.AddDeleteColumnToDG(dgStammdaten)


        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Try
            ' A fresh table is bound on each call, so a row filter from Search and any unsaved
            ' cell edits in the old table are not kept.
            m_dt = DBlayer.GetAlleNormen(m_ds)
            dgStammdaten.DataSource = m_dt
            ' Save is turned off after binding, so only an edit made after this point enables it
            ' again.
            cmdSave.Enabled = False
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try

            ' Clicks on header cells (index -1) are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim tDRV As DataRowView = dgStammdaten.Rows(e.RowIndex).DataBoundItem
                Dim docid As Integer
                If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If MsgBox("Wollen Sie die Norm wirklich löschen?" & vbNewLine & "Die Datei wird ebenfalls gelöscht!", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' The document is removed and the grid row dropped only if DeleteNorm
                        ' reports success. A row with a DBNull docid has no document to remove.
                        If DBlayer.DeleteNorm(m_ds, tDRV.Item("autoid")) Then
                            If Not IsDBNull(tDRV.Item("docid")) Then
                                docid = tDRV.Item("docid")
                                BLL.Documents.DocumentHelper.RemoveDocument(m_ds, docid, m_Pluginmanager)
                            End If
                            MsgBox("Norm erfolgreich entfernt", MsgBoxStyle.Information)
                            dgStammdaten.Rows.Remove(dgStammdaten.Rows(e.RowIndex))
                            ' This sets the bare row count, without the "Anzahl: " prefix that
                            ' cmdSearch_Click uses.
                            lbAnzahl.Text = dgStammdaten.Rows.Count
                        End If
                    End If
                ElseIf dgStammdaten.Columns(e.ColumnIndex).Name = "colPfadAuswahl" Then
                    ' DBNull.ToString gives an empty string, so this tests for "no document
                    ' assigned yet". Only one document is allowed per norm.
                    If tDRV.Item("docid").ToString.Length = 0 Then

                        Dim DocRoot As String = TORTERIO.PropertyService.Get(Of String)("RKVView.Dokumentenmanagement.PfadNormen", "D:\temp\uploadsNormen")

                        ' The dialog is keyed by the norm's autoid, for example "Norm-17" for
                        ' autoid 17, and uses the category and word ids shared by the class.
                        Dim docDialog As BLL.DRARALIO.FDoc = New BLL.DRARALIO.FDoc(m_ds, m_Pluginmanager, m_CatID, m_WID, "Norm-" & tDRV.Item("autoid"), True, DocRoot)
                        docDialog.UploadedDokument = Nothing
                        docDialog.DocServerPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerPath", "L:\RKVView_Dokumente")
                        docDialog.DocServerVerifyPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerVerifyPath", "L:\RKVView_Dokumente\Verify")
                        docDialog.DocServerTimeOut = TORTERIO.PropertyService.Get(Of Integer)("RKVView.Documents.Timeout", 120)
                        docDialog.DocServerUse = TORTERIO.PropertyService.Get(Of Boolean)("RKVView.Documents.UseDocServer", True)

                        docDialog.ShowDialog()

                        ' The uploaded document is read before Dispose; it stays Nothing when the
                        ' user cancels, and then nothing is written.
                        Dim uploaded = docDialog.UploadedDokument
                        docDialog.Dispose()
                        docDialog = Nothing
                        If Not uploaded Is Nothing Then

                            ' Only the file name is stored, not the full destination path;
                            ' EscapeText doubles any quote in it before it goes into the SQL
                            ' literal.
                            Dim sql As String = "update t_doc_norm set docid=" & uploaded.Id & ",datei='" & EscapeText(IO.Path.GetFileName(uploaded.DestFile)) & "' where autoid=" & tDRV.Item("autoid")
                            m_ds.ExcecuteNonQuery(sql)
                            ' The reload shows the new docid and file name, but it replaces the
                            ' bound table, so unsaved edits in other rows are dropped.
                            LoadDaten()
                        End If
                    Else
                        MsgBox("Es wurde bereits ein Dokument hinzugefügt", MsgBoxStyle.Information)
                    End If
                ElseIf dgStammdaten.Columns(e.ColumnIndex).Name = "colDatei" Then
                    ' The document is opened through its docid; the stored path only has to be
                    ' non-empty.
                    If Not m_PfadFuerNorm = String.Empty Then
                        If Not IsDBNull(tDRV.Item("docid")) Then
                            TORTERIO.BLL.Documents.DocumentHelper.OpenDocument(tDRV.Item("docid"), m_ds)
                        Else
                            MsgBox("Der Norm ist kein Dokument zugewiesen(Upload).", MsgBoxStyle.Information)
                        End If
                    Else
                        MsgBox("Es ist noch kein Speicherort im ConfigFile angegeben", MsgBoxStyle.Information)
                    End If
                End If
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler" & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgStammdaten.CellValueChanged
        ' Any edited cell enables Save, whether or not the value actually changed.
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Doubles single quotes so that a value can sit inside a '...' literal: O'Neil becomes
    ''' O''Neil. Nothing and DBNull both become an empty string through Convert.ToString.
    ''' </summary>
    Private Shared Function EscapeText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    ''' <summary>
    ''' The list offers only norms that match the Code and Nr choices. Each fragment begins with
    ''' "and", in the form GetDistinctWerteAusEinerSpalte is given it. "Bitte wählen" is the
    ''' placeholder row that means no filter.
    ''' </summary>
    Private Sub LoadComboOenorm()
        Try
            Dim tfilter = ""
            ' The Nothing test covers the first call on load, when the Code and Nr combos have no
            ' data source yet.
            If cbFilterCode.SelectedValue <> "Bitte wählen" AndAlso Not cbFilterCode.SelectedValue Is Nothing Then
                tfilter &= "and code='" & EscapeText(cbFilterCode.SelectedValue) & "'"
            End If
            If cbFilterNr.SelectedValue <> "Bitte wählen" AndAlso Not cbFilterNr.SelectedValue Is Nothing Then
                tfilter &= " and nr='" & EscapeText(cbFilterNr.SelectedValue) & "'"
            End If

            Dim t = BLL.FMCommon.GetDistinctWerteAusEinerSpalte(m_ds, "norm", "t_doc_norm", tfilter)
            ' The placeholder row is added so that "no filter" can be chosen; every filter test
            ' compares against this text.
            BLL.FMCommon.InsertLeerzeileToDatatable(t, "distinctwert", "distinctwert", "Bitte wählen")
            cbFilterOenorm.DisplayMember = "distinctwert"
            cbFilterOenorm.ValueMember = "Distinctwert"
            ' Assigning DataSource last can raise SelectedIndexChanged, which refreshes the Code
            ' combo through cbFilterOenorm_SelectedIndexChanged.
            cbFilterOenorm.DataSource = t

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Befüllen der Combo(ÖNorm) " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors LoadComboOenorm for the Code column, filtered by the Norm and Nr choices, but
    ''' without the Nothing test.
    ''' </summary>
    Private Sub LoadComboCode()
        Try
            Dim tfilter = ""
            If cbFilterOenorm.SelectedValue <> "Bitte wählen" Then
                tfilter &= "and norm='" & EscapeText(cbFilterOenorm.SelectedValue) & "'"
            End If
            If cbFilterNr.SelectedValue <> "Bitte wählen" Then
                tfilter &= " and nr='" & EscapeText(cbFilterNr.SelectedValue) & "'"
            End If

            Dim t = BLL.FMCommon.GetDistinctWerteAusEinerSpalte(m_ds, "Code", "t_doc_norm", tfilter)
            BLL.FMCommon.InsertLeerzeileToDatatable(t, "distinctwert", "distinctwert", "Bitte wählen")
            cbFilterCode.DisplayMember = "distinctwert"
            cbFilterCode.ValueMember = "Distinctwert"
            cbFilterCode.DataSource = t

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Befüllen der Combo(Code) " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors LoadComboOenorm for the Nr column, filtered by the Norm and Code choices.
    ''' </summary>
    Private Sub LoadComboNr()
        Try
            Dim tfilter = ""
            If cbFilterOenorm.SelectedValue <> "Bitte wählen" Then
                tfilter &= "and norm='" & EscapeText(cbFilterOenorm.SelectedValue) & "'"
            End If
            If cbFilterCode.SelectedValue <> "Bitte wählen" Then
                tfilter &= " and code='" & EscapeText(cbFilterCode.SelectedValue) & "'"
            End If
            Dim t = BLL.FMCommon.GetDistinctWerteAusEinerSpalte(m_ds, "nr", "t_doc_norm", tfilter)
            BLL.FMCommon.InsertLeerzeileToDatatable(t, "distinctwert", "distinctwert", "Bitte wählen")
            cbFilterNr.DisplayMember = "distinctwert"
            cbFilterNr.ValueMember = "Distinctwert"
            cbFilterNr.DataSource = t

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Befüllen der Combo(Nr) " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The chain runs one way: a new norm choice reloads Code, and a new Code reloads Nr. A new Nr
    ''' choice reloads nothing, so the Norm list never narrows again after the first load.
    ''' </summary>
    Private Sub cbFilterOenorm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFilterOenorm.SelectedIndexChanged
        Try

            LoadComboCode()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cbFilterCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFilterCode.SelectedIndexChanged
        Try

            LoadComboNr()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cbFilterNr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFilterNr.SelectedIndexChanged
        Try

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The filter acts only on rows already loaded and adds no query. For example, with Norm X,
    ''' Code left at "Bitte wählen" and Nr 5, it becomes "norm='X' and nr='5'" followed by a line
    ''' break, and lbAnzahl shows how many rows match.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Try
            ' The cast assumes the grid is bound to a DataTable, which LoadDaten ensures.
            Dim dv As DataView = DirectCast(dgStammdaten.DataSource, DataTable).DefaultView
            Dim tFilter As String = ""
            If cbFilterOenorm.SelectedValue <> "Bitte wählen" Then
                tFilter &= "norm='" & EscapeText(cbFilterOenorm.SelectedValue) & "' "
            End If

            If cbFilterCode.SelectedValue <> "Bitte wählen" Then
                If tFilter = String.Empty Then
                    tFilter = " code='" & EscapeText(cbFilterCode.SelectedValue) & "' "
                Else
                    tFilter &= " and code='" & EscapeText(cbFilterCode.SelectedValue) & "' "
                End If
            End If
            If cbFilterNr.SelectedValue <> "Bitte wählen" Then
                If tFilter = String.Empty Then
                    tFilter = " nr='" & EscapeText(cbFilterNr.SelectedValue) & "'" & vbNewLine
                Else
                    tFilter &= "and nr='" & EscapeText(cbFilterNr.SelectedValue) & "'" & vbNewLine
                End If
            End If

            dv.RowFilter = tFilter
            lbAnzahl.Text = "Anzahl: " & dv.Count
            ' The filter box is given the same filter expression so that it stays consistent with
            ' the view.
            DataGridFilterBox1.ManualFilter = tFilter
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Speichern()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try

            ' Only the norm text is inserted; the remaining fields are filled in later by editing
            ' the grid and saving.
            If tbNorm.Text.ToString <> String.Empty Then
                If DBlayer.InsertNorm(m_ds, tbNorm.Text.ToString) Then
                    MsgBox("Norm wurde erfolgreich hinzugefügt", MsgBoxStyle.Information)
                    ' The highest autoid is taken to be the row just inserted, so it can be
                    ' selected again after the reload.
                    m_LastSelected = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(m_ds, "T_DOC_NORM", "autoid")
                    ' This is a fallback scroll target in case the new row is not found: with 41
                    ' rows it is 39.
                    m_FirstVisibleRowIndex = dgStammdaten.RowCount - 2
                    LoadDaten()
                    ' Must follow LoadDaten, because the row is searched for in the newly bound
                    ' grid.
                    MarkierungAusgewaehlteZeile()
                End If
            Else
                MsgBox("Bitte füllen Sie die Textbox aus um eine Norm hinzuzufügen", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Hinzufügen einer Norm " & ex.Message, ex)
        End Try
    End Sub
    Private Sub Speichern()
        Try

            ' Inserts and deletes already go to the database directly, so only Modified rows are
            ' sent here. The message is shown even when no row was Modified. The grid's pending
            ' edit is committed first, so a row edited without leaving it counts as Modified.
            dgStammdaten.EndEdit()
            BindingContext(m_dt).EndCurrentEdit()
            ' Each Modified row is sent through UpdateNormen on its own. If a call throws, rows
            ' later in the loop are not sent and Save stays enabled.
            For Each r As DataRow In m_dt.Rows
                If r.RowState = DataRowState.Modified Then
                    DBlayer.UpdateNormen(m_ds, r)
                End If
            Next
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
            cmdSave.Enabled = False
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Selects the row whose autoid equals m_LastSelected and scrolls it into view, otherwise
    ''' scrolls to m_FirstVisibleRowIndex. Errors are only logged here, not shown to the user.
    ''' </summary>
    Private Sub MarkierungAusgewaehlteZeile()
        Try
            If Not m_LastSelected = -1 Then
                For Each row As DataGridViewRow In dgStammdaten.Rows
                    ' The column lookup by name ignores case, so "colautoid" finds the column
                    ' added as colAutoid.
                    If row.Cells("colautoid").Value = m_LastSelected Then
                        row.Selected = True
                        m_FirstVisibleRowIndex = row.Index
                        Exit For
                    End If
                Next
            End If
            If Not m_FirstVisibleRowIndex = -1 Then
                dgStammdaten.FirstDisplayedScrollingRowIndex = m_FirstVisibleRowIndex
            End If
            dgStammdaten.Focus()
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FNormen), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The import dialog gets the same data source and is shown modally; the grid is not reloaded
    ''' afterwards.
    ''' </summary>
    Private Sub cmnuImportNormenPVA_Click(sender As Object, e As EventArgs) Handles cmnuImportNormenPVA.Click
        Try
            Dim importDialog As New FImportNormen(m_ds)
            importDialog.Icon = TORTERIO.BLL.FMCommon.convBMPtoICO(My.Resources.PlugInIcon, My.Resources.PlugInIcon.Size)
            importDialog.ShowDialog()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FNormen), " " & ex.Message, ex)
        End Try
    End Sub

End Class
