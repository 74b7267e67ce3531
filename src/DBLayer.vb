' Builds SQL text for document categories, keyword lists, document lists, module read rights and
' standards (norms), runs it on the passed TORTERIODataSource and hands back DataTables, often
' after pruning rows in memory by access checks. Every public member is Shared and takes the data
' source as an argument. Documents arrive by two paths: rows linked to a record id through
' T_DOC_EXT.RKV_ID, and rows whose ixDoc.RKV is 'HID', which are mapped to a property through a
' prefix match on ish_dox.PIDX. GetAlleDokumente merges both paths into one table, fills in lookup
' columns, then removes rows. Most methods show a message box on failure and return Nothing or
' False, so callers must expect those results.
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports DOX.Framework.Core

Public Class DBlayer
    Private m_ds As TORTERIODataSource

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Modulnamen goes into the IN list exactly as given, so the caller must pass an already
    ''' quoted, comma separated list such as 'A','B'.
    ''' </summary>
    Public Shared Function GetDokumentenKategorien(ByVal ds As TORTERIODataSource, Modulnamen As String, ShowOnlyKategorieKleiner100 As Boolean) As DataTable
        Try
            ' The empty unterscheidung column only adds a fixed column to the result;
            ' catbeschreibung reads like "X (Y)" from category and catdir.
            Dim strQuery As String = "select distinct category,categoryid,'' as unterscheidung,category + ' (' + catdir + ')' as catbeschreibung" & vbNewLine
            strQuery += ",providedname" & vbNewLine
            ' The "1=1" lets every optional filter below start with "and", whichever of them get
            ' added.
            strQuery += " from t_doc_cat where 1=1" & vbNewLine
            ' The module filter is left out when the list is empty or contains the quoted name
            ' 'SGAdmin', so that case returns categories of all modules.
            If Modulnamen <> String.Empty AndAlso Not Modulnamen Like "*'SGAdmin'*" Then
                strQuery += "and providedname in ( " & Modulnamen & ")" & vbNewLine
            End If
            ' When the flag is set, only categories with an id below 100 are kept.
            If ShowOnlyKategorieKleiner100 = True Then
                strQuery += "and categoryid < 100" & vbNewLine
            End If
            strQuery += " order by category" & vbNewLine
            Dim dt As DataTable = ds.RunQuery(strQuery)
            Return dt
        Catch ex As Exception
            ' On any failure the caller gets Nothing after the message box.
            MsgBox("Fehler beim Auslesen der Kategorien. " & ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funktion liest alle Dokumente über die Rechtestruktur aus
    ''' </summary>
    Public Shared Function GetAlleDokumenteLiegenschaft(ByVal ds As TORTERIODataSource, Modulname As String) As DataTable
        ' Unions two document sets: documents without a hid, linked to a property through the
        ' first six characters of their record id, and HID documents linked through PIDX.
        Try
            Dim strQuery As String

            strQuery = ""
            strQuery += "select lieg.objekttyp,lieg.Wirtschaftskoerper,cat.Category,wcat.word,ext.Bezeichnung,ext.CategoryID,ext.WID,ix.hid," & vbNewLine
            strQuery += "ix.[Path],ix.Name,ix.ext, ix.[Path] + '\' + ix.Name + '.' + ix.Ext as pfad,rkvid as rkv_id,schlagwoerter,schlagwoerter2,firma,lieg.liegid,docid" & vbNewLine
            strQuery += " from T_DOC_EXT ext" & vbNewLine
            strQuery += "inner join ixDoc ix on ext.DocID = ix.ID" & vbNewLine
            strQuery += "left join T_LIEGENSCHAFT lieg on lieg.LIEGID = left(RKV_id,6)" & vbNewLine
            strQuery += "left join T_DOC_CAT cat on cat.CategoryID = ext.CategoryID" & vbNewLine
            strQuery += "left join T_DOC_WORDTOCAT wcat on wcat.CategoryID = ext.CategoryID and ext.WID = wcat.WID" & vbNewLine
            strQuery += "left join T_FIRMENVERWALTUNG fir on fir.AutoId = ext.FirmenID" & vbNewLine
            ' The first half takes only documents whose hid is null or empty, so the access check
            ' below never drops its rows.
            strQuery += "where  (hid is null or len(hid) = 0)" & vbNewLine
            ' Modulname is inserted raw into both IN lists, like Modulnamen above.
            strQuery += "and providedname in (" & Modulname & ")" & vbNewLine
            strQuery += "union  select  lieg.objekttyp,lieg.Wirtschaftskoerper,cat.Category,wcat.word,ext.Bezeichnung,ext.CategoryID,ext.WID,ixdoc.hid," & vbNewLine
            strQuery += "ixDoc.[Path],ixDoc.Name,ixDoc.ext, ixDoc.[Path] + '\' + ixDoc.Name + '.' + ixDoc.Ext as pfad,ixDoc.hid as rkv_id,schlagwoerter,schlagwoerter2,firma,lieg.liegid,docid" & vbNewLine
            strQuery += " from ixDoc " & vbNewLine
            ' Matches when the PIDX hid is a prefix of the document hid, e.g. PIDX hid "A1"
            ' matches document hid "A1B2"; a document under several PIDX prefixes yields one row
            ' per match.
            strQuery += "left join ish_dox.PIDX as p on p.hid = left(ixdoc.hid,len(p.hid)) " & vbNewLine
            strQuery += "left join t_doc_ext ext on ext.DocID = ixdoc.id" & vbNewLine
            strQuery += "left join T_DOC_CAT cat on cat.CategoryID = ext.CategoryID" & vbNewLine
            strQuery += "left join T_DOC_WORDTOCAT wcat on wcat.WID = ext.WID and ext.CategoryID = wcat.CategoryID" & vbNewLine
            strQuery += "left join T_LIEGENSCHAFT lieg on lieg.LIEGID = left(p.RKV_ID,6)" & vbNewLine
            strQuery += "left join T_FIRMENVERWALTUNG fir on fir.AutoId = ext.FirmenID" & vbNewLine
            ' Only HID documents whose matching PIDX entry has a record id and STATE 10 are kept.
            strQuery += "where ixDoc.RKV = 'HID' and not p.RKV_ID is null" & vbNewLine
            strQuery += "and p.STATE = 10" & vbNewLine
            strQuery += "and providedname in (" & Modulname & ")" & vbNewLine
            ' The ORDER BY applies to the whole union, not only to the second half.
            strQuery += "order by objekttyp,wirtschaftskoerper,cat.category,wcat.word" & vbNewLine
            Dim dt As DataTable = ds.RunQuery(strQuery)

            'Prüfen, ob der Benutzer Reichweite hat, sonst Dokument entfernen
            Dim alReich As ArrayList = New ArrayList
            ' AppSpaces is read in the loop below, so the infrastructure is initialised with this
            ' data source first.
            Infrastructure.Initialize(ds, PlugInManager.Instance)

            ' Rows are only collected here and removed after the loop, because removing from
            ' dt.Rows while enumerating it would break the For Each.
            For Each dr As DataRow In dt.Rows
                For Each appSpace As DOX.Framework.Core.ApplicationSpace In DOX.Framework.Core.Infrastructure.AppSpaces.Values
                    ' A row is dropped when any app space does not assign its hid; it is listed
                    ' once. Rows with a null or empty hid are always kept.
                    If Not IsDBNull(dr("hid")) Then 'wenn hid vergeben ist
                        If dr("hid").ToString <> String.Empty Then 'wenn HID gefüllt ist
                            'wenn Benutzer keine Reichweite hat
                            If Not appSpace.SecurityProvider.IsHidAssigned(New DOX.Framework.Core.HID(CType(dr("hid"), String))) Then
                                'Ordner hinzufügen
                                alReich.Add(dr)
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
            ' Removes every collected row from the table returned to the caller.
            For Each dr As DataRow In alReich
                dt.Rows.Remove(dr)
            Next

            Return dt
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Dokumente. " & ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the distinct categories of documents belonging to one property id, from both the
    ''' record-id path and the HID path.
    ''' </summary>
    Public Shared Function GetDokumentkategorienByLiegID(ByVal ds As TORTERIODataSource, LIEGID As String) As DataTable
        Try
            Dim strQuery As String

            strQuery = ""
            strQuery += "select distinct  cat.Category,cat.categoryid" & vbNewLine
            strQuery += "from T_DOC_EXT ext" & vbNewLine
            strQuery += "left join T_DOC_CAT cat on ext.CategoryID = cat.CategoryID" & vbNewLine
            strQuery += "left join T_DOC_WORDTOCAT wcat on wcat.CategoryID = ext.CategoryID and wcat.WID = ext.WID" & vbNewLine
            ' Only the first six characters of rkv_id are compared, so a LIEGID longer than six
            ' characters matches nothing.
            strQuery += "where LEFT(rkv_id,6) = '" & SqlText(LIEGID) & "'" & vbNewLine
            ' UNION also drops duplicate category rows that appear in both halves.
            strQuery += "union  select distinct cat.Category,cat.CategoryID   from ixDoc " & vbNewLine
            strQuery += "left join ish_dox.PIDX as p on p.hid = left(ixdoc.hid,len(p.hid)) " & vbNewLine
            strQuery += "left join t_doc_ext ext on ext.DocID = ixdoc.id" & vbNewLine
            strQuery += "left join T_DOC_CAT cat on cat.CategoryID = ext.CategoryID" & vbNewLine
            strQuery += "where ixDoc.RKV = 'HID' and not p.RKV_ID is null" & vbNewLine
            ' The HID half applies the same PIDX prefix match, STATE 10 and six-character property
            ' test as the first half.
            strQuery += "and p.STATE = 10 and left(p.RKV_ID,6)='" & SqlText(LIEGID) & "'" & vbNewLine
            strQuery += " order by Category" & vbNewLine

            Dim dt As DataTable = ds.RunQuery(strQuery)
            Return dt
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Dokumente. " & ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists the keyword rows of one category together with the category name.
    ''' </summary>
    Public Shared Function GetDokumentenWord(ByVal ds As TORTERIODataSource, KategorieID As Integer) As DataTable
        Try
            Dim strQuery As String

            strQuery = ""
            strQuery += "select wcat.*,'' as unterscheidung,cat.Category" & vbNewLine
            strQuery += "from t_doc_wordtocat wcat" & vbNewLine
            strQuery += "left join T_DOC_CAT cat on cat.CategoryID = wcat.CategoryID" & vbNewLine

            ' KategorieID is an Integer, so the quoted literal can only hold digits and an
            ' optional minus sign.
            strQuery += " where wcat.categoryid='" & KategorieID & "'" & vbNewLine
            strQuery += "order by word" & vbNewLine

            Dim dt As DataTable = ds.RunQuery(strQuery)
            Return dt
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Word. " & ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds an access predicate from the app spaces, loads PIDX lookups, runs the record-id query
    ''' and the HID query, merges them, fills missing property and object names, then drops rows the
    ''' user may not read and unassigned rows.
    ''' </summary>
    Public Shared Function GetAlleDokumente(ByVal ds As TORTERIODataSource, moduleNamesSqlIn As String, ShowAuchInaktiveDok As Boolean, Schlagwort As String, Dokumentenart As String) As DataTable
        Try
            ' Each app space contributes an SQL predicate for alias "ix", joined with "or"; two
            ' spaces give "P1 or P2". It stays empty when AppSpaces is Nothing or has no entries,
            ' and then the HID query is skipped. This method does not call
            ' Infrastructure.Initialize itself.
            Dim strReichIn As String = ""
            If DOX.Framework.Core.Infrastructure.AppSpaces IsNot Nothing Then
                For Each pk As Object In DOX.Framework.Core.Infrastructure.AppSpaces.Keys
                    Dim appSpace As DOX.Framework.Core.ApplicationSpace = DOX.Framework.Core.Infrastructure.AppSpaces(pk)
                    If strReichIn = String.Empty Then
                        strReichIn = appSpace.SecurityProvider.IsHidAssignedSQL("ix")
                    Else
                        strReichIn += " or " & appSpace.SecurityProvider.IsHidAssignedSQL("ix")
                    End If
                Next
            End If


            'Pidx abholen, wenn liegenschaftscheck auf True gestellt wird, wird
            'dieser Query abgearbeitet
            Dim alLiegHids As New Dictionary(Of String, DataRow)
            Dim strQuery As String = ""
            ' One row per six-character property prefix of active PIDX entries; min(hid) picks a
            ' single hid per group.
            strQuery += " select left(rkv_id,6) as rkv_id, min(hid) as hid,lieg.Wirtschaftskoerper,lieg.Objekttyp from ish_dox.PIDX " & vbNewLine
            strQuery += "  left join T_LIEGENSCHAFT lieg on lieg.LIEGID = left(rkv_id,6)" & vbNewLine
            strQuery += "  where not RKV_ID is null and STATE = 10" & vbNewLine
            strQuery += "  group by left(rkv_id,6),lieg.Wirtschaftskoerper,lieg.Objekttyp" & vbNewLine

            Dim dtLiegHids As DataTable = ds.RunQuery(strQuery)
            For Each drLieg As DataRow In dtLiegHids.Rows
                ' The guard keeps only the first row per key, so duplicate keys cannot make Add
                ' throw.
                If Not alLiegHids.ContainsKey(drLieg("rkv_id")) Then
                    alLiegHids.Add(drLieg("rkv_id"), drLieg)
                End If
            Next
            'Pidx abholen, wenn liegenschaftscheck auf True gestellt wird, wird
            'dieser Query abgearbeitet
            Dim alObjHids As New Dictionary(Of String, DataRow)
            Dim strQueryObjId = ""
            ' Ten-character keys identify an object: characters 1 to 6 are the property id and
            ' characters 8 to 10 the object id, so for a key of the form 123456x789 the object id
            ' is 789 and character 7 is skipped.
            strQueryObjId += " select left(rkv_id,10) as rkv_id, min(hid) as hid,lieg.Wirtschaftskoerper,lieg.Objekttyp, obj.bez, substring(rkv_id,8,3)" & vbNewLine
            strQueryObjId += "  from ish_dox.PIDX " & vbNewLine
            strQueryObjId += "  left join T_LIEGENSCHAFT lieg on lieg.LIEGID = left(rkv_id,6)" & vbNewLine
            strQueryObjId += "  left join t_objekt obj on obj.LIEGID = lieg.LIEGID and obj.OBJID = substring(rkv_id,8,3)" & vbNewLine
            ' Only entries whose record id is exactly ten characters long take part.
            strQueryObjId += "  where not RKV_ID is null and STATE = 10 and len(rkv_id) =10" & vbNewLine
            strQueryObjId += "  group by left(rkv_id,10),lieg.Wirtschaftskoerper,lieg.Objekttyp,obj.bez, substring(rkv_id,8,3)" & vbNewLine

            Dim dtObjHids As DataTable = ds.RunQuery(strQueryObjId)
            For Each drObjKey As DataRow In dtObjHids.Rows
                If Not alObjHids.ContainsKey(drObjKey("rkv_id")) Then
                    alObjHids.Add(drObjKey("rkv_id"), drObjKey)
                End If
            Next

            Dim dtLieg As DataTable = Nothing
            Dim dtHid As DataTable = Nothing
            Dim strSubQuery As String = ""

            ' The module list only decides whether the record-id query runs; it is not inserted
            ' into this SQL.
            If moduleNamesSqlIn <> String.Empty Then

                ' @pmdoc maps documents of categories 1350 and 1360 whose RKV_ID reads "PMDoc-"
                ' plus a T_PM_DOC AutoID (e.g. PMDoc-42) to that record's rkvid, its first six
                ' characters and its title.
                strSubQuery += "declare @pmdoc as table (docId int,Liegid nvarchar(200),rkv_id nvarchar(200), bezeichnung nvarchar(500))" & vbNewLine
                strSubQuery += "insert into @pmdoc(docId,Liegid,rkv_id,bezeichnung)" & vbNewLine
                strSubQuery += "select doc.ID, left(pmdoc.rkvid,6) as liegid, pmdoc.rkvid, pmdoc.bezeichnung" & vbNewLine
                strSubQuery += "from T_DOC_EXT ext" & vbNewLine
                strSubQuery += "inner join ixDoc doc on ext.DocID = doc.ID" & vbNewLine
                strSubQuery += "inner join T_PM_DOC pmdoc on 'PMDoc-' + convert(nvarchar(20),pmdoc.AutoID) = ext.RKV_ID" & vbNewLine
                strSubQuery += "where ext.CategoryID in (1350,1360) " & vbNewLine
                ' @atvdocRkv maps category 2001 documents whose RKV_ID is an ATV_Auftrag number
                ' with IsPos = 0 to the order's Standort and short title.
                strSubQuery += "declare @atvdocRkv as table (docId int,Liegid nvarchar(200),rkv_id nvarchar(200), bezeichnung nvarchar(500))" & vbNewLine
                strSubQuery += "insert into @atvdocRkv (docId,Liegid,rkv_id,bezeichnung)" & vbNewLine
                strSubQuery += "select doc.id,left(a.Standort,6),a.Standort,a.kurztitel from T_DOC_EXT ext" & vbNewLine
                strSubQuery += "inner join ixDoc doc on ext.DocID = doc.ID" & vbNewLine
                strSubQuery += "inner join ATV_Auftrag a on ext.RKV_ID = a.Auftragsnummer" & vbNewLine
                strSubQuery += "where a.IsPos = 0 and ext.CategoryID=2001" & vbNewLine

                ' An empty description falls back to the file name; a NULL description stays NULL
                ' because len(NULL) is NULL.
                strSubQuery += "SELECT ext.categoryid,ext.WID,ext.RKV_ID,ext.DocID,case when len(ext.bezeichnung) = 0 then ix.name else ext.Bezeichnung end as Bezeichnung,ext.az,ext.Datum_Vertrag,ext.Datum_Beginn,ext.Datum_Ende,ext.Datum_Erinnerung," & vbNewLine
                strSubQuery += "ext.FirmenID,ext.Schlagwoerter,ext.LaufzeitVon,ext.LaufzeitBis,ext.Schlagwoerter2," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.datum_vertrag) as datum_vertragSort," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.Datum_Beginn) as datum_BeginnSort," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.datum_ende) as datum_EndeSort," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.Datum_Erinnerung) as datum_ErinnerungSort," & vbNewLine
                strSubQuery += "cat.Category, wcat.word, cat.CatDir, ix.Name, ix.ext, ix.hid, " & vbNewLine
                ' The record id is taken from the ATV order first, then from the PM document, then
                ' from T_DOC_EXT itself; the property join below uses the same order.
                strSubQuery += "fir.firma,lieg.liegid,COALESCE(atvdocRkv.rkv_id,pmdoc.rkv_id,ext.rkv_id) as rkv_id" & vbNewLine
                strSubQuery += ",coalesce(atvdocRkv.bezeichnung,pmdoc.bezeichnung) as hidfullname" & vbNewLine
                strSubQuery += ",lieg.wirtschaftskoerper,lieg.objekttyp,obj.BEZ as Objektbez,cat.ProvidedName,ix.path,fms.ident" & vbNewLine
                ' FOR XML path('') joins every LIEGID whose KBEZ equals the person's dort into
                ' "A,B," with a trailing comma, which the access check later trims. LiegObjID is
                ' empty here to keep the column set in line with the HID query.
                strSubQuery += ", (select LIEGID + ',' as [text()] from T_LIEGENSCHAFT lieg where lieg.KBEZ= fms.dort FOR XML path('') ) as liegids,'' as LiegObjID" & vbNewLine

                strSubQuery += "FROM T_DOC_EXT ext" & vbNewLine
                strSubQuery += "INNER JOIN ixDoc ix ON ext.DocID = ix.ID " & vbNewLine
                strSubQuery += "left join T_DOC_CAT cat on ext.CategoryID = cat.CategoryID" & vbNewLine
                strSubQuery += "left join t_doc_wordtocat wcat on wcat.categoryid=cat.categoryid  and ext.WID = wcat.WID" & vbNewLine
                strSubQuery += "left join T_FIRMENVERWALTUNG fir on fir.AutoId = ext.FirmenID" & vbNewLine
                strSubQuery += "left join @pmdoc as pmdoc on ix.id = pmdoc.docid" & vbNewLine
                strSubQuery += "left join @atvdocRkv as atvdocRkv on ix.id = atvdocRkv.docid" & vbNewLine
                strSubQuery += "Left Join t_liegenschaft lieg on lieg.LIEGID = " & vbNewLine
                ' No line break follows; the closing parenthesis alone separates this expression
                ' from the next join.
                strSubQuery += Chr(9) & Chr(9) & "COALESCE(atvdocRkv.liegid,pmdoc.Liegid,left(ext.rkv_id,6))"
                ' The object id is characters 8 to 10 of the chosen record id, matching the
                ' ten-character key layout above.
                strSubQuery += "left join T_OBJEKT obj On obj.liegid = lieg.liegid And obj.OBJID = SUBSTRING(COALESCE(atvdocRkv.rkv_id,pmdoc.rkv_id,ext.rkv_id),8,3)" & vbNewLine

                ' Person data is found when the document's RKV_ID equals a personnel number with
                ' DVERNR '1'; it supplies ident and the dort used for liegids.
                strSubQuery += "left join t_fms_person fms On fms.pnr = ext.RKV_ID and fms.DVERNR='1'" & vbNewLine
                ' This query takes only non-HID documents and the HID query only HID documents, so
                ' the two result sets do not overlap.
                strSubQuery += "WHERE ix.RKV <> 'HID' " & vbNewLine
                If Not ShowAuchInaktiveDok Then
                    ' Inactive documents are filtered only in this query; the HID query has no
                    ' runtime filter.
                    strSubQuery += "and (laufzeitbis >= getdate() or laufzeitbis is null)" & vbNewLine
                End If


                ' "bitte wählen" in any letter case counts as no selection. Keywords are stored as
                ' entries ending in ";", so "Strom" matches "Miete;Strom;" and also "Ökostrom;".
                If Schlagwort <> String.Empty AndAlso Not Schlagwort.ToLower = "bitte wählen" Then
                    strSubQuery += " and ext.schlagwoerter like '%" & SqlText(Schlagwort) & ";%'" & vbNewLine
                End If
                If Dokumentenart <> String.Empty AndAlso Not Dokumentenart.ToLower = "bitte wählen" Then
                    strSubQuery += " and ext.schlagwoerter2 like '%" & SqlText(Dokumentenart) & ";%'" & vbNewLine
                End If
                ' The long query is run with the timeout value 180.
                dtLieg = ds.RunQueryTimeOut(strSubQuery, 180)
            End If

            'wenn reichweite aufgelegt ist
            If strReichIn <> String.Empty Then

                strSubQuery = ""
                ' Stores each active six-character PIDX hid with its length, so a document hid can
                ' be matched by prefix through left(ix.hid, hidlen).
                strSubQuery += "declare @liegHids table (rkv_id nvarchar(100),hid nvarchar(300),hid_like nvarchar(300) ,hidlen int)" & vbNewLine
                strSubQuery += "insert into @liegHids" & vbNewLine
                strSubQuery += "select left(rkv_id,6), hid as hid, hid + '%', len(hid) from ish_dox.PIDX " & vbNewLine
                strSubQuery += "where not RKV_ID is null and STATE = 10 and len(rkv_id) = 6" & vbNewLine
                ' Same table for ten-character record ids; its match later supplies LiegObjID.
                strSubQuery += "declare @objidHids table (rkv_id nvarchar(100),hid nvarchar(300),hid_like nvarchar(300) ,hidlen int)" & vbNewLine
                strSubQuery += "insert into @objidHids" & vbNewLine
                strSubQuery += "select left(rkv_id,10), hid as hid, hid + '%', len(hid) from ish_dox.PIDX " & vbNewLine
                strSubQuery += "where not RKV_ID is null and STATE = 10 and len(rkv_id) = 10" & vbNewLine

                strSubQuery += "select ext.categoryid,ext.WID,ext.RKV_ID,ext.DocID," & vbNewLine
                strSubQuery += "case when len(ext.bezeichnung) = 0 then ix.name else ext.Bezeichnung end as Bezeichnung," & vbNewLine
                strSubQuery += vbTab & "ext.az, ext.Datum_Vertrag, ext.Datum_Beginn, ext.Datum_Ende, ext.Datum_Erinnerung, ext.FirmenID," & vbNewLine
                strSubQuery += vbTab & "ext.Schlagwoerter," & vbNewLine
                strSubQuery += vbTab & "ext.LaufzeitVon, ext.LaufzeitBis, ext.Schlagwoerter2," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.datum_vertrag) as datum_vertragSort," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.Datum_Beginn) as datum_BeginnSort," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.datum_ende) as datum_EndeSort," & vbNewLine
                strSubQuery += "dbo.FromX8Date_DDMMYYYY(ext.Datum_Erinnerung) as datum_ErinnerungSort," & vbNewLine
                strSubQuery += "cat.Category, wcat.word, cat.CatDir, ix.Name, ix.ext, ix.hid, " & vbNewLine
                strSubQuery += "fir.firma,left(p.rkv_id,6) as liegid,ext.rkv_id as rkv_id" & vbNewLine
                ' Full names use "{$}" as separator; it is shown as " - " here and as "||" in
                ' hidfullname2, and only when the document has a hid.
                strSubQuery += ", case when len(ix.hid) > 0 then  REPLACE(hidnames.fullname,'{$}',' - ')  else '' end as hidfullname " & vbNewLine
                strSubQuery += ", case when len(ix.hid) > 0 then  REPLACE(hidnames.fullname,'{$}','||')  else '' end as hidfullname2 " & vbNewLine
                ' Empty placeholders keep the column set of the record-id query and are filled
                ' from the PIDX lookups afterwards.
                strSubQuery += ",'' as wirtschaftskoerper,'' as objekttyp,'' as objektbez,cat.ProvidedName,ix.path,'' as ident,'' as liegids,pObj.rkv_id as LiegObjID" & vbNewLine
                strSubQuery += "from ixDoc ix" & vbNewLine
                strSubQuery += "inner join t_doc_ext ext on ext.DocID = ix.id" & vbNewLine

                ' Full names are looked up by the document's RKV_ID, not by ix.hid.
                strSubQuery += "left join ISH_DOX.PIDX_FULLNAMES as hidnames on ext.RKV_ID = hidnames.hid" & vbNewLine

                strSubQuery += "left join T_DOC_CAT cat on cat.CategoryID = ext.CategoryID" & vbNewLine
                strSubQuery += "left join T_DOC_WORDTOCAT wcat on wcat.WID = ext.WID and ext.CategoryID = wcat.CategoryID" & vbNewLine
                strSubQuery += "left join T_FIRMENVERWALTUNG fir on fir.AutoId = ext.FirmenID" & vbNewLine
                ' A document under several matching prefixes produces one row per match.
                strSubQuery += "left join @liegHids as p on p.hid = left(ix.hid,p.hidlen)" & vbNewLine
                strSubQuery += "left join @objidHids as pObj on pObj.hid = left(ix.hid,pobj.hidlen)" & vbNewLine
                strSubQuery += "where ix.RKV = 'HID' " & vbNewLine

                ' The predicate is wrapped in parentheses so its "or" terms cannot combine with
                ' the surrounding "and" filters.
                strSubQuery += "and (" & strReichIn & ")" & vbNewLine

                If Schlagwort <> String.Empty AndAlso Not Schlagwort.ToLower = "bitte wählen" Then
                    strSubQuery += " and ext.schlagwoerter like '%" & SqlText(Schlagwort) & ";%'" & vbNewLine
                End If
                If Dokumentenart <> String.Empty AndAlso Not Dokumentenart.ToLower = "bitte wählen" Then
                    strSubQuery += " and ext.schlagwoerter2 like '%" & SqlText(Dokumentenart) & ";%'" & vbNewLine
                End If
                dtHid = ds.RunQueryTimeOut(strSubQuery, 180)
            End If
            Dim dt As DataTable = Nothing 'Globale Tabelle
            'Beide Tabellen mergen
            If dtLieg IsNot Nothing Then
                ' When only one query ran, its table is returned as it is.
                dt = dtLieg
            End If
            If dtHid IsNot Nothing Then
                If dt Is Nothing Then
                    dt = dtHid
                Else
                    ' Merge adds dtHid's rows to dtLieg and any columns dtLieg lacks, such as
                    ' hidfullname2, which stays DBNull for record-id rows.
                    dt.Merge(dtHid)
                End If
            End If

            If dt IsNot Nothing Then
                ' This sort only affects DefaultView; the loops and Select below work on the
                ' table's own row order.
                dt.DefaultView.Sort = "Category, Word"
            End If

            'Wirtschaftskoerper, Objekttyp und Objektbezeichnung ergänzen
            For Each dr As DataRow In dt.Rows
                ' HID rows arrive with an empty Wirtschaftskoerper and get it and the object type
                ' from the six-character lookup, keyed by liegid.
                If dr("wirtschaftskoerper").ToString = String.Empty Then
                    If Not IsDBNull(dr("liegid")) AndAlso alLiegHids.ContainsKey(dr("liegid")) Then
                        dr("wirtschaftskoerper") = alLiegHids(dr("liegid"))("Wirtschaftskoerper").ToString
                        dr("objekttyp") = alLiegHids(dr("liegid"))("objekttyp").ToString
                    End If
                End If

                If dr("Objektbez").ToString = String.Empty Then
                    ' Record-id rows carry an empty LiegObjID, so only HID rows can get their
                    ' object name from the ten-character lookup.
                    If Not IsDBNull(dr("LiegObjID")) AndAlso alObjHids.ContainsKey(dr("LiegObjID")) Then
                        dr("Objektbez") = alObjHids(dr("LiegObjID"))("bez").ToString
                    End If
                End If
            Next

            'Kontrolle, ob ein Benutzer Zugriff auf den Vertrag hat.
            Dim alDokLoeschen As ArrayList = New ArrayList
            For Each dr As DataRow In dt.Rows
                Try
                    ' Only documents of the module Personaldatenverwaltung are checked; the row
                    ' stays when at least one listed property id grants read access. "A,B,"
                    ' becomes "A" and "B"; an empty list yields one empty id.
                    If dr("providedname").ToString = "Personaldatenverwaltung" Then
                        Dim secAccessBlocked = True
                        Dim arrstrLiegID As String() = dr("liegids").ToString.TrimEnd(","c).Split(","c)
                        For Each LiegID In arrstrLiegID
                            Dim prvLiegProject As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(
                                            "Personaldatenverwaltung", LiegID)
                            'Wenn ein Rückgabewert vorhanden ist und das Lesen gestattet ist
                            If prvLiegProject IsNot Nothing AndAlso prvLiegProject.AllowRead Then
                                secAccessBlocked = False
                                Exit For
                            End If
                        Next
                        If secAccessBlocked Then
                            alDokLoeschen.Add(dr)
                        End If
                    End If
                Catch ex2 As Exception
                    ' Any exception during the check also drops the row.
                    alDokLoeschen.Add(dr)
                End Try
            Next

            For Each dr As DataRow In alDokLoeschen
                dt.Rows.Remove(dr)
            Next
            'Finale Prüfung, ob über: ds.Select('category in (1,2) and wid in (1,2)') DMS nicht zugewiesene Dokumente entfernt werden
            Dim drs As DataRow() = dt.Select("categoryid = 0 AND wid = 0")
            For Each dr As DataRow In drs
                dt.Rows.Remove(dr)
            Next


            Return dt
        Catch ex As Exception
            ' Errors here are logged through LogHandler instead of a message box, and the method
            ' then returns Nothing.
            LogHandler.ShowError(GetType(DBlayer), "Fehler beim Auslesen der Dokumente. " & ex.Message, ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the distinct module names from t_doc_cat, keeping only those whose inherited
    ''' security policy allows reading.
    ''' </summary>
    Public Shared Function GetModulRechteUser(ByVal ds As TORTERIODataSource) As DataTable
        Try
            Dim strQuery As String

            strQuery = ""
            strQuery += "select distinct providedname from t_doc_cat" & vbNewLine

            Dim dt As DataTable = ds.RunQuery(strQuery)
            'Kontrolle, ob ein Benutzer Zugriff auf Modul hat
            Dim alDokLoeschen As ArrayList = New ArrayList
            For Each dr As DataRow In dt.Rows
                ' A DBNull module name makes CStr throw, which ends in the Catch and returns
                ' Nothing.
                Dim prvProject As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(CStr(dr("ProvidedName")))
                'Wenn das Lesen nicht gestattet ist
                If Not prvProject.AllowRead Then
                    alDokLoeschen.Add(dr)
                End If
            Next
            For Each dr As DataRow In alDokLoeschen
                dt.Rows.Remove(dr)
            Next

            Return dt
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Rechte. " & ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads the document by the row's "id" value, points it at SourceFile as file data and writes
    ''' it back.
    ''' </summary>
    Public Shared Sub UploadDokument(dr As DataRow, plugin As PlugInManager, ByVal ds As TORTERIODataSource, SourceFile As String)
        Try
            Dim itemDoc As TORTERIO.BLL.Documents.Document = TORTERIO.BLL.FMDocuments.SelectDocument(ds, CInt(dr("id")))
            itemDoc.SourceFile = SourceFile
            itemDoc.DataType = TORTERIO.BLL.Documents.DocumentHelper.DocumentDataType.File
            TORTERIO.BLL.Documents.DocumentHelper.UpdateDocumentFileOrContent(itemDoc, ds)
        Catch ex As Exception
            ' Failures are logged and not rethrown, so the caller gets no signal that the upload
            ' did not happen.
            LogHandler.ShowError(GetType(DBlayer), "Fehler beim Upload der Dokumente " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Public Shared Function GetAlleNormen(ByVal ds As TORTERIODataSource) As DataTable
        Try
            Dim strQuery As String

            strQuery = "select *,' ... ' as Pfadauswahl" & vbNewLine
            strQuery += "From t_doc_Norm" & vbNewLine
            ' Pads nr and Teil with zeros and keeps the right ten characters, so numeric text
            ' sorts by value: "7" becomes "0000000007" and sorts before "0000000012".
            strQuery += "Order By Norm, Code, Right('000000000000' + nr,10),right('000000000000' + Teil,10)"

            Dim dt As DataTable = ds.RunQuery(strQuery)
            'Sortierbare Datumsspalte aus dem Ausgabedatum befüllen
            dt.Columns.Add("sortDatum", GetType(DateTime))
            For Each dr As DataRow In dt.Rows
                If IsDate(dr("ausgabedatum")) Then
                    dr("sortDatum") = dr("ausgabedatum")
                End If
            Next
            ' Accepting changes leaves every row Unchanged, so filling sortDatum is not seen as an
            ' edit.
            dt.AcceptChanges()

            Return dt
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Normen. " & ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    Public Shared Function DeleteNorm(ByVal ds As TORTERIODataSource, NormAutoid As Integer) As Boolean
        Try
            Dim strQuery As String

            ' The Integer id is concatenated directly; no parameter is used.
            strQuery = "delete from t_doc_Norm where autoid=" & NormAutoid

            ds.ExcecuteNonQuery(strQuery)
            ' True only means no exception occurred; it is also returned when no row had that
            ' autoid.
            Return True
        Catch ex As Exception
            MsgBox("Fehler beim Löschen einer Norm. " & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes every editable column of one norm row back, matched by its autoid, and stamps the
    ''' changing user and time.
    ''' </summary>
    Public Shared Sub UpdateNormen(ByVal ds As TORTERIODataSource, dr As DataRow)
        Try

            Dim insUp As New TORTERIO.BLL.InsertUpateManager(ds, "T_DOC_NORM")

            insUp.AddDataParameter("Norm", dr("norm"))
            insUp.AddDataParameter("code", dr("Code"))
            insUp.AddDataParameter("nr", dr("Nr"))
            insUp.AddDataParameter("Teil", dr("Teil"))
            insUp.AddDataParameter("HauptabschnittNr", dr("HauptabschnittNr"))
            insUp.AddDataParameter("zusaetze", dr("zusaetze"))
            insUp.AddDataParameter("haupttext", dr("Haupttext"))
            insUp.AddDataParameter("textteil", dr("textteil"))
            insUp.AddDataParameter("TextHauptabschnitt", dr("TextHauptabschnitt"))
            ' The edited date is taken from sortDatum, the typed column GetAlleNormen adds, not
            ' from the original ausgabedatum.
            insUp.AddDataParameter("Ausgabedatum", dr("sortdatum"))
            insUp.AddDataParameter("Form", dr("Form"))
            insUp.AddDataParameter("Sprache", dr("Sprache"))
            insUp.AddDataParameter("Archiv", dr("Archiv"))
            insUp.AddDataParameter("zusatz", dr("Zusatz"))
            insUp.AddDataParameter("Datei", dr("Datei"))
            insUp.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)
            insUp.AddDataParameter("chdat", Now)

            insUp.AddWhereParameter("autoid", dr("Autoid"))
            insUp.PerformUpdate()
        Catch ex As Exception
            MsgBox("Fehler beim Update einer Norm. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a norm with only its name and creator stamp; all other columns are not set here and
    ''' are edited later through UpdateNormen.
    ''' </summary>
    Public Shared Function InsertNorm(ByVal ds As TORTERIODataSource, Norm As String) As Boolean
        Try
            Dim insUp As New TORTERIO.BLL.InsertUpateManager(ds, "T_DOC_NORM")
            insUp.AddDataParameter("Norm", Norm)
            insUp.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
            insUp.AddDataParameter("crdat", Now)
            insUp.PerformInsert()

            Return True
        Catch ex As Exception
            MsgBox("Fehler beim Hinzufügen einer Norm. " & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
End Class
