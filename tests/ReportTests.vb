''' <summary>
''' Drives report menu entries and checks the report windows they open: the standard report over
''' ticked documents, the uploads-by-person report chosen through a selection dialog, and the
''' uploads-in-a-period report. Documents seeds documents 4 and 7 and already calls Start, so tests
''' that need extra rows insert them afterwards with Sql. Dialog answers are registered with
''' OnDialog before the menu click that opens the dialog, and report windows are then picked from
''' the open forms.
''' </summary>
<TestFixture>
Public Class ReportTests
    Inherits HostFixture

    Private Sub Documents()
        Rights("Dokumentenmanagement", True, True, 10)
        Category(10, "Verträge", "Wartung")
        Document(4, 10, "100001", "Wartungsvertrag")
        Document(7, 10, "100001", "Prüfbericht")
        Start()
    End Sub

    <Test>
    Public Sub StandardReportOfTickedDocumentsAndItsWindows()
        Documents()
        ' Nothing is ticked yet, so this click only yields the selection prompt; the later count
        ' of 2 shows it opened no window.
        Uc.cmnuStandardReports.PerformClick()
        StringAssert.StartsWith("Bitte wählen Sie zuerst ein/mehrere Dokument(e) aus", Messages.Last)
        ' After ticking all documents, each of the next two clicks opens its own report window.
        Uc.cmnuAlle.PerformClick()
        Uc.cmnuStandardReports.PerformClick()
        Uc.cmnuStandardReports.PerformClick()
        Dim windows As List(Of TORTERIO.BLL.DRARALIO.FReports) = Application.OpenForms.OfType(Of TORTERIO.BLL.DRARALIO.FReports).ToList
        Assert.AreEqual(2, windows.Count)
        ' The ids arrive as one comma-separated value, compared without regard to order.
        CollectionAssert.AreEquivalent({"4", "7"}, windows(0).SQLParameters("@docids").ToString.Split(","c))
        Assert.AreEqual(TORTERIO.BLL.DRARALIO.FReports.FilterScope.Document, windows(0).Filter)
        windows(0).cmdArrange.PerformClick()
        ' Integer division: a 1921-pixel working area gives half = 960, so the single-window check
        ' below expects 1920, not 1921.
        Dim half As Integer = Screen.FromHandle(windows(0).Handle).WorkingArea.Width \ 2
        CollectionAssert.AreEquivalent({half, half}, windows.Select(Function(w) w.Width))
        windows(1).Close()
        windows(0).cmdArrange.PerformClick()
        Assert.AreEqual(half * 2, windows(0).Width)
    End Sub

    <Test>
    Public Sub UploadsOfAPerson()
        Documents()
        Sql("insert into ixuser (id, name, pnr, [user]) values (2, 'Bert Zweiter', '815', 'bert')")
        ' The first answer closes the selection without choosing anyone, which must produce the
        ' no-person message.
        OnDialog(Of FAuswahl)(Sub(f) f.Close())
        Uc.cmnReportPersDoku.PerformClick()
        Assert.AreEqual("Keine Person ausgewählt", Messages.Last)
        OnDialog(Of FAuswahl)(
            Sub(f)
                ' Selecting the row for bert, inserted above with id 2, is what makes the report
                ' receive @id "2".
                f.dgAuswahl.CurrentCell = f.dgAuswahl.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("colUser").Value.ToString = "bert").Cells(0)
                f.cmdOK.PerformClick()
            End Sub)
        Uc.cmnReportPersDoku.PerformClick()
        Dim report As TORTERIO.BLL.DRARALIO.FReports = OpenForm(Of TORTERIO.BLL.DRARALIO.FReports)()
        Assert.AreEqual("2", report.SQLParameters("@id"))
        Assert.AreEqual("Welche Dokumente hat die Person hochgeladen", report.SelectedReport)
        Assert.IsFalse(report.SelectReportEnabled)
    End Sub

    <Test>
    Public Sub UploadsInAPeriod()
        Documents()
        ' Document 7's upload moves to 5 October 09:30, so it falls outside the November–December
        ' range set below.
        Sql("update ixDoc set crdat = @p0 where id = 7", New Date(2026, 10, 5, 9, 30, 0))
        Dim listed As New List(Of String), wholeDays As New List(Of String)
        Dim report As TORTERIO.BLL.DRARALIO.FReports = Nothing
        OnDialog(Of FReportZeitraum)(
            Sub(f)
                Assert.IsTrue(f.FlowLayoutPanel1.ClientRectangle.Contains(f.dtpBis.Bounds), "Datumsauswahl sichtbar")
                f.dtpVon.Value = New Date(2026, 11, 1)
                f.dtpBis.Value = New Date(2026, 12, 31)
                ' The grid is read straight after the pickers change, so it must refresh on the
                ' new range; only document 4 qualifies.
                listed.AddRange(f.dgStammdaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colDokument").Value & "|" & r.Cells("colUploadUser").Value)))
                f.cmdPrint.PerformClick()
                ' The report is captured before the pickers change again, so its @vonDate still
                ' reflects 1 November.
                report = OpenForm(Of TORTERIO.BLL.DRARALIO.FReports)()
                ' whole days, whatever the pickers' time of day
                f.dtpVon.Value = New Date(2026, 10, 5, 12, 0, 0)
                ' A 12:00 start would exclude the 09:30 upload if times were compared; expecting
                ' both documents requires whole-day comparison.
                f.dtpBis.Value = New Date(2026, 12, 1, 9, 0, 0)
                wholeDays.AddRange(f.dgStammdaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colDokument").Value)))
            End Sub)
        Uc.cmnReportZeitraumUpload.PerformClick()
        CollectionAssert.AreEqual({"Wartungsvertrag|Anna Tester"}, listed)
        Assert.AreEqual("Zeitraum des Dokumentenuploads", report.SelectedReport)
        StringAssert.StartsWith("01.11.2026", report.SQLParameters("@vonDate").ToString)
        CollectionAssert.AreEquivalent({"Wartungsvertrag", "Prüfbericht"}, wholeDays)
    End Sub
End Class
