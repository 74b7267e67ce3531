''' <summary>
''' Tests the document plug-in's administration features against a database seeded in each test:
''' menu entries that depend on the write right and group level, editing both keyword lists, taking
''' over keywords that documents use, the categories window, moving ticked documents to another
''' category, and forms built directly on the database. Each test seeds rows before Start shows the
''' plug-in. Each OnDialog handler is registered before the click that opens its window, and then
''' drives that window.
''' </summary>
<TestFixture>
Public Class AdminTests
    Inherits HostFixture

    ''' <summary>
    ''' Category 30 is the only one given another module. Document 2 sits in category 150, which the
    ''' move test expects to stay where it is.
    ''' </summary>
    Private Sub Documents(Optional properties As String = "")
        Rights("Dokumentenmanagement", True, True, 10)
        Category(10, "Verträge", "Wartung")
        Category(20, "Pläne", "Grundriss")
        Category(30, "Fremd", "Andere", "Personaldatenverwaltung")
        Category(150, "Normen", "Norm")
        Document(1, 10, "100001", "Wartungsvertrag")
        Document(2, 150, "Norm-1", "ÖNORM B 1300")
        Start(properties)
    End Sub

    <Test>
    Public Sub MenuNeedsWriteRightAndGroupLevelUpTo100()
        Documents()
        ' With group level 10 and the write right, these entries are enabled. The category move
        ' entry stays unavailable because no properties are passed; the move test sets
        ' RKVView.Documents.UseDatabase=true to make it available.
        Assert.IsTrue(Uc.cmnSchlagwoerter.Enabled AndAlso Uc.cmnuSelDokIntoDB.Enabled AndAlso Uc.cmdVerwaltung.Enabled)
        Assert.IsFalse(Uc.cmnZuweisungKat.Available)
        CloseForms()
        ' Closing and starting again makes the plug-in read the changed rights row. Group level
        ' 200 turns off the keyword and import entries even with the write right.
        Sql("update T_HOST_RECHTE set grouplevel = 200, allowwrite = 1")
        Start()
        Assert.IsFalse(Uc.cmnSchlagwoerter.Enabled OrElse Uc.cmnuSelDokIntoDB.Enabled)
        CloseForms()
        ' Level 10 without the write right disables the management button and hides the edit
        ' column.
        Sql("update T_HOST_RECHTE set grouplevel = 10, allowwrite = 0")
        Start()
        Assert.IsFalse(Uc.cmdVerwaltung.Enabled OrElse Uc.dgDokumente.Columns("colEdit").Visible)
    End Sub

    <Test>
    Public Sub KeywordDefinitionsAreEditedAndTheCombosReload()
        Sql("insert into T_DOC_SCHLAGWORT (schlagwort, unterscheidung, systemschlagwort) values ('System', 'Schlagwort', 1), ('Alt', 'Schlagwort', 0), ('Typ', 'Schlagwort2', 0)")
        Documents()
        Dim listed As List(Of String) = Nothing
        OnDialog(Of FEintragAdd)(
            Sub(f)
                ' The text box and the buttons must lie fully inside their parent's client area,
                ' so none is cut off.
                Assert.IsTrue({f.tbEintrag, f.cmdAdd, f.cmdDelete, f.cmdOK}.All(Function(c) c.Parent.ClientRectangle.Contains(c.Bounds)), "Knöpfe sichtbar")
                listed = GridRows(f.dgEintraege, "schlagwort")
                f.tbEintrag.Text = "Brandschutz"
                f.cmdAdd.PerformClick()
                f.dgEintraege.CurrentCell = f.dgEintraege.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, DataRowView)("schlagwort").ToString = "Alt").Cells(0)
                f.cmdDelete.PerformClick()
                f.cmdOK.PerformClick()
            End Sub)
        Uc.cmnSchlagwoerter.PerformClick()
        ' "System" is a system keyword and is not offered for editing, so only "Alt" is listed.
        CollectionAssert.AreEqual({"Alt"}, listed)
        ' After OK the combo reloads: the placeholder comes first, "Alt" is deleted, "Brandschutz"
        ' is added and "System" is kept.
        CollectionAssert.AreEqual({"Bitte wählen", "Brandschutz", "System"}, Uc.cmbSchlagwort.Items.Cast(Of DataRowView).Select(Function(r) r("schlagwort").ToString))
        OnDialog(Of FEintragAdd)(
            Sub(f)
                f.tbEintrag.Text = "Protokoll"
                f.cmdAdd.PerformClick()
                f.cmdOK.PerformClick()
            End Sub)
        Uc.cmnSchlagwort2Edit.PerformClick()
        CollectionAssert.AreEqual({"Bitte wählen", "Protokoll", "Typ"}, Uc.cmbDokumentenArt.Items.Cast(Of DataRowView).Select(Function(r) r("schlagwort").ToString))
        ' The second list's dialog stores new entries under "Schlagwort2".
        Assert.AreEqual("Schlagwort2", Query("select unterscheidung from T_DOC_SCHLAGWORT where schlagwort = 'Protokoll'").Rows(0)(0))
    End Sub

    <Test>
    Public Sub UsedKeywordsAreTakenOverOnce()
        Sql("insert into T_DOC_SCHLAGWORT (schlagwort, unterscheidung) values ('Lift', 'Schlagwort')")
        Documents()
        Sql("update T_DOC_EXT set schlagwoerter = 'Lift;Dach;' where docid = 1")
        Sql("update T_DOC_EXT set schlagwoerter = 'Dach;Keller;' where docid = 2")
        Uc.cmnUebernahme.PerformClick()
        ' "Lift" already exists and "Dach" is used by both documents, yet each keyword appears
        ' once. The trailing semicolons add no empty entry, since exactly three rows remain.
        CollectionAssert.AreEquivalent({"Lift", "Dach", "Keller"}, Query("select schlagwort from T_DOC_SCHLAGWORT where unterscheidung = 'Schlagwort'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.AreEqual("Abgleich erfolgreich", Messages.Last)
    End Sub

    <Test>
    Public Sub CategoriesWindowListsTheCategories()
        Documents()
        Dim listed As List(Of String) = Nothing
        OnDialog(Of FObjektsortierung)(Sub(f) listed = GridRows(f.dgKategorien, "category"))
        Uc.cmnuDokKat.PerformClick()
        CollectionAssert.AreEquivalent({"Verträge", "Pläne", "Fremd", "Normen"}, listed)
    End Sub

    <Test>
    Public Sub TickedDocumentsBelow100MoveToAnotherCategory()
        Documents("RKVView.Documents.UseDatabase=true")
        Assert.IsTrue(Uc.cmnZuweisungKat.Available)
        Uc.cmnZuweisungKat.PerformClick()
        ' Clicking before any document is ticked only reports that none was selected.
        Assert.AreEqual("Es wurden keine Dokumente selektiert", Messages.Last)
        Uc.cmnuAlle.PerformClick()
        Dim offered As List(Of String) = Nothing
        OnDialog(Of FZuweisungKat)(
            Sub(f)
                offered = f.cbKategorie.Items.Cast(Of DataRowView).Select(Function(r) r("category").ToString).ToList
                ' The database returns integers as Long, as the Query assertions show, so the
                ' value is set as 20L.
                f.cbKategorie.SelectedValue = 20L
                f.cmdSave.PerformClick()
            End Sub)
        Uc.cmnZuweisungKat.PerformClick()
        StringAssert.StartsWith("Zuweisungen durchgeführt", Messages.Last)
        ' Document 2 in category 150 cannot be moved, which is reported two messages before the
        ' success message.
        StringAssert.StartsWith("Es können nicht alle Dokumente geändert werden", Messages(Messages.Count - 3))
        ' "Fremd" belongs to another module and "Normen" is category 150, so neither is offered.
        CollectionAssert.AreEquivalent({"Pläne", "Verträge"}, offered)
        Assert.AreEqual({20L, 1L}, Query("select categoryid, wid from T_DOC_EXT where docid = 1").Rows(0).ItemArray)
        Assert.AreEqual(150L, Query("select categoryid from T_DOC_EXT where docid = 2").Rows(0)(0))
    End Sub

    <Test>
    Public Sub HiddenFormsStillOpen()
        Documents()
        Sql("insert into T_DOC_CAT values (15, 'Wartungsverträge', 'WV', 'Dokumentenmanagement')")
        Document(3, 15, "100001", "Alter Wartungsvertrag")
        Sql("update T_DOC_EXT set wid = 13 where docid = 3")
        Dim katEdit As New FKatEdit(Db)
        katEdit.Show()
        ' The four seeded categories plus category 15 give five rows.
        Assert.AreEqual(5, katEdit.dgStammdaten.Rows.Count)
        Dim auswahl As New FVerwDokAuswahl(Db)
        auswahl.Show()
        ' Only document 3, whose wid was set to 13, is listed.
        CollectionAssert.AreEqual({"3"}, GridRows(auswahl.dgDokumente, "docid"))
        ' a failed move keeps the record; once the target folder exists, the document moves
        Category(1350, "Prozesse", "Dokument")
        Sql("insert into T_DOC_WORDTOCAT values (1350, 10, 'Prozess')")
        Sql("update ixDoc set path = @p0 where id = 3", Folder & "\docs")
        auswahl.dgDokumente.Rows(0).Cells("colCHK").Value = True
        auswahl.cmdZuweisen.PerformClick()
        ' The target folder PROZESSE is missing, so the move fails and the category stays 15.
        StringAssert.StartsWith("Fehler", Messages.Last)
        Assert.AreEqual(15L, Query("select categoryid from T_DOC_EXT where docid = 3").Rows(0)(0))
        Directory.CreateDirectory(Path.Combine(Folder, "PROZESSE"))
        auswahl.cmdZuweisen.PerformClick()
        Assert.AreEqual("Import erfolgreich", Messages.Last)
        Assert.IsTrue(IO.File.Exists(Path.Combine(Folder, "PROZESSE", "doc3.txt")))
        Dim file As String = Path.Combine(Folder, "neu.pdf")
        IO.File.WriteAllText(file, "pdf")
        Dim add As New FDocAdd(Db, TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.CurrentUser, "1755", "10", "1")
        add.AddFile(file)
        ' The bezeichnung is the file name without its extension; category, wid and key come from
        ' the constructor's arguments.
        Assert.AreEqual({1755L, 10L, "1"}, Query("select categoryid, wid, rkv_id from T_DOC_EXT where bezeichnung = 'neu'").Rows(0).ItemArray)
    End Sub
End Class
