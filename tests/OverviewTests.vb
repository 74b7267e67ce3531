<TestFixture>
Public Class OverviewTests
    Inherits HostFixture

    <Test>
    Public Sub OpenListsDocumentsAndCategories()
        Rights("Dokumentenmanagement", True, True, 10)
        Category(10, "Verträge", "Wartung")
        Category(20, "Pläne", "Grundriss")
        Document(1, 10, "100001", "Wartungsvertrag")
        Document(2, 20, "100002", "Grundriss Halle")
        Start()
        CollectionAssert.AreEquivalent({"Wartungsvertrag", "Grundriss Halle"}, GridRows(Uc.dgDokumente, "bezeichnung"))
        CollectionAssert.AreEquivalent({"Verträge", "Pläne"}, GridRows(Uc.dgDokumente, "category"))
        CollectionAssert.AreEquivalent({"Pläne", "Verträge"}, Uc.trv1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        CollectionAssert.IsEmpty(Messages)
    End Sub
End Class
