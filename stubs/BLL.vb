' Stand-in for the host program's business layer (TORTERIO.BLL and its neighbours): called members
' only, each doing its plain work on the stand-in database and the document files.
Imports System.IO
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL
    Public Enum EnumModulDocUebersicht
        Dokumentenmanagent
        Prozessdokumente
    End Enum

    ''' <summary>The columns a host dialog shows: name, header, field, width, size mode.</summary>
    Public Class dtSpalten
        Inherits DataTable
        Public Sub New()
            Columns.Add("name")
            Columns.Add("header")
            Columns.Add("field")
            Columns.Add("width", GetType(Integer))
            Columns.Add("mode", GetType(DataGridViewAutoSizeColumnMode))
        End Sub
        Public Sub AddNeueSpalte(name As String, header As String, field As String, width As Integer, mode As DataGridViewAutoSizeColumnMode)
            Rows.Add(name, header, field, width, mode)
        End Sub
        Public Sub AddColumnsTo(grid As DataGridView)
            grid.AutoGenerateColumns = False
            For Each r As DataRow In Rows
                FMCommon.AddTextboxColumnToDG(grid, r("name"), r("header"), r("field"), 0, r("width"), CType(CInt(r("mode")), DataGridViewAutoSizeColumnsMode), True, True)
            Next
        End Sub
    End Class

    Public Class FMCommon
        Private Shared Function Setup(Of T As DataGridViewColumn)(grid As DataGridView, col As T, name As String, header As String, field As String, width As Integer, mode As DataGridViewAutoSizeColumnsMode, isReadOnly As Boolean, visible As Boolean) As T
            col.Name = name
            col.HeaderText = header
            col.DataPropertyName = field
            col.Width = Math.Max(5, width)
            col.AutoSizeMode = CType(CInt(mode), DataGridViewAutoSizeColumnMode)
            col.ReadOnly = isReadOnly
            col.Visible = visible
            grid.Columns.Add(col)
            Return col
        End Function

        Public Shared Sub AddTextboxColumnToDG(grid As DataGridView, name As String, header As String, field As String, maxInputLength As Integer, width As Integer, mode As DataGridViewAutoSizeColumnsMode, isReadOnly As Boolean, visible As Boolean, Optional format As String = "", Optional alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft, Optional valueType As Type = Nothing)
            Dim col = Setup(grid, New DataGridViewTextBoxColumn, name, header, field, width, mode, isReadOnly, visible)
            If maxInputLength > 0 Then col.MaxInputLength = maxInputLength
            col.DefaultCellStyle.Format = format
            col.DefaultCellStyle.Alignment = alignment
            col.ValueType = valueType
            col.SortMode = DataGridViewColumnSortMode.Automatic
        End Sub

        Public Shared Sub AddCheckboxColumnToDG(grid As DataGridView, name As String, header As String, field As String, width As Integer, mode As DataGridViewAutoSizeColumnsMode, isReadOnly As Boolean, visible As Boolean, threeState As Boolean)
            Setup(grid, New DataGridViewCheckBoxColumn With {.ThreeState = threeState}, name, header, field, width, mode, isReadOnly, visible)
        End Sub

        Public Shared Sub AddLinkColumnToDG(grid As DataGridView, name As String, header As String, field As String, width As Integer, mode As DataGridViewAutoSizeColumnsMode, isReadOnly As Boolean, visible As Boolean)
            Setup(grid, New DataGridViewLinkColumn, name, header, field, width, mode, isReadOnly, visible)
        End Sub

        Public Shared Sub AddImageColumnToDG(grid As DataGridView, name As String, image As Image, width As Integer, header As String)
            Dim col = Setup(grid, New DataGridViewImageColumn With {.Image = image}, name, header, "", width, DataGridViewAutoSizeColumnsMode.None, True, True)
            ' A cell without a value shows the column's image (on .NET it does so by itself).
            AddHandler grid.CellFormatting, Sub(sender, e)
                                                If e.ColumnIndex = col.Index AndAlso e.Value Is Nothing Then e.Value = image
                                            End Sub
        End Sub

        Public Shared Sub AddEditColumnToDG(grid As DataGridView)
            AddImageColumnToDG(grid, "colEdit", Glyph("✎", Color.SteelBlue), 25, "")
        End Sub

        Public Shared Sub AddDeleteColumnToDG(grid As DataGridView)
            AddImageColumnToDG(grid, "colDelete", Glyph("✖", Color.Firebrick), 25, "")
        End Sub

        Private Shared Function Glyph(text As String, color As Color) As Bitmap
            Dim bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(bmp), f As New Font(FontFamily.GenericSansSerif, 9.0!), b As New SolidBrush(color)
                g.DrawString(text, f, b, 0, 0)
            End Using
            Return bmp
        End Function

        ''' <summary>Puts a first row with the given text (and an empty id) before the others.</summary>
        Public Shared Sub InsertLeerzeileToDatatable(dt As DataTable, idColumn As String, textColumn As String, text As String)
            Dim r As DataRow = dt.NewRow
            If dt.Columns(idColumn).DataType IsNot GetType(String) Then r(idColumn) = 0
            r(textColumn) = text
            dt.Rows.InsertAt(r, 0)
        End Sub

        ''' <summary>The distinct values of a column as "distinctwert"; filter starts with "and".</summary>
        Public Shared Function GetDistinctWerteAusEinerSpalte(ds As TORTERIODataSource, column As String, table As String, filter As String) As DataTable
            Return ds.RunQuery("select distinct " & column & " as distinctwert from " & table & " where " & column & " is not null " & filter & " order by 1")
        End Function

        Public Shared Function GetMaxAutoIDFromTable(ds As TORTERIODataSource, table As String, column As String) As Integer
            Dim v As Object = ds.RunQuery("select max(" & column & ") from " & table).Rows(0)(0)
            Return If(IsDBNull(v), 0, CInt(v))
        End Function

        Public Shared Function convBMPtoICO(bmp As Bitmap, size As Size) As Icon
            Using resized As New Bitmap(bmp, size)
                Return Icon.FromHandle(resized.GetHicon())
            End Using
        End Function

        ''' <summary>The modules the signed-in user may read.</summary>
        Public Shared Function GetProvidedNamesFromCurrentUser(provider As Secure.Interface.ISecurityProvider) As HashSet(Of String)
            Dim ds As TORTERIODataSource = XMLProject.ActiveProject.GetDataSource("")
            Dim dt As DataTable = ds.RunQuery("select distinct modul from T_HOST_RECHTE where userid = @p0 and allowread = 1", provider.CurrentUser.ID)
            Return New HashSet(Of String)(From r As DataRow In dt.Rows Select CStr(r(0)))
        End Function

        Public Shared Sub ShowMeldungsFenster(text As String, width As Integer, height As Integer, title As String)
            Dim f As New Form With {.Text = title, .Size = New Size(width, height), .StartPosition = FormStartPosition.CenterScreen}
            f.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = text, .Name = "tbMeldung"})
            f.Show()
        End Sub
    End Class

    ''' <summary>Builds one parameterised insert or update of a table.</summary>
    Public Class InsertUpateManager
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Table As String
        Private ReadOnly m_Data As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly m_Where As New List(Of KeyValuePair(Of String, Object))
        Public Sub New(ds As TORTERIODataSource, table As String)
            m_ds = ds
            m_Table = table
        End Sub
        Public Sub AddDataParameter(column As String, value As Object)
            m_Data.Add(New KeyValuePair(Of String, Object)(column, value))
        End Sub
        Public Sub AddWhereParameter(column As String, value As Object)
            m_Where.Add(New KeyValuePair(Of String, Object)(column, value))
        End Sub
        Public Sub PerformInsert()
            Dim names = m_Data.Select(Function(p) "[" & p.Key & "]")
            Dim marks = m_Data.Select(Function(p, i) "@p" & i)
            m_ds.ExcecuteNonQuery("insert into " & m_Table & " (" & String.Join(",", names) & ") values (" & String.Join(",", marks) & ")", m_Data.Select(Function(p) p.Value).ToArray)
        End Sub
        Public Sub PerformUpdate()
            Dim sets = m_Data.Select(Function(p, i) "[" & p.Key & "] = @p" & i)
            Dim wheres = m_Where.Select(Function(p, i) "[" & p.Key & "] = @p" & (m_Data.Count + i))
            m_ds.ExcecuteNonQuery("update " & m_Table & " set " & String.Join(",", sets) & " where " & String.Join(" and ", wheres), m_Data.Concat(m_Where).Select(Function(p) p.Value).ToArray)
        End Sub
    End Class

    Public Class FMDocuments
        Private Const DocSelect As String = "select ext.*, ix.id, ix.path, ix.label, ix.name, ix.ext, ix.hid, coalesce(nullif(ext.bezeichnung,''), ix.name) as bez, " &
            "cat.category, wcat.word, cat.catdir, cat.providedname, fir.firma from ixDoc ix inner join T_DOC_EXT ext on ext.docid = ix.id " &
            "left join T_DOC_CAT cat on cat.categoryid = ext.categoryid left join T_DOC_WORDTOCAT wcat on wcat.categoryid = ext.categoryid and wcat.wid = ext.wid " &
            "left join T_FIRMENVERWALTUNG fir on fir.autoid = ext.firmenid "

        Public Shared Function GetAlleSchlagwortdefinitionen(ds As TORTERIODataSource, unterscheidung As String) As DataTable
            Return ds.RunQuery("select autoid, schlagwort from T_DOC_SCHLAGWORT where unterscheidung = @p0 order by schlagwort", unterscheidung)
        End Function

        Public Shared Sub CreateCategory(ds As TORTERIODataSource, categoryID As Integer, category As String, catDir As String, providedName As String)
            ds.ExcecuteNonQuery("insert or ignore into T_DOC_CAT (categoryid, category, catdir, providedname) values (@p0, @p1, @p2, @p3)", categoryID, category, catDir, providedName)
        End Sub

        Public Shared Sub CreateWord(ds As TORTERIODataSource, categoryID As Integer, wid As Integer, word As String)
            ds.ExcecuteNonQuery("insert or ignore into T_DOC_WORDTOCAT (categoryid, wid, word) values (@p0, @p1, @p2)", categoryID, wid, word)
        End Sub

        Public Shared Function GetAlleDokumente(ds As TORTERIODataSource) As DataTable
            Return ds.RunQuery(DocSelect & "order by ix.id")
        End Function

        ''' <summary>The documents of one key, category and word, with the overview's column names.</summary>
        Public Shared Function GetAlleDokumente(ds As TORTERIODataSource, rkvID As String, categoryID As Integer, wid As Integer) As DataTable
            Dim dt As DataTable = ds.RunQuery(DocSelect & "where ext.rkv_id = @p0 and ext.categoryid = @p1 and ext.wid = @p2", rkvID, categoryID, wid)
            dt.Columns.Remove("bezeichnung")
            dt.Columns("bez").ColumnName = "bezeichnung"
            Return dt
        End Function

        Public Shared Function GetAlleDokumenteByDocIDs(ds As TORTERIODataSource, docIDs As String) As DataTable
            Dim ids = docIDs.Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) CInt(s.Trim)).ToArray
            Return ds.RunQuery(DocSelect & "where ix.id in (" & String.Join(",", ids) & ") order by ix.id")
        End Function

        Public Shared Function SelectDocument(ds As TORTERIODataSource, docID As Integer) As Documents.Document
            Return Documents.DocumentHelper.LoadDocument(docID, ds)
        End Function

        ''' <summary>Copies the source file to DestFile and writes the ixDoc and T_DOC_EXT rows.</summary>
        Public Shared Function InsertDocument(ds As TORTERIODataSource, doc As Documents.Document, userID As Integer) As Integer
            If doc.SourceFile <> doc.DestFile Then
                Directory.CreateDirectory(Path.GetDirectoryName(doc.DestFile))
                File.Copy(doc.SourceFile, doc.DestFile, True)
            End If
            Dim label As String = Path.GetFileNameWithoutExtension(doc.DestFile)
            Dim isHid As Boolean = doc.KeyType = Documents.DocumentHelper.DocumentKeyType.HID
            ds.ExcecuteNonQuery("insert into ixDoc (path, name, label, ext, hid, rkv, rkvid, cruid, crdat) values (@p0, @p1, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                                Path.GetDirectoryName(doc.DestFile), label, Path.GetExtension(doc.DestFile).TrimStart("."c), If(isHid, doc.Key, Nothing), If(isHid, "HID", "RefID"), doc.Key, userID, Now)
            doc.Id = CInt(ds.RunQuery("select last_insert_rowid()").Rows(0)(0))
            ds.ExcecuteNonQuery("insert into T_DOC_EXT (docid, categoryid, wid, rkv_id, bezeichnung, kurzinfo, schlagwoerter, schlagwoerter2) values (@p0, @p1, @p2, @p3, @p4, @p5, '', '')",
                                doc.Id, doc.Category, doc.Word, doc.Key, If(doc.Bezeichnung, label), doc.Kurzinfo)
            Return doc.Id
        End Function

        Public Shared Function GetDokumenteZuweisung(ds As TORTERIODataSource, vertragID As Integer, prozessID As Integer, subProzessID As Integer) As DataTable
            Return ds.RunQuery("select ext.docid, coalesce(nullif(ext.bezeichnung,''), ix.name) as bezeichnung, ext.az, ext.datum_vertrag, ext.datum_beginn as [Datum Beginn], ext.datum_ende as [Datum Ende] " &
                               "from T_HOST_DOKZUWEISUNG z inner join ixDoc ix on ix.id = z.docid inner join T_DOC_EXT ext on ext.docid = z.docid " &
                               "where z.vertragid = @p0 and z.prozessid = @p1 and z.subprozessid = @p2 order by z.autoid", vertragID, prozessID, subProzessID)
        End Function

        ''' <summary>Assigns a document once; False where it is assigned already.</summary>
        Public Shared Function InsertDocumentToVertrag(ds As TORTERIODataSource, vertragID As Integer, docID As Integer, prozessID As Integer, subProzessID As Integer, userID As Integer) As Boolean
            If CInt(ds.RunQuery("select count(*) from T_HOST_DOKZUWEISUNG where vertragid = @p0 and docid = @p1 and prozessid = @p2 and subprozessid = @p3", vertragID, docID, prozessID, subProzessID).Rows(0)(0)) > 0 Then Return False
            ds.ExcecuteNonQuery("insert into T_HOST_DOKZUWEISUNG (vertragid, docid, prozessid, subprozessid, cruid, crdat) values (@p0, @p1, @p2, @p3, @p4, @p5)", vertragID, docID, prozessID, subProzessID, userID, Now)
            Return True
        End Function

        Public Shared Function DeleteDocumentToVertrag(ds As TORTERIODataSource, vertragID As Integer, docID As Integer, prozessID As Integer, subProzessID As Integer) As Boolean
            Return ds.ExcecuteNonQuery("delete from T_HOST_DOKZUWEISUNG where vertragid = @p0 and docid = @p1 and prozessid = @p2 and subprozessid = @p3", vertragID, docID, prozessID, subProzessID) > 0
        End Function
    End Class

    Public Class FMLiegenschaftsLayer
        Public Shared Function GetObjekttypenDistinct(ds As TORTERIODataSource) As DataTable
            Return ds.RunQuery("select distinct objekttyp from T_LIEGENSCHAFT where objekttyp is not null order by objekttyp")
        End Function
        Public Shared Function GetAlleLiegenschaftenByObjekttyp(ds As TORTERIODataSource, objekttyp As String) As DataTable
            Return ds.RunQuery("select liegid, wirtschaftskoerper, strasse, objekttyp, kbez from T_LIEGENSCHAFT where objekttyp = @p0 order by wirtschaftskoerper", objekttyp)
        End Function
    End Class

    Public Class FMObjektLayer
        ''' <summary>Objects with their property; an empty LIEGID gives those of all properties.</summary>
        Public Shared Function GetAlleObjekteMitLiegenschaften(ds As TORTERIODataSource, liegid As String) As DataTable
            Return ds.RunQuery("select o.liegid, o.objid, o.bez as objektbezeichnung, l.objekttyp, l.wirtschaftskoerper from T_OBJEKT o " &
                               "inner join T_LIEGENSCHAFT l on l.liegid = o.liegid where @p0 = '' or o.liegid = @p0 order by o.liegid, o.objid", liegid)
        End Function
    End Class

    ''' <summary>The list layouts: one value per module, view, user, column and property.</summary>
    Public Class FMWPFLayer
        Public Shared Sub SaveListenansicht(ds As TORTERIODataSource, modul As String, ansicht As String, userID As Integer, spalte As String, eigenschaft As String, wert As String)
            ds.ExcecuteNonQuery("insert or replace into T_HOST_LISTENANSICHT (modul, ansicht, userid, spalte, eigenschaft, wert) values (@p0, @p1, @p2, @p3, @p4, @p5)", modul, ansicht, userID, spalte, eigenschaft, wert)
        End Sub

        Public Shared Sub ApplyListenansicht(ds As TORTERIODataSource, modul As String, ansicht As String, userID As Integer, grid As DataGridView)
            Dim dt As DataTable = ds.RunQuery("select spalte, eigenschaft, wert from T_HOST_LISTENANSICHT where modul = @p0 and ansicht = @p1 and userid = @p2", modul, ansicht, userID)
            Dim saved As New Dictionary(Of DataGridViewColumn, Integer)
            For Each r As DataRow In dt.Rows
                If Not grid.Columns.Contains(CStr(r("spalte"))) Then Continue For
                Dim col As DataGridViewColumn = grid.Columns(CStr(r("spalte")))
                If CStr(r("eigenschaft")) = "Width" Then col.Width = CInt(r("wert"))
                If CStr(r("eigenschaft")) = "Index" Then saved(col) = CInt(r("wert"))
            Next
            ' Every column goes to the end in the saved order. Mono renumbers the columns after each
            ' change instead of shifting them as .NET does; an index past the last column is never a tie.
            For Each col As DataGridViewColumn In grid.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) If(saved.ContainsKey(c), saved(c), c.DisplayIndex)).ToList
                col.DisplayIndex = grid.Columns.Count
            Next
        End Sub

        Public Shared Sub DeleteADGVListenansicht(ds As TORTERIODataSource, modul As String, ansicht As String, userID As Integer, grid As DataGridView)
            ds.ExcecuteNonQuery("delete from T_HOST_LISTENANSICHT where modul = @p0 and ansicht = @p1 and userid = @p2", modul, ansicht, userID)
        End Sub
    End Class

    ''' <summary>The documents that are photos, by their file type.</summary>
    Public Class SaveImageMetadata
        Friend Const PhotoCondition As String = "lower(ix.ext) in ('jpg','jpeg','png','bmp','gif','tif','tiff')"

        Public Shared Function GetAllImages() As List(Of Integer)
            Dim ds As TORTERIODataSource = XMLProject.ActiveProject.GetDataSource("")
            Return (From r As DataRow In ds.RunQuery("select ix.id from ixDoc ix where " & PhotoCondition & " order by ix.id").Rows Select CInt(r(0))).ToList
        End Function

        ''' <summary>Reads size and date taken of the photo's file and stores them: 0, or 1 on a failure.</summary>
        Public Shared Function SaveImageMetadata(docID As Integer) As Integer
            Try
                Dim ds As TORTERIODataSource = XMLProject.ActiveProject.GetDataSource("")
                Using img As Image = Image.FromFile(Documents.DocumentHelper.FindFile(ds, docID))
                    Dim taken As String = Nothing
                    If img.PropertyIdList.Contains(&H9003) Then taken = Text.Encoding.ASCII.GetString(img.GetPropertyItem(&H9003).Value).TrimEnd(ChrW(0))
                    ds.ExcecuteNonQuery("insert or replace into T_HOST_BILDMETADATEN (docid, breite, hoehe, aufnahmedatum) values (@p0, @p1, @p2, @p3)", docID, img.Width, img.Height, taken)
                End Using
                Return 0
            Catch ex As Exception
                LogHandler.LogError(GetType(SaveImageMetadata), "Bilddaten von Dokument " & docID & " nicht lesbar", ex)
                Return 1
            End Try
        End Function
    End Class

    Public Class FMBauDoku
        ''' <summary>Stores the files of the photo documents that are not yet in the database.</summary>
        Public Shared Sub Import360FotosInToDB(ds As TORTERIODataSource)
            Dim dt As DataTable = ds.RunQuery("select ix.id from ixDoc ix where " & SaveImageMetadata.PhotoCondition & " and ix.id not in (select docid from T_DOC_BIN)")
            Dim fehlend As Integer = 0
            For Each r As DataRow In dt.Rows
                Dim file As String = Documents.DocumentHelper.FindFile(ds, CInt(r(0)))
                If file Is Nothing Then
                    fehlend += 1
                Else
                    ds.ExcecuteNonQuery("insert or replace into T_DOC_BIN (docid, content) values (@p0, @p1)", CInt(r(0)), IO.File.ReadAllBytes(file))
                End If
            Next
            MessageBox.Show((dt.Rows.Count - fehlend) & " Fotos übernommen, " & fehlend & " Dateien nicht gefunden.", "360°-Fotos")
        End Sub
    End Class

    ''' <summary>The run time of a document that FDoc shows.</summary>
    Public Class Dokumentenlaufzeit
        Public ReadOnly Property DocID As Integer
        Public ReadOnly Property RkvID As String
        Public ReadOnly Property Jahr As Integer
        Public Sub New(ds As TORTERIODataSource, anzeigen As Boolean, docID As Integer, rkvID As String, modul As String, ansicht As String, jahr As Integer, bearbeiten As Boolean)
            Me.DocID = docID
            Me.RkvID = rkvID
            Me.Jahr = jahr
        End Sub
    End Class
