' Handles the document grid's actions: report windows for a chosen person or a period, adding
' documents, writing keyword and document-type lists to T_DOC_EXT for every checked row, dragging
' documents out as temporary files, exporting the grid's current view to an Excel workbook built
' from a template, re-reading image metadata, importing 360° photos, and toggling a date-range
' filter. Most handlers read dgDokumente, whose DataSource is a DataTable with a docid column and
' whose colCHK checkbox column marks rows for the bulk actions. The state they share is m_ds for
' data access, m_ReportWindows for open report forms, m_LastMouseClickPos for starting a drag and
' isDateFilterOff for the filter toggle. Most handlers catch their own errors and pass them to
' LogHandler.ShowError.
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL.Documents
Imports System.Windows.Forms
Imports TORTERIO.XMLStructure
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data
Imports OfficeOpenXml
Imports System.IO


Partial Public Class ucDocControl
    Inherits System.Windows.Forms.UserControl

#Region " Properties"

#End Region

#Region " Auswertungen"

    ''' <summary>
    ''' Tiles every window in m_ReportWindows side by side across the working area of the screen
    ''' that shows the sender, each at full height; the sender must be an FReports.
    ''' </summary>
    Private Sub ArrangeReportWindows(ByVal sender As Object, ByVal e As EventArgs)
        Dim rep As FReports = CType(sender, FReports)
        Dim scr As Screen = Screen.FromHandle(rep.Handle)

        ' The / operator yields a Double that is rounded when stored in the Integer, so a
        ' 1920-pixel area with 3 windows gives 640 and the windows start at Left+0, +640 and
        ' +1280, while 1000 over 3 gives 333.
        Dim itemWidth As Integer = scr.WorkingArea.Width / m_ReportWindows.Count
        Dim i As Integer = 0
        For Each f As FReports In m_ReportWindows.Values
            ' Set to Normal first, because the bounds of a minimized or maximized window would not
            ' show the tiled Location and Size.
            f.WindowState = FormWindowState.Normal
            f.Location = New Point(scr.WorkingArea.Left + itemWidth * i, scr.WorkingArea.Top)
            f.Size = New Size(itemWidth, scr.WorkingArea.Height)
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Minimizes all open report windows; RestoreWindows below sets them back to Normal, which
    ''' returns them to their last normal bounds.
    ''' </summary>
    Private Sub MinimizeWindows(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As FReports In m_ReportWindows.Values
            f.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RestoreWindows(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As FReports In m_ReportWindows.Values
            f.WindowState = FormWindowState.Normal
        Next
    End Sub

    Private Sub cmnReportPersDoku_Click(sender As Object, e As EventArgs) Handles cmnReportPersDoku.Click
        Try
            Dim spalten As New dtSpalten()
            With spalten
                .AddNeueSpalte("colname", "Name", "name", 180, DataGridViewAutoSizeColumnMode.Fill)
                .AddNeueSpalte("colPnr", "PNR", "pnr", 80, DataGridViewAutoSizeColumnMode.None)
                .AddNeueSpalte("colUser", "Loginname", "username", 120, DataGridViewAutoSizeColumnMode.None)
            End With

            ' [user] is bracketed and aliased to username so it matches the third column mapping
            ' above; id is not shown as a column but is the key column named last in the FAuswahl
            ' call.
            Dim sql As String = "select name,pnr,[user] as username,id from ixuser order by name"

            Dim auswahl As New FAuswahl(m_ds, "Auswahl Liegenschaft", My.Resources.alsavex_24, "Personenauswahl", sql, spalten, "id")

            auswahl.StartPosition = FormStartPosition.CenterParent
            auswahl.ShowDialog()

            ' Without a selection, only the information message is shown and no report window
            ' opens.
            If auswahl.AuswahlID <> Nothing Then

                ' A fixed one-element array is passed as the selection list, while the person is
                ' passed separately through @id.
                Dim selImmoguids As String() = {"000000-000-000"}

                Dim rep As New FReports(PlugInLib.PlugInManager.ReportsPath, "DokManagementDirekt", selImmoguids, m_ds.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.TransparentPictureBox, EnumReportAusgabe.Anzeigen)
                rep.Filter = FReports.FilterScope.Blg
                rep.SQLParameters.Add("@id", CStr(auswahl.AuswahlID))
                ' The report is preselected and its picker disabled, so this window can run only
                ' this one report.
                rep.SelectedReport = "Welche Dokumente hat die Person hochgeladen"
                rep.SelectReportEnabled = False

                ' Show is non-modal, so the handler returns while the report window stays open.
                rep.Show()
                rep.RunReport()
            Else
                MsgBox("Keine Person ausgewählt", MsgBoxStyle.Information)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' after AuswahlID has been read.
            auswahl.Dispose()

        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Bericht " & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmnReportZeitraumUpload_Click(sender As Object, e As EventArgs) Handles cmnReportZeitraumUpload.Click
        Try
            ' Opens the period report dialog modally, with an icon converted from the plug-in
            ' bitmap.
            Dim _Bericht As New FReportZeitraum(m_ds)
            _Bericht.StartPosition = FormStartPosition.CenterParent
            _Bericht.Icon = FMCommon.convBMPtoICO(My.Resources.PlugInIcon, My.Resources.PlugInIcon.Size)
            _Bericht.ShowDialog()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Bericht " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Auswahl Dokumentenart"

    Private Sub cmdAddDok_Click(sender As Object, e As EventArgs) Handles cmdAddDok.Click
        Try
            'new Document
            Dim fAdd As New FDocAdd(m_ds, TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser, "1755", "10", "1")
            fAdd.ShowDialog()
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim Hinzufügen " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmbDokumentenArt_SelectedValueChanged(sender As Object, e As EventArgs)
        ' Both combo handlers reload the grid through LoadDaten; they have no Handles clause, so
        ' they run only where they are attached with AddHandler.
        LoadDaten()
    End Sub

    Private Sub cmbSchlagwort_SelectedValueChanged(sender As Object, e As EventArgs)
        LoadDaten()
    End Sub

    'Zuweisung von Schlagwörtern an Dokumenten
    Private Sub ZuweisenToolStripAddSchlagwort_Click(sender As Object, e As EventArgs) Handles ZuweisenToolStripAddSchlagwort.Click
        ' For each checked row, rebuilds the document's stored keyword list, adds the entry chosen
        ' in ToolStripCMBSchlagwort and writes the result to T_DOC_EXT.schlagwoerter. When the
        ' choice is "einträge löschen" (compared in lower case), the rebuild is skipped, an empty
        ' string is written and the keywords are cleared.
        Try
            Dim result As Boolean = False

            For Each row As DataGridViewRow In dgDokumente.Rows
                ' Only colCHK marks rows for this action; a row that is merely selected is not
                ' updated.
                If row.Cells("colCHK").Value = True Then
                    Dim dataRowView As System.Data.DataRowView = DirectCast(row.DataBoundItem, System.Data.DataRowView)
                    Dim currentDocid As Integer = CInt(dataRowView("docid"))
                    Dim newSchlagwoerter As New List(Of String)
                    Dim sqlNewSchlagwoerter As String = ""

                    ' Wenn nicht ausdrücklich die Einträge gelöscht werden sollen.
                    If Not ToolStripCMBSchlagwort.Text.ToString.ToLower = "einträge löschen" Then
                        ' The document is loaded from the database so the existing keywords come
                        ' from the stored record, not from the grid.
                        Dim dokumentSchlagwoerter = DocumentHelper.LoadDocument(currentDocid, m_ds)
                        If dokumentSchlagwoerter.Schlagwoerter IsNot Nothing Then
                            ' The list is ';'-separated with a trailing ';'. Empty parts and
                            ' repeats are dropped, so "A;;B;A" becomes "A;B;". The chosen entry is
                            ' then appended unless present, so choosing "C" gives "A;B;C;".
                            Dim schlagwoerterArray() = dokumentSchlagwoerter.Schlagwoerter.ToString.Split(";")
                            For Each schlagw As String In schlagwoerterArray
                                If Not newSchlagwoerter.Contains(schlagw) AndAlso schlagw <> String.Empty Then
                                    sqlNewSchlagwoerter += schlagw & ";"
                                    newSchlagwoerter.Add(schlagw)
                                End If
                            Next
                        End If
                        ' Contains is case-sensitive, so choosing "a" appends it even when "A" is
                        ' already in the list.
                        If Not newSchlagwoerter.Contains(ToolStripCMBSchlagwort.Text) Then sqlNewSchlagwoerter += ToolStripCMBSchlagwort.Text & ";"
                    End If

                    ' A row is updated when there is text to write or clearing was requested;
                    ' result only records whether at least one update ran.
                    If sqlNewSchlagwoerter <> String.Empty OrElse ToolStripCMBSchlagwort.Text.ToString.ToLower = "einträge löschen" Then
                        ' Single quotes are doubled for the SQL string literal; docid is an
                        ' Integer and is inserted without quotes.
                        Dim sql As String = "update T_DOC_EXT set schlagwoerter='" & sqlNewSchlagwoerter.Replace("'", "''") & "' where docid=" & currentDocid
                        m_ds.ExcecuteNonQuery(sql)
                        result = True
                    End If
                End If
            Next

            ' No message appears when no row was checked.
            If result Then
                MsgBox("Zuweisung erfolgreich.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim der Zuweisung(Schlagwörter) " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    'Zuweisung von der Dokumentenart
    Private Sub DokumentenartZuweisenToolStripMenuItem1_click(sender As Object, e As EventArgs) Handles DokumentenartZuweisenToolStripMenuItem1.Click
        ' Follows the same steps as the keyword handler, but writes T_DOC_EXT.schlagwoerter2 from
        ' ToolStripCMBDokumentenart, and "einträge löschen" clears that column in the same way.
        Try
            Dim result As Boolean = False

            For Each row As DataGridViewRow In dgDokumente.Rows
                If row.Cells("colCHK").Value = True Then
                    Dim dataRowView As System.Data.DataRowView = DirectCast(row.DataBoundItem, System.Data.DataRowView)

                    Dim currentDocid As Integer = CInt(dataRowView("docid"))

                    Dim newSchlagwoerter2 As New List(Of String)
                    Dim sqlNewSchlagwoerter2 As String = ""

                    ' Wenn nicht ausdrücklich die Einträge gelöscht werden sollen.
                    If Not ToolStripCMBDokumentenart.Text.ToString.ToLower = "einträge löschen" Then
                        Dim dokumentSchlagwoerter = DocumentHelper.LoadDocument(currentDocid, m_ds)
                        If dokumentSchlagwoerter.Schlagwoerter2 IsNot Nothing Then
                            ' Example: a stored "X;;X;" with the choice "Y" becomes "X;" after
                            ' deduplication and then "X;Y;".
                            Dim schlagwoerter2Array() = dokumentSchlagwoerter.Schlagwoerter2.ToString.Split(";")
                            For Each schlagw As String In schlagwoerter2Array
                                If Not newSchlagwoerter2.Contains(schlagw) AndAlso schlagw <> String.Empty Then
                                    sqlNewSchlagwoerter2 += schlagw & ";"
                                    newSchlagwoerter2.Add(schlagw)
                                End If
                            Next
                        End If
                        If Not newSchlagwoerter2.Contains(ToolStripCMBDokumentenart.Text) Then sqlNewSchlagwoerter2 += ToolStripCMBDokumentenart.Text & ";"
                    End If

                    If sqlNewSchlagwoerter2 <> String.Empty OrElse ToolStripCMBDokumentenart.Text.ToString.ToLower = "einträge löschen" Then
                        Dim sql As String = "update T_DOC_EXT set schlagwoerter2='" & sqlNewSchlagwoerter2.Replace("'", "''") & "' where docid=" & currentDocid
                        m_ds.ExcecuteNonQuery(sql)
                        result = True
                    End If

                End If
            Next

            If result Then
                MsgBox("Zuweisung erfolgreich.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim der Zuweisung(Dokumentenart) " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Drag and Drop "

    Private Sub dgDokumente_MouseDown(sender As Object, e As MouseEventArgs) Handles dgDokumente.MouseDown
        ' A press on a header or an empty area clears the remembered point, so no drag can start
        ' from there.
        If (dgDokumente.HitTest(e.X, e.Y).RowIndex = -1) Then
            m_LastMouseClickPos = Point.Empty
        Else
            m_LastMouseClickPos = e.Location
        End If
    End Sub

    Private Sub dgDokumente_MouseMove(sender As Object, e As MouseEventArgs) Handles dgDokumente.MouseMove
        ' The drag starts only after the left button has moved more than 5 pixels on either axis
        ' from the press point: from (100,50) to (104,57) starts it because Y moved 7.
        If (e.Button = Windows.Forms.MouseButtons.Left AndAlso Not m_LastMouseClickPos.IsEmpty) Then
            Dim moveOffset As Point = m_LastMouseClickPos - e.Location
            If ((Math.Abs(moveOffset.X) > 5) OrElse (Math.Abs(moveOffset.Y) > 5)) Then
                StartDragDrop()
                ' Clearing the point stops a second drag from starting while the same button press
                ' continues.
                m_LastMouseClickPos = Point.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies each checked or selected row's document to a temporary file through
    ''' PrepareDragDropDocument, offers those paths as a file drop list, and deletes the files once
    ''' the drag ends.
    ''' </summary>
    Private Sub StartDragDrop()

        Try
            ' Nothing happens unless at least one row is selected, even when rows are checked.
            If dgDokumente.SelectedRows.Count > 0 Then
                Dim docs As New List(Of Document)

                For Each row As DataGridViewRow In dgDokumente.Rows
                    If row.Cells("colCHK").Value = True OrElse row.Selected Then 'falls keine checkbox gewählt, die Selected-row nehmen
                        Dim doc As Document = DocumentHelper.PrepareDragDropDocument(CInt(row.DataBoundItem("docid")), m_ds)
                        If Not doc Is Nothing Then docs.Add(doc)
                    End If
                Next

                If docs IsNot Nothing AndAlso docs.Count > 0 Then
                    Dim o As DataObject = New DataObject()
                    Dim s As System.Collections.Specialized.StringCollection = New System.Collections.Specialized.StringCollection

                    For Each doc As Document In docs
                        s.Add(doc.DestFile)
                    Next

                    o.SetFileDropList(s)
                    ' DoDragDrop blocks until the drop finishes or is cancelled, so the temporary
                    ' files exist while the target receives them.
                    dgDokumente.DoDragDrop(o, DragDropEffects.All)

                    'Cleanup
                    For Each doc As Document In docs
                        ' Runs in both cases, whether the drop succeeded or was cancelled.
                        DocumentHelper.DeleteTempDocument(doc)
                    Next
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Drag & Drop!" & vbCrLf & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Exceldokument"

    ''' <summary>
    ''' Writes the grid's current view into the "Dokumente" sheet of a new workbook created from the
    ''' template, starting at A1 with a header row, saves it and opens it with the program
    ''' registered for .xlsx.
    ''' </summary>
    Private Sub bExcelExport_Click(sender As Object, e As EventArgs) Handles bExcelExport.Click
        Try
            'SaveFunction
            Dim saveDlg As New SaveFileDialog
            saveDlg.Filter = "Excel|*.xlsx"
            If (saveDlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                'Export
                Dim _exceltemplatePath As String = Path.Combine(PlugInManager.AppDataPath, "Templates\Dokumentenmanagement_Vorlage.xltx")
                ' The second FileInfo is the .xltx template that the new file is built from; it
                ' must exist under AppDataPath\Templates and contain a sheet named Dokumente.
                Using excel As ExcelPackage = New ExcelPackage(New FileInfo(saveDlg.FileName), New FileInfo(_exceltemplatePath))
                    Dim ewsh As ExcelWorksheet = excel.Workbook.Worksheets("Dokumente")
                    ' DefaultView.ToTable exports the rows with the view's filter and sort
                    ' applied, not the raw table.
                    ewsh.Cells("A1").LoadFromDataTable(CType(dgDokumente.DataSource, DataTable).DefaultView.ToTable, True)

                    excel.Save()
                End Using
                Process.Start(saveDlg.FileName)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Excel Export!" & vbCrLf & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "360°-Fotos"

    Private Sub refrImgMetaData_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Re-reads metadata for every image id from GetAllImages and adds up the values
    ''' SaveImageMetadata returns as the error count; this handler has no Try block.
    ''' </summary>
    Private Sub BildmetadatenNeuEinlesenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BildmetadatenNeuEinlesenToolStripMenuItem.Click
        Dim _pop As New ProgressBarPopUp
        Dim _fotoList As List(Of Integer) = SaveImageMetadata.GetAllImages()
        Dim _AnzahlFotos As Integer = _fotoList.Count

        _pop.ProgressBar.Minimum = 0
        ' Maximum equals the image count, so Value reaches it on the last image; with zero images
        ' the loop body never runs.
        _pop.ProgressBar.Maximum = _AnzahlFotos
        _pop.Label1.Text = "Bild 1 von " & _AnzahlFotos & " wird gespeichert"
        _pop.ControlBox = False
        _pop.Text = "Bilddaten werden gespeichert..."
        _pop.Show()

        Dim FehlerCounter As Integer = 0
        Dim count As Integer = 0

        For Each docid As Integer In _fotoList
            count += 1
            FehlerCounter += SaveImageMetadata.SaveImageMetadata(docid)
            _pop.ProgressBar.Value = count
            _pop.Label1.Text = "Fortschritt: " & count & " von " & _AnzahlFotos & "."
            ' The loop runs on the UI thread, so DoEvents lets the non-modal popup repaint its bar
            ' and label between images.
            Application.DoEvents()
        Next

        _pop.Close()

        ' The count is reported even when it is zero.
        MsgBox("Bei " & FehlerCounter & " Bildern ist ein Fehler beim Auslesen der Daten aufgetreten.", MsgBoxStyle.Information, "Information")
    End Sub

    Private Sub FotosInDbSchreibenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FotosInDbSchreibenToolStripMenuItem.Click
        Try
            ' Imports the 360° photos through FMBauDoku with the shared data source; any failure
            ' is shown as an import error.
            FMBauDoku.Import360FotosInToDB(m_ds)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim Importieren der 360°-Fotos!", ex)
        End Try

    End Sub
#End Region

#Region "FilterButtonElements"

    ' Centralized function for converting strings to DateTime with error handling
    Private Function ConvertStringToDate(dateString As String) As DateTime
        ' Blank or unparseable text gives DateTime.MinValue, which lies before any picker date, so
        ' such rows fall out of the date filter; parsing uses the current culture.
        Dim result As DateTime

        ' Try using DateTime.TryParse
        If Not String.IsNullOrWhiteSpace(dateString) AndAlso DateTime.TryParse(dateString, result) Then
            Return result
        End If

        ' If parsing fails, return a default date
        Return DateTime.MinValue
    End Function

    ''' <summary>
    ''' Toggles the date filter. When isDateFilterOff is False, LoadDaten reloads the data and the
    ''' button turns red; otherwise the rows whose Datum_Beginn falls between dtpVon and dtpBis,
    ''' both days inclusive, are copied into a clone and bound to the grid, and the button turns
    ''' green.
    ''' </summary>
    Private Sub fDate_Click(sender As Object, e As EventArgs) Handles fDate.Click
        Dim table = CType(dgDokumente.DataSource, DataTable)
        ' Clone copies only the schema, so ImportRow can add matching rows with the same columns.
        Dim search = table.Clone

        If Not isDateFilterOff Then
            LoadDaten()

            ' Set the button's BackColor to indicate that the date filter is off
            fDate.BackColor = Color.FromArgb(255, 128, 128)
            isDateFilterOff = True
        Else
            ' Desired date range
            Dim startDate As Date = dtpVon.Value.Date
            Dim endDate As Date = dtpBis.Value.Date

            For Each dataTableRow As DataRow In table.Rows
                ' Filter rows based on the date
                If ConvertStringToDate(dataTableRow("Datum_Beginn").ToString()).Date >= startDate AndAlso ConvertStringToDate(dataTableRow("Datum_Beginn").ToString()).Date <= endDate Then
                    search.ImportRow(dataTableRow)
                End If
            Next

            ' Sort the DataTable by Datum_Beginn in ascending order
            search.DefaultView.Sort = "datum_BeginnSort ASC"

            ' Set the filtered and sorted data back to the DataGridView
            dgDokumente.DataSource = search

            ' Set the button's BackColor to indicate that the date filter is on
            fDate.BackColor = Color.FromArgb(192, 255, 192)
            isDateFilterOff = False
        End If
    End Sub

#End Region
End Class
