' Event handlers for a document-management user control: grid tooltips, removing a document
' assignment, resetting filters on tab change, opening modal maintenance dialogs, bulk checkbox
' selection, importing keywords from existing documents, loading document files into the database,
' and launching a document report. Most handlers work through the shared data access object m_ds,
' passing it to dialogs or running queries on it directly. The colCHK checkbox column of
' dgDokumente is the selection read by the category, save and report handlers. m_selDocuments is
' rebuilt by select-all, cleared by select-none and decides the scope of the database import. Open
' report windows are kept in m_ReportWindows by ID from when they are shown until they close.
Imports TORTERIO.XMLStructure
Imports System.Data.SqlClient
Imports TORTERIO.BLL
Imports System.Windows.Forms
Imports System.Windows.Forms.Form
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL.FMCommon
Imports TORTERIO.LogHandler
Imports TORTERIO.BLL.DRARALIO
Imports System.IO
Imports OfficeOpenXml
Imports TORTERIO.BLL.Documents
Imports GarlaRen.DBlayer
Imports DRARALIOSecure = TORTERIO.BLL.DRARALIO


Partial Public Class ucDocControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only the colZuweisung column gets a tooltip; every other column is left as the grid formats
    ''' it.
    ''' </summary>
    Private Sub dgDokumente_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgDokumente.CellFormatting
        Try
            If dgDokumente.Columns(e.ColumnIndex).Name = "colDeleteZuw" Then
            ElseIf dgDokumente.Columns(e.ColumnIndex).Name = "colZuweisung" Then
                ' The cast assumes colZuweisung is an image column; any other cell type throws
                ' InvalidCastException, which the Catch reports.
                Dim cell As DataGridViewImageCell = CType(dgDokumente.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewImageCell)
                cell.ToolTipText = "Dokument zuweisen"
            End If

        Catch ex As Exception
            ShowError(GetType(ucDocControl), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    Private Sub dgZugewiesene_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZugewiesene.CellContentClick
        Try
            ' Clicks on the column header row (RowIndex -1) or the row header column (ColumnIndex
            ' -1) have no bound cell and are ignored.
            If e.RowIndex < 0 Then Exit Sub
            If e.ColumnIndex < 0 Then Exit Sub

            Dim r As DataRowView = CType(dgZugewiesene.Rows(e.RowIndex).DataBoundItem, DataRowView)
            If dgZugewiesene.Columns(e.ColumnIndex).Name = "colDocName" Then
            ElseIf dgZugewiesene.Columns(e.ColumnIndex).Name = "colDelete" Then
                ' Removing an assignment is possible only in the Prozessdokumente mode; in other
                ' modes a click on colDelete does nothing.
                If m_EnumMod = EnumModulDocUebersicht.Prozessdokumente Then
                    If MsgBox("Wollen Sie die Zuweisung wirklich entfernen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' ZusaetzlicheIDs is read as "table-key", e.g. "12-345" gives
                        ' vergleichTablenr 12 and vergleichUKnr 345. Fewer than two parts or
                        ' non-numeric parts throw, and the Catch reports the error.
                        Dim vergleichArr As String() = Me.ZusaetzlicheIDs.ToString.Split("-")
                        Dim vergleichTablenr As Integer = vergleichArr(0)
                        Dim vergleichUKnr As Integer = vergleichArr(1)

                        ' The grid row is removed only when the delete reports success, so the
                        ' grid never drops a row that is still assigned in the database.
                        If FMDocuments.DeleteDocumentToVertrag(m_ds, ZugewieseneAutoID, r("docid"), vergleichTablenr, vergleichUKnr) Then
                            dgZugewiesene.Rows.Remove(dgZugewiesene.Rows(e.RowIndex))
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler  " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgZugewiesene_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgZugewiesene.CellFormatting
        Try
            If dgZugewiesene.Columns(e.ColumnIndex).Name = "colDelete" Then
                Dim cell As DataGridViewImageCell = CType(dgZugewiesene.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewImageCell)
                cell.ToolTipText = "Löschen der Dokumentenzuweisung"

            End If
        Catch ex As Exception

            ShowError(GetType(ucDocControl), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting fires before the new tab is shown. Clearing the manual filter and the tree row
    ''' filter first means the new tab opens unfiltered. Permissions are then reloaded for it.
    ''' </summary>
    Private Sub TabControl1_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        Try
            'Kill filter
            Me.tbFilter.ManualFilter = ""
            m_RowfilterTree = ""

            If e.TabPage.Name = "tabKat" Then
            ElseIf e.TabPage.Name = "tabLieg" Then
            End If
            LoadBerechtigung()
        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler " & ex.Message, ex)
        End Try
    End Sub
    Private Sub cmdNormen_Click(sender As Object, e As System.EventArgs) Handles cmdNormen.Click
        Try
            Dim normenDialog As New FNormen(m_ds, m_SecPolicyNorm, m_PluginManager)
            normenDialog.StartPosition = FormStartPosition.CenterParent
            normenDialog.Icon = convBMPtoICO(My.Resources.PlugInIcon, My.Resources.PlugInIcon.Size)

            normenDialog.ShowDialog()
        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdVerwaltung_Click(sender As Object, e As System.EventArgs) Handles cmdVerwaltung.Click

        ' Opens the cmsVerwaltung context menu at offset (10,10) relative to the clicked control.
        cmsVerwaltung.Show(sender, 10, 10)

    End Sub

    ''' <summary>
    ''' Opens the list editor over t_doc_schlagwort for keywords of type "Schlagwort". The where
    ''' clause hides system keywords, i.e. rows whose Systemschlagwort is 0 or NULL are the only
    ''' ones shown.
    ''' </summary>
    Private Sub cmnSchlagwoerter_Click(sender As Object, e As System.EventArgs) Handles cmnSchlagwoerter.Click
        Try
            Dim spaltenColl As New dtSpalten
            spaltenColl.AddNeueSpalte("colSchlagwort", "Schlagwort", "schlagwort", 100, DataGridViewAutoSizeColumnMode.Fill)

            Dim f As New FEintragAdd(m_ds, "Dokumentenschlagwörter bearbeiten", "Schlagwörter", "t_doc_schlagwort", "schlagwort", "autoid", spaltenColl)

            f.WhereBedingungSQL = "where Unterscheidung='Schlagwort' and (Systemschlagwort = 0 or systemschlagwort is null)"
            f.Icon = convBMPtoICO(My.Resources.PlugInIcon, My.Resources.PlugInIcon.Size)
            ' The same Unterscheidung value used in the filter is handed to the dialog as
            ' ZusatzFuerInsertStatements.
            Dim zusatz As New Dictionary(Of String, String)
            zusatz.Add("Unterscheidung", "Schlagwort")
            f.ZusatzFuerInsertStatements = zusatz

            f.StartPosition = FormStartPosition.CenterParent
            ' The keyword and document type lists are reloaded only when the dialog closes with
            ' OK; a cancelled dialog leaves them as they are.
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadSchlagwort_Dokumentenart()
            End If

        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same editor as the keyword menu, but for Unterscheidung "Schlagwort2". Its filter has no
    ''' system-keyword exclusion.
    ''' </summary>
    Private Sub cmnSchlagwort2Edit_Click(sender As Object, e As System.EventArgs) Handles cmnSchlagwort2Edit.Click
        Try
            Dim spaltenColl As New dtSpalten
            spaltenColl.AddNeueSpalte("colSchlagwort", "Schlagwort", "schlagwort", 100, DataGridViewAutoSizeColumnMode.Fill)


            Dim f As New FEintragAdd(m_ds, "Dokumentenschlagwörter bearbeiten", "Schlagwort2", "t_doc_schlagwort", "schlagwort", "autoid", spaltenColl)
            f.WhereBedingungSQL = "where Unterscheidung='Schlagwort2'"
            f.Icon = convBMPtoICO(My.Resources.PlugInIcon, My.Resources.PlugInIcon.Size)
            Dim zusatz As New Dictionary(Of String, String)
            zusatz.Add("Unterscheidung", "Schlagwort2")
            f.ZusatzFuerInsertStatements = zusatz
            f.StartPosition = FormStartPosition.CenterParent

            If f.ShowDialog = Windows.Forms.DialogResult.OK Then LoadSchlagwort_Dokumentenart()

        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnUebernahme_Click(sender As Object, e As System.EventArgs) Handles cmnUebernahme.Click
        Try
            If MsgBox("Wollen Sie bereits zugewiesene Schlagwörter übernehmen?" & vbNewLine & "Doppelte Einträge werden nicht neu übernommen", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ' Each distinct keyword string in t_doc_ext is a ";"-separated list. For example
                ' "Plan;Vertrag;" splits into "Plan", "Vertrag" and "", and the empty piece is
                ' skipped.
                Dim sql As String = "select distinct schlagwoerter from t_doc_ext"
                Dim tb As DataTable = m_ds.RunQuery(sql)

                For Each row As DataRow In tb.Rows
                    Dim worte As String() = row("schlagwoerter").ToString.Split(";")
                    For Each wort As String In worte
                        If wort <> String.Empty Then
                            ' Doubling single quotes keeps a word such as O'Neil a valid SQL
                            ' literal. The lookup matches the word against every T_DOC_SCHLAGWORT
                            ' row, whatever its Unterscheidung.
                            Dim sql2 As String = "select * from T_DOC_SCHLAGWORT where schlagwort='" & wort.Replace("'", "''") & "'"
                            Dim tb2 As DataTable = m_ds.RunQuery(sql2)
                            ' A word is inserted only when the lookup finds no row. Because each
                            ' insert runs before the next lookup, a word repeated across several
                            ' rows is inserted once.
                            If tb2.Rows.Count = 0 Then
                                ' The new row gets only the word, the current user's ID and the
                                ' current time; no Unterscheidung value is set here.
                                Dim im As New InsertUpateManager(m_ds, "t_doc_schlagwort")
                                im.AddDataParameter("schlagwort", wort)
                                im.AddDataParameter("cruid", DRARALIOSecure.DRARALIOSecurityProvider.CurrentUser.ID)
                                im.AddDataParameter("crdat", Now)
                                im.PerformInsert()
                            End If
                        End If
                    Next
                Next
                ' The success message appears even when no new word was inserted.
                MsgBox("Abgleich erfolgreich", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler bei der Übernahme " & ex.Message, ex)

        End Try

    End Sub

    Private Sub cmnuDokKat_Click(sender As Object, e As System.EventArgs) Handles cmnuDokKat.Click

        Try
            Dim kategorienDialog As New FObjektsortierung(m_ds)
            kategorienDialog.StartPosition = FormStartPosition.CenterParent
            kategorienDialog.Icon = convBMPtoICO(My.Resources.PlugInIcon, My.Resources.PlugInIcon.Size)
            kategorienDialog.ShowDialog()
        Catch ex As Exception

            ShowError(GetType(DocMain), "Fehler beim Laden der Kategorien " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnZuweisungKat_Click(sender As Object, e As System.EventArgs) Handles cmnZuweisungKat.Click
        Try
            ' EndEdit commits a pending checkbox edit, so the checkbox clicked last is counted
            ' too.
            dgDokumente.EndEdit()

            Dim docids As New List(Of Integer)
            Dim LiegWarning As Boolean = False
            For Each docrow As DataGridViewRow In dgDokumente.Rows
                If docrow.Cells("colCHK").Value = True Then
                    Dim drv As DataRowView = CType(docrow.DataBoundItem, DataRowView)
                    ' Only documents with categoryid below 100 are eligible. For example, category
                    ' 5 is added and category 150 sets the warning flag instead.
                    If drv("categoryid") < 100 Then
                        docids.Add(drv("docid"))
                    Else
                        LiegWarning = True
                    End If
                End If
            Next

            ' The warning is shown once for all skipped rows. The dialog still opens for the
            ' eligible ones.
            If LiegWarning = True Then
                MsgBox("Es können nicht alle Dokumente geändert werden die selektiert wurden." & vbNewLine & "Es können nur Liegenschafts- bzw. Objektdokumente geändert werden.", MsgBoxStyle.Information)

            End If

            If docids.Count > 0 Then
                Dim f As New FZuweisungKat(m_ds, docids)
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog()
            Else
                MsgBox("Es wurden keine Dokumente selektiert", MsgBoxStyle.Information)
            End If

        Catch ex As Exception

            ShowError(GetType(DocMain), "Fehler bei der Kategorieänderung " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmnuAlle_Click(sender As Object, e As System.EventArgs) Handles cmnuAlle.Click

        Try
            ' m_selDocuments is rebuilt from scratch, so it ends up holding the docID of every
            ' grid row, checked here in the same pass.
            m_selDocuments.Clear()
            For Each r As DataGridViewRow In dgDokumente.Rows
                r.Cells("colCHK").Value = True
                Dim rv As DataRowView = r.DataBoundItem
                m_selDocuments.Add(rv.Item("docID"))
            Next

        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuKeine_Click(sender As Object, e As System.EventArgs) Handles cmnuKeine.Click

        Try
            ' Clearing m_selDocuments makes the database import fall back to its "all not yet
            ' stored" mode.
            m_selDocuments.Clear()
            For Each r As DataGridViewRow In dgDokumente.Rows
                r.Cells("colCHK").Value = False
            Next

        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuDokumenteuebernehmen_Click(sender As Object, e As System.EventArgs) Handles cmnuDokumenteuebernehmen.Click
        Dim f As New FVerwDokAuswahl(m_ds)
        f.StartPosition = FormStartPosition.CenterParent
        f.ShowDialog()

    End Sub

    Private Sub cmnuKatEdit_Click(sender As Object, e As System.EventArgs) Handles cmnuKatEdit.Click
        Try
            Dim kat As New FKatEdit(m_ds)
            kat.StartPosition = FormStartPosition.CenterParent
            kat.ShowDialog()
        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler beim Laden der Kategorien " & vbNewLine & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Any change of the checkbox reloads the whole grid through LoadDaten.
    ''' </summary>
    Private Sub chkShowAlle_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Try
            LoadDaten()
        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler beim Ändern der Filter " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuSelDokSpeichern_Click(sender As Object, e As System.EventArgs) Handles cmnuSelDokSpeichern.Click
        Try
            ' The selection comes from the checked colCHK cells, not from m_selDocuments.
            Dim selDocs As New List(Of Integer)
            For Each r As DataGridViewRow In Me.dgDokumente.Rows
                If r.Cells("colCHK").Value = True Then
                    Dim row As DataRowView = CType(r.DataBoundItem, DataRowView)
                    selDocs.Add(row("DocID"))
                End If
            Next
            If selDocs.Count > 0 Then
                DocumentHelper.SaveDocument(m_ds, selDocs)
            Else
                MsgBox("Es sind keine Dokumente zum Speichern ausgewählt", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler beim Speichern der Dokumente " & vbNewLine & ex.Message, ex)
        End Try
    End Sub


    Private Sub cmnuSelDokIntoDB_Click(sender As System.Object, e As System.EventArgs) Handles cmnuSelDokIntoDB.Click

        Dim fehler As String = ""

        Dim title As String = "Dokument in Datenbank übernehmen..."

        Dim Frage1 As String = "Wollen Sie die Dokumente wirklich in die Datenbank übernehmen?" & vbNewLine & "Bereits in der Datenbank vorhandene werden nicht nochmal übernommen"
        Dim Frage2 As String = "Wollen Sie die gewählten Dokumente wirklich in die Datenbank übernehmen?"
        Try
            ' The question matches the scope. With documents in m_selDocuments, only those are
            ' imported. Otherwise every document without a row in t_doc_bin is imported.
            Dim frage As String = Frage1
            If m_selDocuments.Count > 0 Then frage = Frage2

            If MsgBox(frage, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                Dim sql2 As String

                Dim selDocids As String

                If m_selDocuments.Count > 0 Then
                    selDocids = ""
                    For Each id As Integer In m_selDocuments
                        ' Builds the IN list, e.g. IDs 3, 7 and 12 give "3,7,12," and TrimEnd
                        ' removes the trailing comma.
                        selDocids += id & ","
                    Next
                    selDocids = selDocids.TrimEnd(",")


                    sql2 = "select * from ixdoc inner join t_doc_ext ext on ext.DocID = ixdoc.id" & vbNewLine
                    sql2 += "where docid in (" & selDocids & ")" & vbNewLine
                Else
                    sql2 = "select * from ixdoc inner join t_doc_ext ext on ext.DocID = ixdoc.id" & vbNewLine
                    sql2 += "where docid not in (select docid from t_doc_bin)" & vbNewLine
                End If
                Dim dt2 As DataTable = m_ds.RunQuery(sql2)

                For Each r As DataRow In dt2.Rows
                    ' The file name is tried first as folder, label and extension. With path
                    ' "C:\Docs", label "Plan" and ext "pdf" this is "C:\Docs\Plan.pdf". If that
                    ' file is missing, the fallback treats path itself as a file name without
                    ' extension, giving "C:\Docs.pdf".
                    Dim pfad As String = Path.Combine(r("path"), r("label") & "." & r("ext").ToString)
                    Dim filepath As String = pfad
                    If Not File.Exists(filepath) Then
                        filepath = r("path") & "." & r("ext").ToString
                    End If
                    ' The user is asked for another path only when fewer than 5 documents are
                    ' processed, so a bulk import never raises one prompt per missing file.
                    If Not File.Exists(filepath) And dt2.Rows.Count < 5 Then
                        If MsgBox("Datei wurde nicht gefunden! Wollen Sie einen anderen Pfad angeben?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, title) = MsgBoxResult.Yes Then
                            Dim o As New OpenFileDialog
                            If o.ShowDialog Then
                                filepath = o.FileName
                            End If
                        End If
                    End If

                    ' Only existing files are uploaded. For a missing file, the first path tried
                    ' is added to the error list and the loop goes on with the next document.
                    If File.Exists(filepath) Then
                        UploadDokument(r, m_PluginManager, m_ds, filepath)


                    Else
                        fehler &= "Dokument nicht vorhanden Docid=" & r("docid") & " Pfad:" & pfad & vbNewLine

                    End If
                Next
                ' The success message is shown first, then the list of missing files if there is
                ' one, in a separate window.
                MsgBox("Import erfolgreich.", MsgBoxStyle.Information, title)

                If fehler <> String.Empty Then
                    ShowMeldungsFenster(fehler, 800, 800, title)
                End If

            End If


        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler beim Übernehmen der Dokumente in die Datenbank " & vbNewLine & ex.Message, ex)

        End Try

    End Sub

    Private Sub cmnuBerichtCSV_Click(sender As System.Object, e As System.EventArgs) Handles cmnuBerichtCSV.Click

    End Sub

    Private Sub cmnuDocBackup_Click(sender As Object, e As System.EventArgs) Handles cmnuDocBackup.Click
        Try
            Dim f As New FDocumentBackup(m_ds)
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog()
        Catch ex As Exception
            ShowError(GetType(DocMain), "Fehler beim Erstellen der Dokumentenbackups " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdReport_Click(sender As Object, e As System.EventArgs) Handles cmnuStandardReports.Click

        Try

            Dim selImmoguids As String() = {"000000-000-000"}

            Dim docs As String = ""

            ' Collects the DocIDs of checked rows as a comma list, e.g. "3,7,12". The report
            ' receives this list as the @docids SQL parameter.
            For Each d As DataGridViewRow In Me.dgDokumente.Rows
                If d.Cells("colCHK").Value = True Then

                    Dim row As DataRowView = d.DataBoundItem
                    docs &= row("DocID") & ","

                End If
            Next

            docs = docs.TrimEnd(",")

            If docs <> String.Empty Then

                Dim dir As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath

                Dim r As New FReports(dir, "DokManagement", selImmoguids, m_ds.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.Normal, EnumReportAusgabe.Bildschirm)
                ' The report's document filter scope is set before the window is shown.
                r.Filter = FReports.FilterScope.Document
                ' The report window's close, arrange, minimize, restore and dataset events are
                ' routed to this control. ReportFormClosing keeps m_ReportWindows in step with the
                ' windows that are open.
                AddHandler r.FormClosing, AddressOf ReportFormClosing
                AddHandler r.ArrangeReportWindows, AddressOf ArrangeReportWindows
                AddHandler r.MinimizeReportWindows, AddressOf MinimizeWindows
                AddHandler r.RestoreReportWindows, AddressOf RestoreWindows
                AddHandler r.UpdateReportDataSetEvent, AddressOf UpdateReportDataset
                r.SQLParameters.Add("@docids", docs)

                ' The window is registered under its ID before Show, so ReportFormClosing always
                ' finds it. Show is non-modal, so several reports can be open at once.
                m_ReportWindows.Add(r.ID, r)
                r.StartPosition = FormStartPosition.CenterScreen
                r.Show()
            Else
                MsgBox("Bitte wählen Sie zuerst ein/mehrere Dokument(e) aus, über welche(s) Sie Informationen erhalten wollen!", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim Bericht " & ex.Message, ex)
        End Try

    End Sub

    Private Sub UpdateReportDataset(sender As Object, e As UpdateReportDataSetEventArgs)

    End Sub
    ''' <summary>
    ''' Removes a closing report window from m_ReportWindows. A window whose Tag is "IGNORE" stays
    ''' registered. Exceptions are swallowed, so an error here never reaches the user during
    ''' closing.
    ''' </summary>
    Private Sub ReportFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)

        Try
            Dim frm As FReports = sender

            Dim id As Guid = frm.ID

            If m_ReportWindows.ContainsKey(id) Then

                If frm.Tag <> "IGNORE" Then
                    m_ReportWindows.Remove(id)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
