''' <summary>
''' Drives the document grid of the started plug-in as a user would: each test seeds rights, a
''' category and documents through the inherited fixture, starts the host, then clicks cells, menu
''' items and dialogs and checks the grid, the database or the file system. Grid rows are always
''' found by their bound docid, never by position. Cell clicks go straight to the control's click
''' handler. Dialogs that a click opens must be queued with OnDialog or Answer before that click,
''' because the click only returns once the modal dialog has closed.
''' </summary>
<TestFixture>
Public Class DocumentTests
    Inherits HostFixture

    ''' <summary>
    ''' Shared setup: read and write rights at group level 10, category 10 with the word "Wartung",
    ''' and two documents on the same reference id. Their files docs\doc1.txt and docs\doc2.txt hold
    ''' "Vertrag" and "Bericht", so later checks can tell the two apart by content.
    ''' </summary>
    Private Sub Documents()
        Rights("Dokumentenmanagement", True, True, 10)
        Category(10, "Verträge", "Wartung")
        Document(1, 10, "100001", "Wartungsvertrag", content:="Vertrag")
        Document(2, 10, "100001", "Prüfbericht", content:="Bericht")
        Start()
    End Sub

    Private Sub ClickCell(column As String, docID As Integer)
        ' The row is looked up through its bound DataRowView because sorting can change the
        ' display order. Single throws when no row or more than one row has this docid, which
        ' fails the test early. The handler then gets the column and row index as a real click
        ' would pass them.
        Dim row As DataGridViewRow = Uc.dgDokumente.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, DataRowView)("docid").ToString = CStr(docID))
        Uc.dgDokumenteClickCell(Uc.dgDokumente, New DataGridViewCellEventArgs(Uc.dgDokumente.Columns(column).Index, row.Index))
    End Sub

    Private Sub Tick(docID As Integer)
        ' The check box value is set before the control's own click handler runs for that cell, so
        ' the handler sees the box already ticked.
        Uc.dgDokumente.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, DataRowView)("docid").ToString = CStr(docID)).Cells("colChk").Value = True
        ClickCell("colChk", docID)
    End Sub

    <Test>
    Public Sub NameLinkOpensTheFile()
        Documents()
        Dim opened As String = Nothing
        ' Replacing the opener keeps any external program from starting and records the path that
        ' would have been opened.
        TORTERIO.BLL.Documents.DocumentHelper.Opener = Sub(f) opened = f
        ClickCell("colDocName", 2)
        ' The path is not compared, only the content, so "Bericht" proves that document 2's file
        ' was handed over, wherever its copy lies.
        Assert.AreEqual("Bericht", File.ReadAllText(opened))
    End Sub

    <Test>
    Public Sub EditMergesChangedNewAndRemovedDocuments()
        Documents()
        Dim upload As String = Path.Combine(Folder, "neu.txt")
        File.WriteAllText(upload, "neu")
        ' The edit dialog is modal, so its script has to be queued before the edit click further
        ' down; the watcher runs it once the dialog shows.
        OnDialog(Of TORTERIO.BLL.DRARALIO.FDoc)(
            Sub(f)
                f.UploadFile(upload)
                f.dgDocs.Rows(0).Cells("colBezeichnung").Value = "Wartungsvertrag 2027"
                f.dgDocs.Rows(0).Cells("colFirma").Value = "Lift GmbH"
                ' Grid cells have no PerformClick, so the protected OnCellContentClick is invoked
                ' through reflection to raise CellContentClick on the remove column of document
                ' 2's rows.
                f.dgDocs.Rows.Cast(Of DataGridViewRow).Where(Function(r) CInt(r.Cells("colDocID").Value) = 2).ToList.ForEach(
                    Sub(r) f.dgDocs.GetType.GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.dgDocs, {New DataGridViewCellEventArgs(f.dgDocs.Columns("colEntfernen").Index, r.Index)}))
                f.cmdOK.PerformClick()
            End Sub)
        ' The edit dialog is opened from document 1; the test expects its changes to cover all the
        ' documents it lists, including document 2, which is removed.
        ClickCell("colEdit", 1)
        ' After OK the test expects document 1 under its new name, the upload labelled "neu" from
        ' its file name without extension, and document 2 gone from the grid.
        CollectionAssert.AreEquivalent({"Wartungsvertrag 2027", "neu"}, GridRows(Uc.dgDokumente, "bezeichnung"))
        ' Only document 1 got a company, so the uploaded document is expected with an empty one.
        CollectionAssert.AreEquivalent({"Lift GmbH", ""}, GridRows(Uc.dgDokumente, "firma"))
    End Sub

    <Test>
    Public Sub TickAllAndNone()
        Documents()
        Tick(2)
        ' Ticking a single row is expected to make the selection exactly {2}.
        CollectionAssert.AreEqual({2}, Uc.SelDocuments)
        Uc.cmnuAlle.PerformClick()
        CollectionAssert.AreEquivalent({1, 2}, Uc.SelDocuments)
        Uc.cmnuKeine.PerformClick()
        CollectionAssert.IsEmpty(Uc.SelDocuments)
        ' Clearing the selection must also untick every check box, not just empty SelDocuments.
        Assert.IsFalse(Uc.dgDokumente.Rows.Cast(Of DataGridViewRow).Any(Function(r) CBool(r.Cells("colCHK").Value)))
    End Sub

    <Test>
    Public Sub SaveTickedDocumentsToAFolder()
        Documents()
        ' With nothing ticked the save is expected to stop with a message instead of asking for a
        ' folder.
        Uc.cmnuSelDokSpeichern.PerformClick()
        Assert.AreEqual("Es sind keine Dokumente zum Speichern ausgewählt", Messages.Last)
        Dim target As String = Directory.CreateDirectory(Path.Combine(Folder, "ziel")).FullName
        Tick(2)
        ' Any form matches OnDialog(Of Form), so the next modal dialog, the folder browser,
        ' receives the target folder.
        OnDialog(Of Form)(Sub(d) ChooseFolder(d, target))
        Uc.cmnuSelDokSpeichern.PerformClick()
        ' Only the ticked document is written, and it keeps its stored file name doc2.txt rather
        ' than its label.
        CollectionAssert.AreEqual({"doc2.txt"}, Directory.GetFiles(target).Select(Function(f) Path.GetFileName(f)))
    End Sub

    <Test>
    Public Sub FilesGoIntoTheDatabaseAndMissingOnesAreListed()
        Documents()
        ' Document 2's file is removed so that the import finds one file and one missing.
        File.Delete(Path.Combine(Folder, "docs", "doc2.txt"))
        ' Answers are used in the order the message boxes appear: the first gets Yes, the second
        ' No.
        Answer(DialogResult.Yes)
        Answer(DialogResult.No)
        Uc.cmnuSelDokIntoDB.PerformClick()
        ' The stored bytes are decoded as UTF-8 and must equal document 1's file content.
        Assert.AreEqual("Vertrag", Text.Encoding.UTF8.GetString(CType(Query("select content from T_DOC_BIN where docid = 1").Rows(0)(0), Byte())))
        ' A single row proves that the missing file of document 2 added nothing.
        Assert.AreEqual(1, Query("select * from T_DOC_BIN").Rows.Count)
        ' The report form that opens last is expected to name the document whose file was missing.
        StringAssert.Contains("Docid=2", Application.OpenForms.Cast(Of Form).Last.Controls("tbMeldung").Text)
    End Sub

    <Test>
    Public Sub BackupKeepsSubfoldersAndStopsAfterTheCount()
        Rights("Dokumentenmanagement", True, True, 10)
        Category(10, "Verträge", "Wartung")
        For i As Integer = 1 To 3
            Document(i, 10, "100001", "Dokument " & i)
        Next
        ' The root is the test folder, so each document's path relative to it is "docs".
        Start("RKVView.FMSTree.LiegRootPath=" & Folder)
        Dim target As String = Path.Combine(Folder, "backup")
        OnDialog(Of FDocumentBackup)(
            Sub(f)
                f.tbPfad.Text = target
                f.chkCopyAktiv.Checked = True
                ' With the count limit at 2, only two of the three documents may be copied.
                f.chkAnzahl.Checked = True
                f.nupdown.Value = 2
                f.cmdStart.PerformClick()
                ' the root configured in other letter case
                File.WriteAllText(PropertiesFile, "RKVView.FMSTree.LiegRootPath=" & Folder.ToUpper)
                PropertyService.Load(PropertiesFile)
                ' The second run goes to a sibling folder so that both runs can be checked on
                ' their own.
                f.tbPfad.Text = target & "2"
                f.cmdStart.PerformClick()
            End Sub)
        Uc.cmnuDocBackup.PerformClick()
        ' The relative subfolder "docs" must appear under the target, and only two files are
        ' expected there because the count stops the copy.
        CollectionAssert.AreEquivalent({"doc1.txt", "doc2.txt"}, Directory.GetFiles(Path.Combine(target, "docs")).Select(Function(f) Path.GetFileName(f)))
        ' The second run, whose root differs from the real path only in letter case, must give the
        ' same subfolder and the same two files.
        CollectionAssert.AreEquivalent({"doc1.txt", "doc2.txt"}, Directory.GetFiles(Path.Combine(target & "2", "docs")).Select(Function(f) Path.GetFileName(f)))
        StringAssert.Contains("Anzahl Kopierte Dokumente: 2", OpenForm(Of FProgressform).AusgabeText)
    End Sub

    <Test>
    Public Sub ExcelExportWritesTheVisibleRows()
        Documents()
        Dim target As String = Path.Combine(Folder, "export.xlsx")
        ' The save-file dialog gets the export path before the export button is clicked.
        OnDialog(Of Form)(Sub(d) ChooseFile(d, target))
        ' The filter "Prüf" leaves only document 2 visible, and only visible rows are to be
        ' exported.
        Uc.tbFilter.SetFiltertext = "Prüf"
        Uc.bExcelExport.PerformClick()
        Using package As New OfficeOpenXml.ExcelPackage(New FileInfo(target))
            Dim sheet = package.Workbook.Worksheets("Dokumente")
            ' The column is found by its header text in row 1 instead of a fixed position, so the
            ' check holds however the columns are ordered.
            Dim header As Integer = Enumerable.Range(1, sheet.Dimension.End.Column).First(Function(c) sheet.Cells(1, c).Text = "bezeichnung")
            Assert.AreEqual("Prüfbericht", sheet.Cells(2, header).Text)
            ' The last used row being 2 means exactly the header and one data row.
            Assert.AreEqual(2, sheet.Dimension.End.Row)
        End Using
    End Sub

    <Test>
    Public Sub KeywordAndTypeAreAddedOnceOrCleared()
        Sql("insert into T_DOC_SCHLAGWORT (schlagwort, unterscheidung) values ('C', 'Schlagwort'), ('Vertrag', 'Schlagwort2')")
        Documents()
        ' The stored list holds an empty entry and a duplicate, so that the assignment below can
        ' show how they are handled.
        Sql("update T_DOC_EXT set schlagwoerter = 'A;;B;A' where docid = 1")
        Tick(1)
        Uc.ToolStripCMBSchlagwort.Text = "C"
        Uc.ZuweisenToolStripAddSchlagwort.PerformClick()
        Uc.ToolStripCMBDokumentenart.Text = "Vertrag"
        Uc.DokumentenartZuweisenToolStripMenuItem1.PerformClick()
        ' Adding "C" to "A;;B;A" is expected to give "A;B;C;": the empty entry and the second A
        ' are dropped and every entry ends with a semicolon. The type column gets "Vertrag;" the
        ' same way.
        Assert.AreEqual({"A;B;C;", "Vertrag;"}, Query("select schlagwoerter, schlagwoerter2 from T_DOC_EXT where docid = 1").Rows(0).ItemArray)
        ' Document 2 was not ticked, so its keywords stay empty.
        Assert.AreEqual("", Query("select schlagwoerter from T_DOC_EXT where docid = 2").Rows(0)(0))
        ' This combo text is expected to clear the keywords of the ticked documents instead of
        ' adding an entry.
        Uc.ToolStripCMBSchlagwort.Text = "Einträge löschen"
        Uc.ZuweisenToolStripAddSchlagwort.PerformClick()
        Assert.AreEqual("", Query("select schlagwoerter from T_DOC_EXT where docid = 1").Rows(0)(0))
        Assert.AreEqual("Zuweisung erfolgreich.", Messages.Last)
    End Sub
    <Test>
    Public Sub DraggedRowsHandTheirFilesToTheDropTarget()
        Documents()
        ' A real control on the host form is needed as the drop target, since the drag is driven
        ' by mouse events from outside the process.
        Dim target As New Panel With {.AllowDrop = True, .Dock = DockStyle.Bottom, .Height = 100}
        Dim dragged As New Dictionary(Of String, String)
        Dim paths As New List(Of String)
        Dim dropped As Boolean = False
        ' The files are read while they are dragged over the target: Mono may deliver the drop itself
        ' only after the plug-in has already removed its temporary copies.
        AddHandler target.DragEnter, Sub(s, e)
                                         e.Effect = DragDropEffects.Copy
                                         ' The file list is copied out of the drag data, and each
                                         ' file's text is read at once, keyed by file name.
                                         paths = CType(e.Data.GetData(DataFormats.FileDrop), Specialized.StringCollection).Cast(Of String).ToList
                                         dragged = paths.ToDictionary(Function(f) Path.GetFileName(f), Function(f) File.ReadAllText(f))
                                     End Sub
        AddHandler target.DragOver, Sub(s, e) e.Effect = DragDropEffects.Copy
        AddHandler target.DragDrop, Sub(s, e) dropped = True
        HostForm.Controls.Add(target)
        Tick(2)
        Pump()
        ' The drag starts five pixels inside the first displayed row's cell, which is why the host
        ' form is large enough to show the grid.
        Dim cell As Rectangle = Uc.dgDokumente.GetCellDisplayRectangle(Uc.dgDokumente.Columns("colAZ").Index, 0, False)
        Dim from As Point = Uc.dgDokumente.PointToScreen(New Point(cell.X + 5, cell.Y + 5))
        Dim drop As Point = target.PointToScreen(New Point(50, 50))
        ' The script presses the button on the cell and moves 20 pixels to start the drag. It then
        ' moves to the panel and nudges five pixels so DragOver fires before the button is
        ' released, with pauses that give the message loop time between steps.
        Process.Start("xdotool", String.Format("mousemove {0} {1} sleep 0.3 mousedown 1 sleep 0.3 mousemove {2} {3} sleep 0.5 mousemove {4} {5} sleep 0.5 mousemove {6} {5} sleep 0.5 mouseup 1", from.X, from.Y, from.X + 20, from.Y + 20, drop.X, drop.Y, drop.X + 5))
        ' The loop pumps messages for up to ten seconds, because the drop arrives through the
        ' message loop while this test is waiting.
        Dim until As Date = Now.AddSeconds(10)
        While Not dropped AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Pump()
        Assert.IsTrue(dropped)
        ' The test expects both documents' files, each named after its label with its extension.
        CollectionAssert.AreEquivalent({"Wartungsvertrag.txt", "Prüfbericht.txt"}, dragged.Keys)
        Assert.AreEqual("Bericht", dragged("Prüfbericht.txt"))
        ' After the drop the temporary files handed to the drag must be gone.
        Assert.IsFalse(paths.Any(Function(f) File.Exists(f)))
    End Sub
End Class
