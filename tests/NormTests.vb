''' <summary>
''' Tests the norm master data window, which is reached through a button of the document control and
''' kept open after its modal call returns. The shared opener seeds rights and four norm rows,
''' starts the host and captures the window through a dialog script. The tests then drive the grid,
''' the filter combos, the buttons and the import window, and check the grid, the messages,
''' T_DOC_NORM and the norm folder.
''' </summary>
<TestFixture>
Public Class NormTests
    Inherits HostFixture

    ''' <summary>
    ''' Returns the norm window open and non-modal; the write flag sets only the norm module's write
    ''' right.
    ''' </summary>
    Private Function OpenNormen(Optional write As Boolean = True, Optional properties As String = "") As FNormen
        Rights("Dokumentenmanagement", True, True, 10)
        Rights("DokumentenmanagementNorm", True, write, 10)
        ' The rows are chosen so that the two "B 1300" code A rows differ in number and part only,
        ' one of them has an issue date, and "B 1300" has a second code, C.
        Sql("insert into T_DOC_NORM (norm, code, nr, teil, ausgabedatum) values ('B 1300', 'A', '10', '2', @p0), ('B 1300', 'A', '2', '10', null), ('A 2050', 'B', '1', '1', null), ('B 1300', 'C', '7', '1', null)", New Date(2019, 3, 1))
        Start(properties)
        Assert.IsTrue(Uc.cmdNormen.Visible)
        Dim normen As FNormen = Nothing
        ' The script keeps a reference and hides the window; the watcher then does not close it,
        ' and its modal call returns.
        OnDialog(Of FNormen)(Sub(f)
                                 normen = f
                                 f.Hide()
                             End Sub)
        Uc.cmdNormen.PerformClick()
        ' Shown again non-modally, the window can be driven after PerformClick has returned.
        normen.Show()
        Pump()
        Return normen
    End Function

    <Test>
    Public Sub ListIsSortedAndFilteredByTheCombos()
        Dim f As FNormen = OpenNormen()
        ' Expected order: norm first, then code, with the code A rows ordered number 2 before 10,
        ' so "A 2050" comes first and "B 1300" code C comes last.
        CollectionAssert.AreEqual({"A 2050|1|1", "B 1300|2|10", "B 1300|10|2", "B 1300|7|1"}, f.dgStammdaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colNorm").Value & "|" & r.Cells("colNr").Value & "|" & r.Cells("colTeil").Value))
        f.cbFilterOenorm.SelectedValue = "B 1300"
        ' Choosing a norm is expected to fill the code combo with that norm's codes only, after
        ' the "Bitte wählen" entry.
        CollectionAssert.AreEqual({"Bitte wählen", "A", "C"}, f.cbFilterCode.Items.Cast(Of DataRowView).Select(Function(r) r("distinctwert").ToString))
        f.cbFilterCode.SelectedValue = "A"
        ' Choosing a code is expected to narrow the number combo in the same way.
        CollectionAssert.AreEqual({"Bitte wählen", "10", "2"}, f.cbFilterNr.Items.Cast(Of DataRowView).Select(Function(r) r("distinctwert").ToString))
        f.cmdSearch.PerformClick()
        ' The search applies the selected norm and code, which only the two "B 1300" code A rows
        ' share.
        Assert.AreEqual("Anzahl: 2", f.lbAnzahl.Text)
        Assert.AreEqual(2, f.dgStammdaten.Rows.Count)
    End Sub

    <Test>
    Public Sub AddNeedsANameAndSelectsTheNewNorm()
        Dim f As FNormen = OpenNormen()
        f.cmdAdd.PerformClick()
        ' Adding with an empty name is expected to give this message and not to insert a row.
        Assert.AreEqual("Bitte füllen Sie die Textbox aus um eine Norm hinzuzufügen", Messages.Last)
        f.tbNorm.Text = "C 9999"
        f.cmdAdd.PerformClick()
        Assert.AreEqual("C 9999", f.dgStammdaten.SelectedRows(0).Cells("colNorm").Value)
        ' The creator id is the logged-in user 1; SQLite returns integers as Long.
        Assert.AreEqual(1L, Query("select cruid from T_DOC_NORM where norm = 'C 9999'").Rows(0)(0))
    End Sub

    <Test>
    Public Sub EditedCellsAreSaved()
        Dim f As FNormen = OpenNormen()
        ' a cell edited without leaving its row
        f.dgStammdaten.CurrentCell = f.dgStammdaten.Rows(0).Cells("colHaupttext")
        f.dgStammdaten.BeginEdit(True)
        f.dgStammdaten.EditingControl.Text = "Neu"
        ' Moving the current cell to another column of the same row commits the edit to the cell,
        ' which the save below must pick up.
        f.dgStammdaten.CurrentCell = f.dgStammdaten.Rows(0).Cells("colTextTeil")
        f.cmdSave.PerformClick()
        Assert.AreEqual("Neu", Query("select haupttext from T_DOC_NORM where norm = 'A 2050'").Rows(0)(0))
        Dim row As DataGridViewRow = f.dgStammdaten.Rows(0)
        row.Cells("colCode").Value = "Z"
        row.Cells("colAusgabedatum").Value = New Date(2021, 5, 4)
        ' Moving to another row ends the edit of row 0, after which the save button is expected to
        ' be enabled.
        f.dgStammdaten.CurrentCell = f.dgStammdaten.Rows(1).Cells("colCode")
        Assert.IsTrue(f.cmdSave.Enabled)
        f.cmdSave.PerformClick()
        Dim saved As DataRow = Query("select code, ausgabedatum, chuid from T_DOC_NORM where norm = 'A 2050'").Rows(0)
        ' Row 0 is "A 2050" by the sort order, so the changed code, the changed date and the
        ' changer id 1 are read from it.
        Assert.AreEqual(New Object() {"Z", New Date(2021, 5, 4), 1L}, saved.ItemArray)
        ' Only "A 2050" was edited, across both saves, so just one row may carry a changer id.
        Assert.AreEqual(1, Query("select * from T_DOC_NORM where chuid is not null").Rows.Count)
        Assert.AreEqual("Speichern erfolgreich", Messages.Last)
    End Sub

    <Test>
    Public Sub UploadOpenAndDeleteANormDocument()
        Dim root As String = Path.Combine(Folder, "normen")
        ' The property sets the norm folder that uploads are copied into.
        Dim f As FNormen = OpenNormen(properties:="RKVView.Dokumentenmanagement.PfadNormen=" & root)
        Dim source As String = Path.Combine(Folder, "a2050.pdf")
        File.WriteAllText(source, "Norm")
        ' Clicking the file selection column opens the document dialog, which this script fills
        ' with the source file.
        OnDialog(Of TORTERIO.BLL.DRARALIO.FDoc)(Sub(d) d.UploadFile(source))
        ClickNorm(f, "colPfadAuswahl", 0)
        Dim norm As DataRow = Query("select docid, datei from T_DOC_NORM where norm = 'A 2050'").Rows(0)
        Assert.AreEqual("a2050.pdf", norm("datei"))
        Assert.AreEqual("Norm", File.ReadAllText(Path.Combine(root, "a2050.pdf")))
        ' The grid is expected to show the file name right away, without reloading the window.
        Assert.AreEqual("a2050.pdf", f.dgStammdaten.Rows(0).Cells("colDatei").Value)
        ClickNorm(f, "colPfadAuswahl", 0)
        ' A second upload for the same norm is expected to be refused with a message.
        Assert.AreEqual("Es wurde bereits ein Dokument hinzugefügt", Messages.Last)
        Dim opened As String = Nothing
        TORTERIO.BLL.Documents.DocumentHelper.Opener = Sub(file) opened = file
        ClickNorm(f, "colDatei", 0)
        Assert.AreEqual(Path.Combine(root, "a2050.pdf"), opened)
        ' Deleting removes the norm row, the linked ixDoc row and the file in the norm folder,
        ' leaving three of the four seeded rows.
        ClickNorm(f, "colDelete", 0)
        Assert.AreEqual(0, Query("select * from T_DOC_NORM where norm = 'A 2050'").Rows.Count)
        Assert.AreEqual(0, Query("select * from ixDoc where id = @p0", norm("docid")).Rows.Count)
        Assert.IsFalse(File.Exists(Path.Combine(root, "a2050.pdf")))
        Assert.AreEqual(3, f.dgStammdaten.Rows.Count)
    End Sub

    <Test>
    Public Sub WithoutWriteRightTheGridIsReadOnly()
        Dim f As FNormen = OpenNormen(write:=False)
        Assert.IsTrue(f.dgStammdaten.ReadOnly)
        Assert.IsFalse(f.dgStammdaten.Columns("colDelete").Visible OrElse f.dgStammdaten.Columns("colPfadAuswahl").Visible OrElse f.cmdAdd.Enabled)
    End Sub

    <Test>
    Public Sub ImportLinksFilesToTheNormOfTheSameName()
        Dim root As String = Path.Combine(Folder, "normen")
        Dim f As FNormen = OpenNormen(properties:="RKVView.Dokumentenmanagement.PfadNormen=" & root)
        ' The test expects this import menu item to be disabled.
        Assert.IsFalse(f.cmnuImportNormenPVA.Enabled)
        Sql("update T_DOC_NORM set datei = 'b1300.pdf' where code = 'C'")
        Dim source As String = Directory.CreateDirectory(Path.Combine(Folder, "import")).FullName
        File.WriteAllText(Path.Combine(source, "b1300.pdf"), "B")
        File.WriteAllText(Path.Combine(source, "fehlt.pdf"), "F")
        ' The import window is built straight on the test database and shown without any dialog
        ' script.
        Dim import As New FImportNormen(Db)
        import.Show()
        ' The folder dialog opened by the folder button gets the import folder.
        OnDialog(Of Form)(Sub(d) ChooseFolder(d, source))
        import.cmdOrdnerAuswahl.PerformClick()
        Assert.AreEqual(2, import.dgDokumente.Rows.Count)
        import.cmdSave.PerformClick()
        Dim docID As Object = Query("select docid from T_DOC_NORM where code = 'C'").Rows(0)(0)
        ' The linked document's reference id is expected to be "Norm-" followed by the norm's
        ' autoid.
        Assert.AreEqual("Norm-" & Query("select autoid from T_DOC_NORM where code = 'C'").Rows(0)(0), Query("select rkv_id from T_DOC_EXT where docid = @p0", docID).Rows(0)(0))
        ' Files without a norm of the same name are reported with their path in the norm folder,
        ' each followed by a comma.
        Assert.AreEqual("nicht vorhandene: " & Path.Combine(root, "fehlt.pdf") & ",", Messages.Last)
    End Sub

    Private Sub ClickNorm(f As FNormen, column As String, row As Integer)
        ' OnCellContentClick is protected, so reflection raises CellContentClick for the given
        ' column and row index as a click on the cell content would.
        f.dgStammdaten.GetType.GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.dgStammdaten, {New DataGridViewCellEventArgs(f.dgStammdaten.Columns(column).Index, row)})
    End Sub
End Class