End Namespace

Namespace DocServerLib
    Public Class DocServer
        Public Shared ReadOnly Property SettingDocServerPath As String
            Get
                Return TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerPath", Path.GetTempPath())
            End Get
        End Property
    End Class

    ''' <summary>A job for the document server, written as an XML file into its folder.</summary>
    Public Class DocJob
        Public ReadOnly Property Action As String
        Public ReadOnly Property Source As String
        Public ReadOnly Property Destination As String
        Public ReadOnly Property UserName As String
        Public ReadOnly Property JobWorkingFileName As String
        Public Sub New(action As String, source As String, destination As String, fileName As String, overwrite As Boolean, userName As String, deleteSource As Boolean, createFolder As Boolean)
            Me.Action = action
            Me.Source = source
            Me.Destination = destination
            Me.UserName = userName
            JobWorkingFileName = Guid.NewGuid.ToString & "_" & fileName
        End Sub
        Public Sub ToXML(folder As String)
            Dim x As New XElement("DocJob", New XElement("Action", Action), New XElement("Source", Source), New XElement("Destination", Destination),
                                  New XElement("User", UserName), New XElement("WorkingFile", JobWorkingFileName))
            x.Save(Path.Combine(folder, JobWorkingFileName & ".xml"))
        End Sub
    End Class
End Namespace
