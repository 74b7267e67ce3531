''' <summary>
''' Exercises process-document assignment, photo metadata reading, photo import and the
''' rights-filtered data calls, each test seeding rows through Documents and further helpers before
''' calling Start. Photo adds an image document and then overwrites its file with a real 3×2 PNG, so
''' image sizes are known in advance. Each test checks both what the control shows (grids, messages)
''' and the stored rows queried directly, so a UI result and its database effect are verified
''' together.
''' </summary>
<TestFixture>
Public Class ProcessTests
    Inherits HostFixture

    ''' <summary>
    ''' Documents 1 and 2 share category 10 and key 100001; every test here builds on these two and
    ''' expects them in its results.
    ''' </summary>
    Private Sub Documents()
        Rights("Dokumentenmanagement", True, True, 10)
        Category(10, "Verträge", "Wartung")
        Document(1, 10, "100001", "Wartungsvertrag")
        Document(2, 10, "100001", "Prüfbericht")
    End Sub

    <Test>
    Public Sub CallerAssignsAndRemovesProcessDocuments()
        Documents()
        Start()
        ' The control is built directly and hosted in a sized form, then shown and pumped before
        ' any grid is read, since the assertions depend on the bound rows and the column display
        ' order.
        Dim docs As New ucDocControl(Db, TORTERIO.PlugInLib.PlugInManager.Instance, EnumModulDocUebersicht.Prozessdokumente)
        docs.ZusaetzlicheIDs = "1350-7"
        docs.ZugewieseneAutoID = 42
        Dim f As New Form With {.Size = New Size(1200, 700)}
        docs.Dock = DockStyle.Fill
        f.Controls.Add(docs)
        f.Show()
        Pump()
        ' Order is checked by DisplayIndex rather than collection position, because only
        ' DisplayIndex reflects the on-screen order.
        Assert.AreEqual("colZuweisung", docs.dgDokumente.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex).First.Name)
        For Each docid As String In {"2", "1"}
            ' Rows are located by their bound docid rather than by index, since grid row order is
            ' not tied to the id.
            Dim row As Integer = docs.dgDokumente.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, DataRowView)("docid").ToString = docid).Index
            docs.dgDokumenteClickCell(docs.dgDokumente, New DataGridViewCellEventArgs(docs.dgDokumente.Columns("colZuweisung").Index, row))
            Assert.AreEqual("Dokument erfolgreich zugewiesen", Messages.Last)
        Next
        CollectionAssert.AreEqual({"Prüfbericht", "Wartungsvertrag"}, GridRows(docs.dgZugewiesene, "bezeichnung"))
        Assert.AreEqual("Zugewiesene Dokumente (Karteireiter Dokumente)", docs.lbTextZugew.Text)
        ' OnCellContentClick is protected, so it is invoked by reflection to raise the content
        ' click on row 0's delete cell; row 0 is Prüfbericht, so removal should leave only
        ' Wartungsvertrag.
        docs.dgZugewiesene.GetType.GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(docs.dgZugewiesene, {New DataGridViewCellEventArgs(docs.dgZugewiesene.Columns("colDelete").Index, 0)})
        ' The removal still goes ahead after this confirmation, as the next two assertions show.
        Assert.AreEqual("Wollen Sie die Zuweisung wirklich entfernen?", Messages.Last)
        CollectionAssert.AreEqual({"Wartungsvertrag"}, GridRows(docs.dgZugewiesene, "bezeichnung"))
        ' Only docid 1 (read back as a Long) remains in the assignment table, proving the stored
        ' assignment was deleted, not just the grid row.
        CollectionAssert.AreEqual({1L}, Query("select docid from T_HOST_DOKZUWEISUNG").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
    End Sub

    Private Function Photo(id As Integer) As String
        ' The file path comes back with no content and is then filled with a 3×2 bitmap, the width
        ' and height the metadata test expects.
        Dim file As String = Document(id, 10, "100001", "Foto " & id, ext:="png", content:=Nothing)
        Using bmp As New Bitmap(3, 2)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    <Test>
    Public Sub PhotoMetadataIsReadAgainAndFailuresCounted()
        Documents()
        Photo(3)
        ' A jpg whose content is plain text cannot be read as an image, producing the single
        ' failure counted in the message.
        Document(4, 10, "100001", "Kaputt", ext:="jpg", content:="kein Bild")
        Start()
        Uc.BildmetadatenNeuEinlesenToolStripMenuItem.PerformClick()
        Assert.AreEqual("Bei 1 Bildern ist ein Fehler beim Auslesen der Daten aufgetreten.", Messages.Last)
        ' Row 0 must be docid 3 with width 3 and height 2, matching the bitmap written by Photo.
        Assert.AreEqual(New Object() {3L, 3L, 2L}, Query("select docid, breite, hoehe from T_HOST_BILDMETADATEN").Rows(0).ItemArray)
    End Sub

    <Test>
    Public Sub PhotosAreImportedIntoTheDatabase()
        Documents()
        Dim file As String = Photo(3)
        Start()
        Uc.FotosInDbSchreibenToolStripMenuItem.PerformClick()
        CollectionAssert.AreEqual(IO.File.ReadAllBytes(file), Query("select content from T_DOC_BIN where docid = 3").Rows(0)(0))
        ' Exactly one row means only the photo was written, not documents 1 and 2.
        Assert.AreEqual(1, Query("select * from T_DOC_BIN").Rows.Count)
    End Sub

    <Test>
    Public Sub PublicCallsKeepWhatTheUserMaySee()
        Documents()
        Category(40, "Personal", "Akt", "Personaldatenverwaltung")
        ' Rights now carry hid A1; with these rows, document 3 (hid A1B2) is expected in the
        ' result and document 5 (hid Z9X) is not.
        Sql("update T_HOST_RECHTE set hid = 'A1'")
        Sql("insert into PIDX values ('A1', '100001', 10), ('Z9', '100002', 10)")
        Sql("insert into T_LIEGENSCHAFT values ('100001', 'Hauptgebäude', 'Büro', 'HG', 'Ring 1')")
        Document(3, 10, "A1B2", "Motorhandbuch", hid:="A1B2")
        Document(5, 10, "Z9X", "Fremde Anlage", hid:="Z9X")
        Start()
        ' The module list is passed as an SQL string literal, quotes included.
        Dim dt As DataTable = DBlayer.GetAlleDokumenteLiegenschaft(Db, "'Dokumentenmanagement'")
        CollectionAssert.AreEquivalent({"1", "2", "3"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("docid").ToString))
        ' Document 3's key 100001 matches the T_LIEGENSCHAFT row inserted above, supplying
        ' Hauptgebäude.
        Assert.AreEqual("Hauptgebäude", dt.Select("docid = 3")(0)("wirtschaftskoerper"))
        ' Category 40 needs a module the user was given no rights for, so only
        ' Dokumentenmanagement is returned.
        CollectionAssert.AreEqual({"Dokumentenmanagement"}, DBlayer.GetModulRechteUser(Db).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub
End Class
