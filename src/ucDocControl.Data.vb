' Loads the data behind the document control: the document grid, the keyword and document-type
' pick lists, the category tree (trv1), the property tree (trvLieg) and the menu and button states
' that depend on permissions. ReloadDaten is the shared entry point. It clears both trees, resets
' the grid filter, then calls LoadDaten, LoadBerechtigung, LoadTree and LoadTreeLiegenschaften in
' that order. Every method reads through the shared m_ds data source and gates by m_SecPolicy.
' Tree nodes carry their DataRow in Tag, and an added "unterscheidung" column records the node
' kind. Object nodes in trvLieg get a placeholder child that trvLieg_BeforeExpand replaces with
' categories and words on first expansion.
Imports DocServerLib.clsDocStructure
Imports DOX.Base.Common
Imports DOX.Base.Framework.Documents.Base

Imports DOX.Components
Imports DOX.FrameWork.Core.Integration
Imports DOX.FrameWork.Data.Core

Imports DOX.FrameWork.Core.File
Imports RKVView.BLL
Imports System.ComponentModel
Imports XMLStructure
Imports TORTERIO
Imports TORTERIO.RKVView.CommonUIControls
Imports TORTERIO.RKVView.CommonUIControls.Tools
Imports TORTERIO.RKVView.BLL
Imports TORTERIO.PropertyService
Imports OfficeOpenXml
Imports GarlaRen.DBlayer
Imports TORTERIO.BLL
Imports System.Linq

