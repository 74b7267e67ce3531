''' <summary>
''' Checks what the document overview shows after start and how its trees, combos, filters, layout
''' buttons and session values change the grid. The shared seed has two properties, an object of the
''' first, three categories and one document in each of two categories. Each test adds its own rows
''' before calling Start, because the plug-in reads the data on start. Results are read through the
''' grid's bound fields, the tree nodes, the messages and the database.
''' </summary>
<TestFixture>
Public Class OverviewTests
    Inherits HostFixture

    ''' <summary>
    ''' Start is left to each test so that it can change rights or add rows first.
    ''' </summary>
    Private Sub TwoDocuments()
        Rights("Dokumentenmanagement", True, True, 10)
        Category(10, "Verträge", "Wartung")
        Category(20, "Pläne", "Grundriss")
        ' Category 30 gets no document, so the category tree can be checked for categories without
        ' documents.
        Category(30, "Leer", "Nichts")
        ' The columns hold id, name, type, short code and address; the short codes "HG" and "LN"
        ' are what the person rows further down point to.
        Sql("insert into T_LIEGENSCHAFT values ('100001', 'Hauptgebäude', 'Büro', 'HG', 'Ring 1'), ('100002', 'Lager Nord', 'Lager', 'LN', 'Weg 2')")
        Sql("insert into T_OBJEKT values ('100001', '001', 'Trakt A')")
        ' Document 1 hangs on the object key "100001-001", document 2 on the property alone.
        Document(1, 10, "100001-001", "Wartungsvertrag")
        Document(2, 20, "100002", "Grundriss Halle")
    End Sub

    <Test>
    Public Sub OpenListsDocumentsAndCategories()
        TwoDocuments()
        Start()
        CollectionAssert.AreEquivalent({"Wartungsvertrag", "Grundriss Halle"}, GridRows(Uc.dgDokumente, "bezeichnung"))
        CollectionAssert.AreEquivalent({"Verträge", "Pläne"}, GridRows(Uc.dgDokumente, "category"))
        ' Only the two categories with documents are expected under the root; "Leer" is not.
        CollectionAssert.AreEquivalent({"Pläne", "Verträge"}, Uc.trv1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        CollectionAssert.IsEmpty(Messages)
    End Sub

    <Test>
    Public Sub HidDocumentsGetPropertyObjectAndNameLevels()
        TwoDocuments()
        ' The right is limited to hierarchy id "A1", so only documents below that id are expected
        ' to be visible.
        Sql("update T_HOST_RECHTE set hid = 'A1'")
        ' Each entry maps a hierarchy id to a property or object key, which gives the hierarchy
        ' document its property and object columns.
        Sql("insert into PIDX values ('A1', '100001', 10), ('A1B2', '100001-001', 10), ('Z9', '100002', 10)")
        ' The full name holds the levels separated by "{$}", which the grid is expected to split
        ' into levels and join with " - ".
        Sql("insert into PIDX_FULLNAMES values ('A1B2C3', 'Anlage{$}Lift{$}Motor')")
        Document(3, 10, "A1B2C3", "Motorhandbuch", hid:="A1B2C3")
        ' "Z9X" lies outside "A1", so document 4 must not appear.
        Document(4, 10, "Z9X", "Fremde Anlage", hid:="Z9X")
        Start()
        Dim row As DataRowView = Uc.dgDokumente.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)).Single(Function(r) r("docid").ToString = "3")
        Assert.AreEqual("Anlage - Lift - Motor", row("hidfullname"))
        ' The fourth level does not exist; ToString turns a possible DBNull into "" for the
        ' comparison.
        Assert.AreEqual({"Anlage", "Lift", "Motor", ""}, {row("hidname0"), row("hidname1"), row("hidname2"), row("hidname3").ToString})
        Assert.AreEqual({"Hauptgebäude", "Büro", "Trakt A"}, {row("wirtschaftskoerper"), row("objekttyp"), row("objektbez")})
        ' Document 4 is expected to be missing even though its category is readable.
        CollectionAssert.DoesNotContain(GridRows(Uc.dgDokumente, "docid"), "4")
    End Sub

    <Test>
    Public Sub ExpiredDocumentsOnlyWhenAsked()
        TwoDocuments()
        ' A past end date makes document 2 inactive.
        Sql("update T_DOC_EXT set laufzeitbis = @p0 where docid = 2", New Date(2020, 1, 1))
        Start()
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
        Assert.AreEqual("Anzahl: 1", Uc.lbAnzahl.Text)
        ' Inactive documents are expected only after the box is ticked and the data reloaded.
        Uc.chkShowAuchInaktive.Checked = True
        Uc.cmdReload.PerformClick()
        CollectionAssert.AreEquivalent({"1", "2"}, GridRows(Uc.dgDokumente, "docid"))
        Assert.AreEqual("Anzahl: 2", Uc.lbAnzahl.Text)
    End Sub

    <Test>
    Public Sub AboveGroupLevel100OnlyReadablePropertiesStay()
        TwoDocuments()
        ' Above group level 100 the per-property rows decide, so the general right is raised
        ' first.
        Sql("update T_HOST_RECHTE set grouplevel = 200")
        ' Property 100001 is readable, 100002 is not, and 100003 gets no row at all.
        Rights("Dokumentenmanagement", True, False, 200, liegid:="100001")
        Rights("Dokumentenmanagement", False, False, 200, liegid:="100002")
        Sql("insert into T_LIEGENSCHAFT values ('100003', 'Werkstatt', 'Büro', 'WS', 'Gasse 3')")
        Start()
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
        ' Below the type nodes only the readable property is expected, labelled as name and
        ' address.
        CollectionAssert.AreEqual({"Hauptgebäude - Ring 1"}, Uc.trvLieg.Nodes(0).Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Select(Function(n) n.Text))
    End Sub

    <Test>
    Public Sub PersonnelDocumentsNeedReadRightInTheirProperty()
        TwoDocuments()
        ' Personnel documents belong to another module and need its rights.
        Category(40, "Personal", "Akt", "Personaldatenverwaltung")
        Rights("Personaldatenverwaltung", True, False, 10)
        Rights("Personaldatenverwaltung", True, False, 10, liegid:="100001")
        ' Person P1 points to short code "HG" of property 100001, P2 to "LN" of property 100002.
        Sql("insert into t_fms_person values ('P1', '1', 'Berta', 'HG'), ('P2', '1', 'Carl', 'LN')")
        Document(5, 40, "P1", "Akt Berta")
        Document(6, 40, "P2", "Akt Carl")
        Start()
        CollectionAssert.Contains(GridRows(Uc.dgDokumente, "docid"), "5")
        ' The read right on property 100001 alone shows Berta's file but not Carl's.
        CollectionAssert.DoesNotContain(GridRows(Uc.dgDokumente, "docid"), "6")
    End Sub

    <Test>
    Public Sub TreeNodesFilterTheGrid()
        TwoDocuments()
        Start()
        ' Selecting a category node is expected to limit the grid to that category's documents.
        Dim vertraege As TreeNode = Uc.trv1.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Verträge")
        Uc.trv1.SelectedNode = vertraege
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
        Assert.AreEqual("Anzahl: 1", Uc.lbAnzahl.Text)
        ' The word node below it keeps the same filter, since document 1's category is tied to
        ' "Wartung".
        Uc.trv1.SelectedNode = vertraege.Nodes(0)
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
        ' The root node removes the category filter again.
        Uc.trv1.SelectedNode = Uc.trv1.Nodes(0)
        Assert.AreEqual(2, Uc.dgDokumente.Rows.Count)

        Uc.TabControl1.SelectedTab = Uc.tabLieg
        Dim buero As TreeNode = Uc.trvLieg.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Büro")
        Uc.trvLieg.SelectedNode = buero
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
        ' The first child of the type node is the property, and its first child the object "001".
        Dim objekt As TreeNode = buero.Nodes(0).Nodes(0)
        ' Expanding the object is expected to load its category and word nodes, which the pump
        ' gives time to appear.
        objekt.Expand()
        Pump()
        Assert.AreEqual("Verträge", objekt.Nodes(0).Text)
        Assert.AreEqual("Wartung", objekt.Nodes(0).Nodes(0).Text)
        Uc.trvLieg.SelectedNode = objekt.Nodes(0).Nodes(0)
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
        Uc.TabControl1.SelectedTab = Uc.tabKat
        ' Switching back to the category tab must leave no manual filter from the property tree
        ' behind.
        Assert.AreEqual("", Uc.tbFilter.ManualFilter)
        CollectionAssert.IsEmpty(Messages)
    End Sub

    <Test>
    Public Sub KeywordComboMatchesWholeEntries()
        TwoDocuments()
        Sql("insert into T_DOC_SCHLAGWORT (schlagwort, unterscheidung) values ('Lift', 'Schlagwort'), ('Vertrag', 'Schlagwort2')")
        ' Document 2's keyword "Liftanlage" contains "Lift", so the combo can show whether only
        ' whole entries match.
        Sql("update T_DOC_EXT set schlagwoerter = 'Lift;', schlagwoerter2 = 'Vertrag;' where docid = 1")
        Sql("update T_DOC_EXT set schlagwoerter = 'Liftanlage;' where docid = 2")
        Start()
        Assert.AreEqual("Bitte wählen", Uc.cmbSchlagwort.Text)
        ' Index 1 is the first keyword after "Bitte wählen", here "Lift", which must match
        ' document 1 only.
        Uc.cmbSchlagwort.SelectedIndex = 1
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
        Uc.cmbSchlagwort.SelectedIndex = 0
        ' The keyword combo is reset first, so only the type filter "Vertrag" applies.
        Uc.cmbDokumentenArt.SelectedIndex = 1
        CollectionAssert.AreEqual({"1"}, GridRows(Uc.dgDokumente, "docid"))
    End Sub

    <Test>
    Public Sub TextAndDateFilters()
        TwoDocuments()
        Document(3, 10, "100001", "Nachtrag")
        ' Begin dates are stored as day.month.year text.
        Sql("update T_DOC_EXT set datum_beginn = '20.02.2026' where docid = 1")
        Sql("update T_DOC_EXT set datum_beginn = '01.06.2026' where docid = 2")
        Sql("update T_DOC_EXT set datum_beginn = '10.03.2026' where docid = 3")
        Start()
        Uc.tbFilter.SetFiltertext = "Grundriss"
        CollectionAssert.AreEqual({"2"}, GridRows(Uc.dgDokumente, "docid"))
        Uc.tbFilter.SetFiltertext = ""
        ' Both date pickers must lie fully inside the panel's client area, so the user can reach
        ' them.
        Assert.IsTrue({Uc.dtpVon, Uc.dtpBis}.All(Function(d) Uc.FlowLayoutPanel2.ClientRectangle.Contains(d.Bounds)), "Datumsauswahl sichtbar")
        Uc.dtpVon.Value = New Date(2026, 1, 1)
        Uc.dtpBis.Value = New Date(2026, 3, 31)
        ' The chosen range includes the begin dates of documents 1 and 3 but not the later one of
        ' document 2.
        Uc.fDate.PerformClick()
        CollectionAssert.AreEqual({"1", "3"}, GridRows(Uc.dgDokumente, "docid"))
        ' A second click is expected to switch the date filter off, so all three documents show
        ' again.
        Uc.fDate.PerformClick()
        Assert.AreEqual(3, Uc.dgDokumente.Rows.Count)
    End Sub

    <Test>
    Public Sub LayoutIsSavedAppliedAndReset()
        TwoDocuments()
        Start()
        ' A changed width and a moved column give the saved layout something to differ from the
        ' default.
        Uc.dgDokumente.Columns("colAZ").Width = 222
        Uc.dgDokumente.Columns("colDocName").DisplayIndex = 2
        Dim order As List(Of String) = ColumnOrder()
        Plugin.btnDocSaveAnsicht.PerformClick()
        Assert.AreEqual("Speichern der Ansichtseinstellungen erfolgreich", Messages.Last)
        ' Closing everything and starting again shows that the layout is read back from the
        ' database, not kept in memory.
        CloseForms()
        Start()
        Assert.AreEqual(222, Uc.dgDokumente.Columns("colAZ").Width)
        CollectionAssert.AreEqual(order, ColumnOrder())
        Plugin.btnDocAnsichtZurücksetzen.PerformClick()
        ' Reset is expected to delete the stored layout and bring the column back to its default
        ' width of 100.
        Assert.AreEqual(0, Query("select * from T_HOST_LISTENANSICHT").Rows.Count)
        Assert.AreEqual(100, Uc.dgDokumente.Columns("colAZ").Width)
    End Sub

    Private Function ColumnOrder() As List(Of String)
        ' Columns are listed by display position, so this order reflects the moved column.
        Return Uc.dgDokumente.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name).ToList
    End Function

    <Test>
    Public Sub SessionValueOpensTheDocumentOrSaysNotFound()
        TwoDocuments()
        Start()
        Dim key As String = Nothing
        OnDialog(Of TORTERIO.BLL.DRARALIO.FDoc)(Sub(f) key = f.Text)
        ' The plug-in listens to this session value and is expected to open the edit dialog for
        ' document 2, titled with its reference id.
        SessionService.SetValue("Doc_SetDocEdit", 2)
        Assert.AreEqual("Dokumente 100002", key)
        ' An id without a document is expected to give a message instead of a dialog.
        SessionService.SetValue("Doc_SetDocEdit", 99)
        StringAssert.Contains("konnte nicht gefunden werden", Messages.Last)
    End Sub

    <Test>
    Public Sub HelpButtonShowsTheHelpTopic()
        ' No data is seeded; the help button needs only the started plug-in.
        Start()
        Plugin.panTop.Controls.OfType(Of TORTERIO.PlugInLib.ucHeader).Single.cmdHelp.PerformClick()
        StringAssert.Contains("Dokumentenmanagement.htm", OpenForm(Of Form)().Controls("lbTopic").Text)
    End Sub
End Class
