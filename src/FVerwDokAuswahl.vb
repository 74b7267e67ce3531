' Lists documents from t_doc_ext joined with ixDoc, filtered to category 15 and word 13, and lets
' the user tick rows and reassign them to category 1350 with word 10. On load, the grid's columns
' are built first and the query result is then bound to them. For each ticked row, the document's
' file is relocated by one of three storage modes. The ixdoc and t_doc_ext records are then
' rewritten so the document points at the new folder and category. All queries and updates go
' through the data source handed to the constructor.
Imports TORTERIO

Public Class FVerwDokAuswahl
    ''' <summary>
    ''' Data source supplied by the caller; every query and both updates per row run through it.
    ''' </summary>
    Dim m_ds As XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' Result of the query in LoadDaten and the grid's DataSource, so each grid row's DataBoundItem
    ''' is a DataRowView over one of its rows.
    ''' </summary>
    Dim m_dt As DataTable
    Public Sub New(ByVal ds As XMLStructure.TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds
        ' With auto-generation off, the grid shows only the columns LoadStruktur adds, not every
        ' field the query returns.
        dgDokumente.AutoGenerateColumns = False


    End Sub
    ''' <summary>
    ''' LoadStruktur must run before LoadDaten so the bound table fills the prepared columns; either
    ''' one logs and shows its own errors rather than stopping the other.
    ''' </summary>
    Private Sub FVerwDokAuswahl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LoadStruktur()
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FVerwDokAuswahl), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadStruktur()
        Try
            ' Unbound checkbox column named colCHK; the assign handler reads it by that name and
            ' the three menu handlers set it.
            BLL.FMCommon.AddCheckboxColumnToDG(dgDokumente, "colCHK", "", "", 30, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            ' The fourth argument of each text column matches a field name or alias of the query
            ' in LoadDaten, e.g. dateiname for the joined ixDoc name.
            BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "coldocid", "DOCID", "docid", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "colRKVID", "RKVID", "rkv_id", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "colBezeichnung", "Bezeichnung", "Bezeichnung", 10, 150, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "colDateiname", "Dateiname", "Dateiname", 10, 150, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "colaz", "AZ", "AZ", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "colDatum_Beginn", "Datum_Beginn", "Datum_Beginn", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgDokumente, "colDatum_Ende", "Datum_Ende", "Datum_Ende", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FVerwDokAuswahl), "Fehler beim Laden der Struktur " & ex.Message, ex)


        End Try
    End Sub
    Private Sub LoadDaten()
        Try

            Dim sql As String = ""
            sql += " select  " & vbNewLine
            sql += "ext.RKV_ID,ext.DocID,ext.Bezeichnung,ext.AZ,ext.Datum_Vertrag,ext.Datum_Beginn,ext.Datum_Ende,ext.Datum_Erinnerung" & vbNewLine
            sql += ",ext.FirmenID,ext.Schlagwoerter2,ixdoc.name as dateiname" & vbNewLine
            sql += "from t_doc_ext ext " & vbNewLine
            sql += "inner join ixDoc on ixDoc.id = ext.DocID" & vbNewLine
            ' Maintenance contracts: category 15, word 13.
            sql += "where ext.CategoryID=15" & vbNewLine
            sql += "and ext.WID = 13" & vbNewLine
            ' The returned table replaces any earlier one in m_dt and becomes the grid's data.
            m_dt = m_ds.RunQuery(sql)
            dgDokumente.DataSource = m_dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(FVerwDokAuswahl), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    Private Sub cmdZuweisen_Click(sender As Object, e As EventArgs) Handles cmdZuweisen.Click
        Try
            ' Answering No leaves every file and record untouched.
            If MsgBox("Wollen Sie die Dokumente(wartungsverträge wirklich übernehmen?", MsgBoxStyle.YesNo + vbQuestion) = vbYes Then
                ' Target category and word for every ticked row: the category picks the folder
                ' name from t_doc_cat, and both values are written to ixdoc and t_doc_ext.
                Dim Catdir As Integer = 1350
                Dim catWord As Integer = 10
                Dim sql As String = ""
                TORTERIO.LogHandler.LogDebug(GetType(DocMain), "Beginn Änderung der Zuweisung für Dokumente")
                ' Rows are handled one by one, so an exception stops the loop and rows handled
                ' before it stay moved and updated.
                For Each Datagridviewrow As DataGridViewRow In dgDokumente.Rows()
                    If Datagridviewrow.Cells("colCHK").Value = True Then
                        Dim row As DataRow = DirectCast(Datagridviewrow.DataBoundItem, DataRowView).Row
                        Dim docID As Integer = row("docid")
                        sql = "select * from ixdoc where id=" & docID
                        Dim dtDocDetail = m_ds.RunQuery(sql)
                        ' Rows(0) throws if ixdoc has no record for this id, which ends the loop
                        ' through the outer Catch.
                        Dim dR = dtDocDetail.Rows(0)
                        ' If path holds no backslash this is -1, and the Substring calls below
                        ' then throw.
                        Dim indexLastSlash As Integer = dR("path").LastIndexOf("\")
                        ' Last path segment, e.g. "Doc1" for "D:\Docs\Cat\Doc1".
                        Dim oldWID As String = dR("path").ToString.Substring(indexLastSlash + 1, dR("path").ToString.Length - indexLastSlash - 1)

                        Dim oldPath As String = ""
                        Dim oldFileName As String = ""
                        Dim newFileName As String = ""
                        Dim newPath As String = ""
                        Dim sqlDir As String = "select catdir from t_doc_cat where categoryid=" & Catdir
                        Dim dtdir = m_ds.RunQuery(sqlDir)
                        ' When the last segment equals the label, path names the file without
                        ' extension. For example, path "D:\Docs\Cat\Doc1", label "Doc1", ext "pdf"
                        ' and catdir "New" give newPath "D:\Docs\New", old file
                        ' "D:\Docs\Cat\Doc1.pdf" and new file "D:\Docs\New\Doc1.pdf".
                        If oldWID = dR("label") Then
                            TORTERIO.LogHandler.LogDebug(GetType(DocMain), "path" & dR("path"))
                            oldPath = dR("path").ToString.Substring(0, indexLastSlash)
                            TORTERIO.LogHandler.LogDebug(GetType(DocMain), "path1 " & oldPath)
                            indexLastSlash = oldPath.LastIndexOf("\")
                            oldPath = oldPath.Substring(0, indexLastSlash)
                            TORTERIO.LogHandler.LogDebug(GetType(DocMain), "path2 " & oldPath)
                            newPath = IO.Path.Combine(oldPath, dtdir.Rows(0)("catdir").ToString)
                            TORTERIO.LogHandler.LogDebug(GetType(DocMain), "neuer pfad " & newPath)
                            oldFileName = dR("path") & "." & dR("ext")
                            newFileName = newPath & "\" & dR("label") & "." & dR("ext")
                        Else
                            ' Otherwise path is taken as the containing folder. For example, path
                            ' "D:\Docs\Cat" and label "Doc1" give the same newPath "D:\Docs\New"
                            ' and the same file names as the first case.
                            indexLastSlash = dR("path").LastIndexOf("\")
                            oldPath = dR("path").ToString.Substring(0, indexLastSlash)
                            newPath = IO.Path.Combine(oldPath, dtdir.Rows(0)("catdir").ToString)
                            oldFileName = dR("path") & "\" & dR("label") & "." & dR("ext")
                            newFileName = newPath & "\" & dR("label") & "." & dR("ext")

                        End If
                        LogHandler.LogDebug(GetType(DocMain), "OldFilename " & oldFileName)
                        LogHandler.LogDebug(GetType(DocMain), "NewFilename " & newFileName)
                        Try
                            ' The two settings are checked in order, so UseDocServer wins when
                            ' both are on; with neither on, the file is moved directly.
                            If PropertyService.Get(Of Boolean)("RKVView.Documents.UseDocServer", False) Then
                                'Hier wird jetzt mit Docserver gearbeitet
                                LogHandler.LogDebug(GetType(DocMain), "Kopieren der Files mit Docserver")
                                Dim username As String = "Unbekannt"
                                ' Without a readable user name, the job still runs under
                                ' "Unbekannt" after a warning.
                                If My.User Is Nothing OrElse Utilites.Info.UserName = String.Empty Then
                                    MsgBox("Aktueller Benutzer konnte nicht ausgewertet werden, Auftrag wird ohne Benutzerkennung weitergeführt!", MsgBoxStyle.Exclamation, "Dokument hinzufügen...")
                                Else
                                    username = Utilites.Info.UserName
                                End If

                                Dim job As New DocServerLib.DocJob("Copy", oldFileName, newFileName, IO.Path.GetFileName(oldFileName), True, username, False, True)
                                LogHandler.LogDebug(GetType(DocMain), "Vor Move Dokserver " & DocServerLib.DocServer.SettingDocServerPath & " " & job.JobWorkingFileName)
                                ' The file is moved into the doc server folder under the job's
                                ' working name before ToXML writes the job description into that
                                ' same folder.
                                IO.File.Move(oldFileName, IO.Path.Combine(DocServerLib.DocServer.SettingDocServerPath, job.JobWorkingFileName))
                                job.ToXML(DocServerLib.DocServer.SettingDocServerPath)
                                LogHandler.LogDebug(GetType(DocMain), "Kopieren der Files mit Docserver erfolgreich")

                            ElseIf PropertyService.Get(Of Boolean)("RKVView.Documents.UseDatabase", False) Then
                                ' No file is moved here, yet the database update below still
                                ' stores newPath and newFileName.
                                LogHandler.LogDebug(GetType(DocMain), "Kein kopieren der Dokumente da in Datenbank")

                            Else
                                LogHandler.LogDebug(GetType(DocMain), "Kopieren der Files ohne Docserver")
                                IO.File.Move(oldFileName, newFileName)
                            End If
                        Catch ex As Exception
                            ' A failed move is logged and rethrown, so this row keeps its record
                            ' and the outer Catch shows the error, as for the lookups above.
                            LogHandler.LogDebug(GetType(DocMain), "Fehler beim Verschieben der Dokumente", ex)
                            Throw
                        End Try

                        LogHandler.LogDebug(GetType(DocMain), "Verschieben erfolgreich")
                        LogHandler.LogDebug(GetType(DocMain), "Beginn Update Datenbank")
                        ' The update runs only after the move succeeded. Because path is set to
                        ' the folder newPath, a later run for this document takes the second path
                        ' case.
                        Dim ManagerDoc As New BLL.InsertUpateManager(m_ds, "ixdoc")
                        ManagerDoc.AddDataParameter("path", newPath)
                        ManagerDoc.AddDataParameter("tooltip", newFileName)
                        ' Rows(0) throws if no word is mapped to category 1350 and word 10; the
                        ' same holds for the category lookup below.
                        sql = "select * from T_DOC_WORDTOCAT where categoryid=" & Catdir & " and wid=" & catWord
                        Dim wtc = m_ds.RunQuery(sql)
                        ManagerDoc.AddDataParameter("words", wtc.Rows(0)("word"))
                        sql = "select * from t_doc_cat where categoryid=" & Catdir
                        Dim dtCat = m_ds.RunQuery(sql)
                        ManagerDoc.AddDataParameter("categories", dtCat.Rows(0)("category"))
                        ManagerDoc.AddWhereParameter("id", docID)
                        ManagerDoc.PerformUpdate()
                        'Update t_doc_ext
                        ManagerDoc = New BLL.InsertUpateManager(m_ds, "t_doc_ext")
                        ' Changing categoryid and wid takes the document out of the LoadDaten
                        ' filter the next time the list is loaded.
                        ManagerDoc.AddDataParameter("categoryid", Catdir)
                        ManagerDoc.AddDataParameter("wid", catWord)
                        ManagerDoc.AddWhereParameter("docid", docID)
                        ManagerDoc.PerformUpdate()
                        LogHandler.LogDebug(GetType(DocMain), "Ende Update Datenbank")
                    End If
                Next
                ' Shown only when every ticked row was moved and updated.
                MsgBox("Import erfolgreich", vbInformation)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuAlle_Click(sender As Object, e As EventArgs) Handles cmnuAlle.Click
        Try
            ' Ticks every row in the grid.
            For Each Datagridviewrow As DataGridViewRow In dgDokumente.Rows()

                Datagridviewrow.Cells("colCHK").Value = True
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuKeine_Click(sender As Object, e As EventArgs) Handles cmnuKeine.Click
        Try
            ' Clears the tick on every row in the grid.
            For Each Datagridviewrow As DataGridViewRow In dgDokumente.Rows()
                Datagridviewrow.Cells("colCHK").Value = False
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try

    End Sub

    Private Sub AuswählenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AuswählenToolStripMenuItem.Click
        Try
            Dim row As Integer = 0
            For Each Datagridviewrow As DataGridViewRow In dgDokumente.Rows()
                ' Ticks only the first 50 rows in grid order; rows after them keep their current
                ' state.
                If row = 50 Then
                    Exit For
                Else
                    Datagridviewrow.Cells("colCHK").Value = True
                    row += 1
                End If

            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub
End Class