Partial Public Class ucDocControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Fetches every document, filtered by the inactive checkbox and the two combo texts, and binds
    ''' the result to dgDokumente. For users whose group level is above 100, it first drops
    ''' documents whose property the user may not read.
    ''' </summary>
    Private Sub LoadDatenLiegenschaft()
        Try
            Dim dt As DataTable

            dt = DBlayer.GetAlleDokumente(m_ds, m_ModulnamenBerechtigung, chkShowAuchInaktive.Checked, cmbSchlagwort.Text, cmbDokumentenArt.Text)
            'persönliche Liegenschaften werden aus der Liste entfernt, wenn sie nicht zugewiesen sind
            If m_SecPolicy.GroupLevel > 100 Then
                'Liste mit Rows, die später entfernt werden sollen
                Dim lista = New ArrayList()
                ' Rows to drop are only collected here, because removing rows from dt.Rows while
                ' the For Each enumerates it would break the enumeration.
                For Each row As DataRow In dt.Rows
                    'Liegenschaft ermitteln
                    Try
                        ' The inherited policy is resolved per document from its LIEGID. If the
                        ' lookup throws, the row is not added to the list and stays visible.
                        Dim secPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, row("LIEGID").ToString())
                        If Not secPolicy.AllowRead Then
                            lista.Add(row)
                        End If
                    Catch ex As Exception
                        'bei Fehler nichts machen
                    End Try
                Next
                ' Removal happens only after the scan has finished, one row at a time, from the
                ' collected list.
                For Each delRow As DataRow In lista
                    dt.Rows.Remove(delRow)
                Next
            End If


            DataGridViewServiceProvider.Fill(dgDokumente, dt)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds only the column layout of dgZugewiesene: five text columns plus a delete column. The
    ''' rows are bound later by LoadDatenProzessdokumente through DataSource.
    ''' </summary>
    Private Sub LoadStrukturZugewieseneProzessdokumente()
        Try
            FMCommon.AddTextboxColumnToDG(dgZugewiesene, "colDokname", "Dokumentenname", "bezeichnung", 10, 200, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZugewiesene, "colAZ", "AZ", "AZ", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZugewiesene, "colDatumVertrag", "Datum Vertrag", "datum_vertrag", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZugewiesene, "colDatumBeginn", "Datum Beginn", "Datum Beginn", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZugewiesene, "colDatumEnde", "Datum Ende", "Datum Ende", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddDeleteColumnToDG(dgZugewiesene)


        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim Laden der Struktur(Prozessdokumente) " & vbNewLine & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the documents assigned to ZugewieseneAutoID and does nothing when that ID is 0 or
    ''' negative. ZusaetzlicheIDs must hold at least two integers joined by "-". For example,
    ''' "1350-7" gives resourceID 1350 and ObjektcatID 7. Fewer parts or non-numeric text throws,
    ''' which the Catch reports.
    ''' </summary>
    Private Sub LoadDatenProzessdokumente()
        Try
            If ZugewieseneAutoID > 0 Then
                Dim ar As String() = ZusaetzlicheIDs.Split("-"c)
                Dim resourceID, ObjektcatID As Integer
                resourceID = CType(ar(0), Integer)
                ObjektcatID = CType(ar(1), Integer)
                '8.5.29 einheitliche Funktion in FMDocuments genutzt
                Dim dt As DataTable
                dt = FMDocuments.GetDokumenteZuweisung(m_ds, ZugewieseneAutoID, resourceID, ObjektcatID)
                dgZugewiesene.DataSource = dt
                ' Only resourceID 1350 and 1360 set a caption. Any other value leaves the label
                ' text as it was.
                If resourceID = 1350 Then
                    lbTextZugew.Text = "Zugewiesene Dokumente (Karteireiter Dokumente)"
                ElseIf resourceID = 1360 Then
                    lbTextZugew.Text = "Zugewiesene Verträge (Karteireiter Verträge)"
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim Laden der Daten " & vbNewLine & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Sets menu and button states from m_SecPolicy, m_SecPolicyNorm, a configuration setting and
    ''' the module mode. Items are enabled only when the group level is at most 100 and write access
    ''' is granted.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            If m_SecPolicy.GroupLevel <= 100 AndAlso m_SecPolicy.AllowWrite Then
                cmnSchlagwoerter.Enabled = True
                cmnSchlagwort2Edit.Enabled = True
                cmnUebernahme.Enabled = True

                'Button für die Dokumentenzuweisung aktivieren
                cmsZuweisung.Enabled = True

                'Button Kategorie hinzufügen , ändern,löschen aktivieren
                cmnuDokKat.Enabled = True
                cmnuKatEdit.Enabled = True
                'Button Dokumentenzuweisung 
                cmnZuweisungKat.Enabled = True
                'Button selektierte Dokumente in DB übertragen aktivieren
                cmnuSelDokIntoDB.Enabled = True
                cmnuDocBackup.Enabled = True
                cmnReportPersDoku.Enabled = True
                cmnReportZeitraumUpload.Enabled = True
            Else
                'Button für die Dokumentenzuweisung deaktivieren
                cmsZuweisung.Enabled = False
                'Button Dokumentenzuweisung deaktivieren
                cmnZuweisungKat.Enabled = False
                'Button selektierte Dokumente in DB übertragen deaktivieren
                cmnuSelDokIntoDB.Enabled = False
                cmnuDocBackup.Enabled = False
                cmnReportPersDoku.Enabled = False
                cmnReportZeitraumUpload.Enabled = False
            End If

            ' Users without write access lose the Verwaltung button and the edit column. This
            ' needs dgDokumente to already have a column named "colEdit", or the indexer fails and
            ' the Catch reports it.
            If m_SecPolicy.AllowWrite = False Then
                cmdVerwaltung.Enabled = False
                dgDokumente.Columns("colEdit").Visible = False
            End If

            ' Any norm group level below 9999 shows the Normen button.
            If m_SecPolicyNorm.GroupLevel < 9999 Then
                cmdNormen.Visible = True
            Else
                cmdNormen.Visible = False
            End If

            ' The setting defaults to False, so the category assignment item stays hidden unless
            ' the database mode is configured.
            If PropertyService.Get("RKVView.Documents.UseDatabase", False) = True Then
                cmnZuweisungKat.Visible = True
            Else
                cmnZuweisungKat.Visible = False
            End If

            ' The document management mode collapses the lower panel with the assigned documents,
            ' and the process document mode shows it. Other modes leave the panel unchanged.
            If m_EnumMod = EnumModulDocUebersicht.Dokumentenmanagent Then
                SplitContainer2.Panel2Collapsed = True
            ElseIf m_EnumMod = EnumModulDocUebersicht.Prozessdokumente Then
                SplitContainer2.Panel2Collapsed = False
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Laden der Berechtigung " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills four combos. The two filter combos get "Bitte wählen" as their first row, and the two
    ''' toolstrip combos get "Einträge löschen".
    ''' </summary>
    Private Sub LoadSchlagwort_Dokumentenart()
        'Schlagwort 1 für das Dokument (mehrere je Dokument)
        Try
            Dim dt As DataTable
            Dim cmb As ComboBox

            'Suchlisten laden
            dt = FMDocuments.GetAlleSchlagwortdefinitionen(m_ds, "Schlagwort")
            FMCommon.InsertLeerzeileToDatatable(dt, "autoid", "Schlagwort", "Bitte wählen")
            cmbSchlagwort.DisplayMember = "Schlagwort"
            cmbSchlagwort.ValueMember = "autoid"
            cmbSchlagwort.DataSource = dt

            'Schlagwort 1 Liste (handeln)
            dt = FMDocuments.GetAlleSchlagwortdefinitionen(m_ds, "Schlagwort")
            FMCommon.InsertLeerzeileToDatatable(dt, "autoid", "Schlagwort", "Einträge löschen")
            cmb = ToolStripCMBSchlagwort.ComboBox
            ' Gives the combo hosted in the toolstrip this control's BindingContext so that
            ' binding to DataSource fills its items.
            cmb.BindingContext = BindingContext
            cmb.DisplayMember = "Schlagwort"
            cmb.ValueMember = "autoid"
            cmb.DataSource = dt

            'Schlagwort 2 für das Dokument (nur ein Wert je Dokument)
            dt = FMDocuments.GetAlleSchlagwortdefinitionen(m_ds, "Schlagwort2")
            FMCommon.InsertLeerzeileToDatatable(dt, "autoid", "Schlagwort", "Bitte wählen")
            cmbDokumentenArt.DisplayMember = "Schlagwort"
            cmbDokumentenArt.ValueMember = "autoid"
            cmbDokumentenArt.DataSource = dt

            'Schlagwort 2 Liste (handeln)
            dt = FMDocuments.GetAlleSchlagwortdefinitionen(m_ds, "Schlagwort2")
            FMCommon.InsertLeerzeileToDatatable(dt, "autoid", "Schlagwort", "Einträge löschen")
            cmb = ToolStripCMBDokumentenart.ComboBox
            cmb.BindingContext = BindingContext
            cmb.DisplayMember = "Schlagwort"
            cmb.ValueMember = "autoid"
            cmb.DataSource = dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucDocControl), "Fehler beim Befüllen der Schlagwort/Dokumentenart " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters because the three loaders after LoadDaten fill structures whose contents
    ''' were cleared just before.
    ''' </summary>
    Private Sub ReloadDaten()
        'Das Neuladen der Daten wurde ausgelagert, damit es irgendwo gerufen werden kann, z.B. nach einem Refresh
        Try
            ' Removes only the children, so each tree must already contain a root node at index 0,
            ' which the loaders then fill.
            trv1.Nodes(0).Nodes.Clear()
            trvLieg.Nodes(0).Nodes.Clear()

            'Filter zurücksetzen, sonst "funktionieren" die Tabs nicht
            tbFilter.ManualFilter = ""
            LoadDaten()
            LoadBerechtigung()
            LoadTree()
            LoadTreeLiegenschaften()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Reload der Daten" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The reload button rebuilds the grid, permissions and both trees through ReloadDaten.
    ''' </summary>
    Private Sub cmdReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReload.Click
        ReloadDaten()
    End Sub
    ''' <summary>
    ''' Builds the category tree for the module. The loop runs only when m_ModulnamenBerechtigung is
    ''' not empty. Under each category, a word appears only if T_DOC_EXT has at least one entry for
    ''' that category and word pair. Categories left without any word are then removed.
    ''' </summary>
    Private Sub LoadTree()
        Try
            'Für das DocMan den Karteireiter 1 füllen
            If m_ModulnamenBerechtigung <> String.Empty Then
                Dim dt = GetDokumentenKategorien(m_ds, m_ModulnamenBerechtigung, False)
                ' Groups by category and word, so each pair appears once as "categoryid_wid". For
                ' example, category 5 with word 12 gives "5_12".
                Dim dtExt = m_ds.RunQuery("select convert(nvarchar(100),categoryid) + '_' +  convert(nvarchar(100),wid) as CatWIDKey from T_DOC_EXT group by  categoryid,WID")
                ' The HashSet lets every word in the nested loops be checked against the existing
                ' pairs without querying again.
                Dim keySet = New HashSet(Of String)()
                For Each row As Object In dtExt.Rows
                    keySet.Add(row("CatWIDKey"))
                Next
                For Each row As DataRow In dt.Rows
                    Dim kategorieNode = New TreeNode()
                    kategorieNode.Text = CType(row("category"), String)
                    row("unterscheidung") = "DocCat"
                    kategorieNode.Tag = row

                    ' Category IDs up to 100 keep the default image. Higher IDs get image 34,
                    ' which the comment marks as norm categories.
                    If (row("categoryid") <= 100) Then
                    Else
                        'Icon für Normkategorie
                        kategorieNode.ImageIndex = 34
                    End If

                    Dim wordDt = GetDokumentenWord(m_ds, row("categoryid"))
                    For Each wordRow As DataRow In wordDt.Rows
                        ' This key must be built exactly like the CatWIDKey expression in the
                        ' query above, or no word would match.
                        Dim key = row("categoryid").ToString() + "_" + wordRow("wid").ToString()
                        If (keySet.Contains(key)) Then
                            Dim wordNode = New TreeNode()
                            wordNode.Text = CType(wordRow("word"), String)

                            wordRow("unterscheidung") = "Word"
                            wordNode.Tag = wordRow

                            If (row("categoryid") <= 100) Then
                            Else
                                wordNode.ImageIndex = 34
                            End If
                            kategorieNode.Nodes.Add(wordNode)
                        End If
                    Next

                    trv1.Nodes(0).Nodes.Add(kategorieNode)
                Next
                trv1.Nodes(0).Expand()
                'Den Baum aufräumen
                Dim lista = New ArrayList()
                For Each node As TreeNode In trv1.Nodes(0).Nodes
                    If node.Nodes.Count = 0 Then
                        lista.Add(node)
                        'leere Unterknoten achtung rekursiv
                        LeereKnotenEntfernen(node.Nodes)
                    End If
                Next

                For Each node As TreeNode In lista
                    node.Remove()
                Next
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Befüllen des Trees " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the property tree with four levels: root, object type, property and object.
    ''' Properties are filtered by read permission in the same way as in LoadDatenLiegenschaft.
    ''' Objects are attached by matching liegid against a table of all objects.
    ''' </summary>
    Private Sub LoadTreeLiegenschaften()
        Try
            'Objekttyp abholen
            Dim dt = FMLiegenschaftsLayer.GetObjekttypenDistinct(m_ds)
            ' The column is added so that each row stored in a node's Tag can carry its kind
            ' marker, here "Objekttyp".
            dt.Columns.Add("Unterscheidung")
            For Each row As DataRow In dt.Rows
                row("unterscheidung") = "Objekttyp"
                Dim trvKnotenObjekttyp As TreeNode

                'Knoten für den Objekttyp anlegen und befüllen
                trvKnotenObjekttyp = New TreeNode()

                trvKnotenObjekttyp.Text = CType(row("objekttyp"), String)
                trvKnotenObjekttyp.Tag = row
                trvKnotenObjekttyp.SelectedImageIndex = 23
                trvKnotenObjekttyp.ImageIndex = 23
                'Liegenschaften je Objekttyp abholen
                Dim dtLieg = FMLiegenschaftsLayer.GetAlleLiegenschaftenByObjekttyp(m_ds, row("objekttyp"))
                'begrenzen auf zugewiesene Liegenschaften
                If m_SecPolicy.GroupLevel > 100 Then
                    'Liste mit Rows, die später entfernt werden sollen
                    Dim lista = New ArrayList()
                    For Each rowLieg As DataRow In dtLieg.Rows
                        'Liegenschaft ermitteln
                        Try
                            Dim secPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, rowLieg("LIEGID").ToString())
                            If Not secPolicy.AllowRead Then
                                lista.Add(rowLieg)
                            End If
                        Catch ex As Exception
                            'bei Fehler nichts machen
                        End Try
                    Next
                    For Each delRow As DataRow In lista
                        dtLieg.Rows.Remove(delRow)
                    Next
                End If
                ' The column is added only after filtering. The rows that remain are then marked
                ' "Liegenschaft" below.
                dtLieg.Columns.Add("unterscheidung")

                Dim dtObjekte = FMObjektLayer.GetAlleObjekteMitLiegenschaften(m_ds, String.Empty)
                dtObjekte.Columns.Add("unterscheidung")

                For Each rowLieg As DataRow In dtLieg.Rows
                    rowLieg("unterscheidung") = "Liegenschaft"
                    Dim trvKnotenLiegenschaft As TreeNode
                    trvKnotenLiegenschaft = New TreeNode()
                    trvKnotenLiegenschaft.Text = rowLieg("wirtschaftskoerper") & " - " & rowLieg("strasse").ToString
                    trvKnotenLiegenschaft.Tag = rowLieg
                    trvKnotenLiegenschaft.SelectedImageIndex = 21
                    trvKnotenLiegenschaft.ImageIndex = 21

                    ' Selects the rows of dtObjekte whose liegid equals the property's liegid. The
                    ' comparison runs on the untyped column values.
                    Dim objekte = From objectRow In dtObjekte.Rows Select datRow = CType(objectRow, DataRow) Where datRow("liegid") = rowLieg("liegid")
                    For Each objektRow In objekte.ToList
                        objektRow("unterscheidung") = "Objekt"
                        Dim trvKnotenObjekte As New TreeNode
                        Dim objektText As String = "kein Objekt angelegt"
                        ' An object row without a name (DBNull) is shown as "kein Objekt
                        ' angelegt".
                        If Not IsDBNull(objektRow("objektbezeichnung")) Then
                            objektText = objektRow("objektbezeichnung")
                        End If
                        trvKnotenObjekte.SelectedImageIndex = 3
                        trvKnotenObjekte.ImageIndex = 3
                        trvKnotenObjekte.Text = objektText
                        trvKnotenObjekte.Name = objektText
                        trvKnotenObjekte.Tag = objektRow
                        ' The placeholder child makes the TreeView show an expand sign without
                        ' loading anything yet. trvLieg_BeforeExpand recognises it by its String
                        ' Tag "dummy".
                        Dim dummy = New TreeNode
                        dummy.Text = "Leereintrag"
                        dummy.Name = "dummy"
                        dummy.Tag = "dummy"
                        'Den dummy an alle Objekte hängen
                        trvKnotenObjekte.Nodes.Add(dummy)
                        trvKnotenLiegenschaft.Nodes.Add(trvKnotenObjekte)
                    Next
                    trvKnotenObjekttyp.Nodes.Add(trvKnotenLiegenschaft)
                Next
                trvLieg.Nodes(0).Nodes.Add(trvKnotenObjekttyp)
            Next
            trvLieg.Nodes(0).Expand()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Laden der Dokumente(Liegenschaft) " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the collection recursively. Nodes with children are searched deeper, and nodes without
    ''' children are collected and removed after the loop. Errors are shown in a message box rather
    ''' than logged.
    ''' </summary>
    Private Sub LeereKnotenEntfernen(ByVal trv As TreeNodeCollection)
        Try
            Dim lista = New ArrayList()
            For Each node As TreeNode In trv
                If node.Nodes.Count > 0 Then
                    LeereKnotenEntfernen(node.Nodes)
                Else
                    lista.Add(node)
                    'leere Unterknoten achtung rekursiv
                    LeereKnotenEntfernen(node.Nodes)
                End If
            Next
            For Each node As TreeNode In lista
                trv1.Nodes.Remove(node)
            Next
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the categories and words for an object node when it is expanded for the first time,
    ''' which keeps the initial tree small.
    ''' </summary>
    Private Sub trvLieg_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles trvLieg.BeforeExpand
        Try
            'aus Performancegründen Unterpunkte nur dann abholen, wenn Node auch aufgeklappt wird(Des Weiteren beginnt die Performancehölle bei >250 Knoten)
            If e.Node.Level = 3 Then
                ' The String type test comes first, and AndAlso skips the comparison for DataRow
                ' tags. Once the placeholder has been removed this condition is false, so loading
                ' happens only once per node.
                If TypeOf e.Node.Nodes(0).Tag Is String AndAlso e.Node.Nodes(0).Tag = "dummy" Then
                    'Platzhalterknoten entfernen
                    e.Node.Nodes(0).Remove()
                    ' The object row carries the liegid used for the lookups. Its first six
                    ' characters select the categories, so a shorter liegid makes Substring throw,
                    ' and the Catch reports it.
                    Dim rowlieg As DataRow = CType(e.Node.Tag, DataRow)
                    'Knoten anlegen
                    Dim dtKat = GetDokumentkategorienByLiegID(m_ds, rowlieg("liegid").ToString.Substring(0, 6))
                    dtKat.Columns.Add("unterscheidung")
                    For Each row1 As DataRow In dtKat.Rows
                        row1("unterscheidung") = "Kategorie"
                        Dim trvKnotenKategorie As New TreeNode
                        trvKnotenKategorie.Text = CType(row1("category"), String)
                        'Symbol Kategorie ,Kategorie S. 32
                        trvKnotenKategorie.SelectedImageIndex = 33
                        ' Category IDs up to 100 use image 32, and higher ones use image 34. Both
                        ' use image 33 when selected.
                        If row1("categoryid") <= 100 Then
                            trvKnotenKategorie.ImageIndex = 32
                        Else
                            'Symbol für Normkategorie
                            trvKnotenKategorie.ImageIndex = 34
                        End If
                        trvKnotenKategorie.Tag = row1

                        Dim strSQL As String = ""
                        ' The first query part takes words from documents whose RKV_ID starts with
                        ' the property's liegid within the current category. Quotes in the liegid
                        ' are doubled, and categoryid is passed through CInt before being
                        ' concatenated.
                        strSQL += "select distinct ext.wid,wcat.word,ext.categoryid from T_DOC_EXT  ext" & vbNewLine
                        strSQL += "left join T_DOC_WORDTOCAT wcat on ext.WID = wcat.WID and ext.CategoryID = wcat.CategoryID" & vbNewLine
                        strSQL += "where LEFT(RKV_ID,6) = '" & rowlieg("liegid").ToString().Replace("'", "''") & "'" & vbNewLine
                        strSQL += "and ext.CategoryID =" & CInt(row1("categoryid")) & vbNewLine
                        'Prozessdokumente
                        strSQL += "union  select distinct ext.wid,wcat.word,ext.categoryid   from ixDoc " & vbNewLine
                        strSQL += "left join torterio_dox.PIDX as p on p.hid = left(ixdoc.hid,len(p.hid)) " & vbNewLine
                        strSQL += "left join t_doc_ext ext on ext.DocID = ixdoc.id" & vbNewLine
                        strSQL += "left join T_DOC_CAT cat on cat.CategoryID = ext.CategoryID" & vbNewLine
                        strSQL += "left join T_DOC_WORDTOCAT wcat on wcat.WID = ext.WID and ext.CategoryID = wcat.CategoryID" & vbNewLine
                        strSQL += "where ixDoc.RKV = 'HID' and not p.RKV_ID is null" & vbNewLine
                        strSQL += "and p.STATE = 10 and left(p.RKV_ID,6)='" & rowlieg("liegid").ToString().Replace("'", "''") & "'" & vbNewLine
                        strSQL += "and ext.CategoryID =" & CInt(row1("categoryid")) & vbNewLine
                        strSQL += " order by Word" & vbNewLine
                        ' The "unterscheidung" column is added to the result so that each word
                        ' node's Tag row carries the "Word" marker.
                        Dim dtWords = m_ds.RunQuery(strSQL)
                        dtWords.Columns.Add("unterscheidung")
                        For Each row2 As DataRow In dtWords.Rows
                            row2("unterscheidung") = "Word"
                            Dim trvKnotenword As New TreeNode
                            trvKnotenword.Text = row2("word").ToString
                            trvKnotenword.Tag = row2
                            'Symbol Kategorie ,word
                            trvKnotenword.SelectedImageIndex = 33
                            If row2("categoryid") <= 100 Then
                                trvKnotenword.ImageIndex = 32
                            Else
                                'Symbol für Normkategorie
                                trvKnotenword.ImageIndex = 34
                            End If
                            trvKnotenKategorie.Nodes.Add(trvKnotenword)
                        Next

                        e.Node.Nodes.Add(trvKnotenKategorie)
                    Next
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Hinzufügen der Knoten " & ex.Message, ex)
        End Try
    End Sub

End Class
