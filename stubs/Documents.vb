' Stand-in for the host program's document store: a document is a row of ixDoc and T_DOC_EXT with
' its file under ixDoc.path (path\label.ext, else path.ext); its content may also be in T_DOC_BIN.
Imports System.IO
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL.Documents
    Public Class Document
        Public Property Id As Integer
        Public Property Category As Integer
        Public Property Word As Integer
        Public Property Key As String
        Public Property KeyType As DocumentHelper.DocumentKeyType
        Public Property SourceFile As String
        Public Property DestFile As String
        Public Property Kurzinfo As String
        Public Property Bezeichnung As String
        Public Property DataType As DocumentHelper.DocumentDataType
        Public Property Schlagwoerter As String
        Public Property Schlagwoerter2 As String
    End Class

    Public Class DocumentHelper
        Public Enum DocumentKeyType
            RefID
            HID
        End Enum

        Public Enum DocumentDataType
            File
            Content
        End Enum

        ''' <summary>Categories the property tree leaves out of the list ("-1": none).</summary>
        Public Shared Property ExcludedCatIdsString As String = "-1"

        ''' <summary>How the host opens a file: with the program the desktop gives its type (xdg-open on Linux).</summary>
        Public Shared Property Opener As Action(Of String) = Sub(file) Process.Start(New ProcessStartInfo(If(Environment.OSVersion.Platform = PlatformID.Unix, "xdg-open", file)) With {.Arguments = If(Environment.OSVersion.Platform = PlatformID.Unix, ChrW(34) & file & ChrW(34), "")})

        ''' <summary>The document's file, or Nothing where neither candidate exists.</summary>
        Public Shared Function FindFile(ds As TORTERIODataSource, docID As Integer) As String
            Dim dt As DataTable = ds.RunQuery("select path, label, ext from ixDoc where id = @p0", docID)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            Dim first As String = Path.Combine(r("path").ToString, r("label").ToString & "." & r("ext").ToString)
            If File.Exists(first) Then Return first
            Dim second As String = r("path").ToString & "." & r("ext").ToString
            Return If(File.Exists(second), second, Nothing)
        End Function

        Public Shared Function LoadDocument(docID As Integer, ds As TORTERIODataSource) As Document
            Dim dt As DataTable = ds.RunQuery("select ix.id, ix.path, ix.label, ix.ext, ix.rkv, ext.* from ixDoc ix inner join T_DOC_EXT ext on ext.docid = ix.id where ix.id = @p0", docID)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            Return New Document With {.Id = docID, .Category = CInt(r("categoryid")), .Word = CInt(r("wid")), .Key = r("rkv_id").ToString,
                .KeyType = If(r("rkv").ToString = "HID", DocumentKeyType.HID, DocumentKeyType.RefID), .Bezeichnung = r("bezeichnung").ToString,
                .Kurzinfo = r("kurzinfo").ToString, .DestFile = Path.Combine(r("path").ToString, r("label").ToString & "." & r("ext").ToString),
                .Schlagwoerter = If(IsDBNull(r("schlagwoerter")), Nothing, CStr(r("schlagwoerter"))),
                .Schlagwoerter2 = If(IsDBNull(r("schlagwoerter2")), Nothing, CStr(r("schlagwoerter2")))}
        End Function

        ''' <summary>The file to work with: the stored file, else the content from T_DOC_BIN as a temporary file.</summary>
        Private Shared Function ReadableFile(ds As TORTERIODataSource, docID As Integer) As String
            Dim found As String = FindFile(ds, docID)
            If found IsNot Nothing Then Return found
            Dim bin As DataTable = ds.RunQuery("select b.content, ix.label, ix.ext from T_DOC_BIN b inner join ixDoc ix on ix.id = b.docid where b.docid = @p0", docID)
            If bin.Rows.Count = 0 Then Return Nothing
            Dim temp As String = Path.Combine(Path.GetTempPath(), "dokument_" & docID, bin.Rows(0)("label").ToString & "." & bin.Rows(0)("ext").ToString)
            Directory.CreateDirectory(Path.GetDirectoryName(temp))
            File.WriteAllBytes(temp, CType(bin.Rows(0)("content"), Byte()))
            Return temp
        End Function

        Public Shared Sub OpenDocument(docID As Integer, ds As TORTERIODataSource)
            Dim file As String = ReadableFile(ds, docID)
            If file Is Nothing Then
                MessageBox.Show("Das Dokument " & docID & " wurde nicht gefunden.", "Dokument öffnen")
            Else
                Opener.Invoke(file)
            End If
        End Sub

        ''' <summary>Copies the documents' files into a folder the user picks.</summary>
        Public Shared Sub SaveDocument(ds As TORTERIODataSource, docIDs As List(Of Integer))
            Using dlg As New FolderBrowserDialog
                If dlg.ShowDialog() <> DialogResult.OK Then Return
                Dim fehlend As New List(Of Integer)
                For Each id As Integer In docIDs
                    Dim file As String = ReadableFile(ds, id)
                    If file Is Nothing Then
                        fehlend.Add(id)
                    Else
                        IO.File.Copy(file, Path.Combine(dlg.SelectedPath, Path.GetFileName(file)), True)
                    End If
                Next
                MessageBox.Show((docIDs.Count - fehlend.Count) & " Dokument(e) gespeichert." & If(fehlend.Count > 0, " Nicht gefunden: " & String.Join(",", fehlend), ""), "Dokumente speichern")
            End Using
        End Sub

        ''' <summary>A temporary copy of the file under its document name, for dragging it out.</summary>
        Public Shared Function PrepareDragDropDocument(docID As Integer, ds As TORTERIODataSource) As Document
            Dim doc As Document = LoadDocument(docID, ds)
            Dim file As String = ReadableFile(ds, docID)
            If doc Is Nothing OrElse file Is Nothing Then Return Nothing
            Dim name As String = String.Join("_", If(doc.Bezeichnung <> "", doc.Bezeichnung, Path.GetFileNameWithoutExtension(file)).Split(Path.GetInvalidFileNameChars))
            doc.SourceFile = file
            doc.DestFile = Path.Combine(Path.GetTempPath(), "dragdrop_" & Guid.NewGuid.ToString("N"), name & Path.GetExtension(file))
            Directory.CreateDirectory(Path.GetDirectoryName(doc.DestFile))
            IO.File.Copy(file, doc.DestFile)
            Return doc
        End Function

        Public Shared Sub DeleteTempDocument(doc As Document)
            If IO.File.Exists(doc.DestFile) Then IO.File.Delete(doc.DestFile)
            Dim folder As String = Path.GetDirectoryName(doc.DestFile)
            If Directory.Exists(folder) AndAlso Not Directory.EnumerateFileSystemEntries(folder).Any Then Directory.Delete(folder)
        End Sub

        ''' <summary>Deletes the document's rows and its file.</summary>
        Public Shared Sub RemoveDocument(ds As TORTERIODataSource, docID As Integer, manager As PlugInLib.PlugInManager)
            Dim file As String = FindFile(ds, docID)
            ds.ExcecuteNonQuery("delete from T_DOC_EXT where docid = @p0; delete from T_DOC_BIN where docid = @p0; delete from ixDoc where id = @p0", docID)
            If file IsNot Nothing Then IO.File.Delete(file)
        End Sub

        ''' <summary>Stores the source file's content (DataType File) in T_DOC_BIN.</summary>
        Public Shared Sub UpdateDocumentFileOrContent(doc As Document, ds As TORTERIODataSource)
            ds.ExcecuteNonQuery("insert or replace into T_DOC_BIN (docid, content) values (@p0, @p1)", doc.Id, IO.File.ReadAllBytes(doc.SourceFile))
        End Sub
    End Class
End Namespace
