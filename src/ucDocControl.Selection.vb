' Drives the document grid dgDokumente from two tree views and from clicks in its cells. Each tree
' handler reads the DataRow kept in the selected node's Tag, builds a filter from it and, in
' trvLieg, from ancestor nodes, and applies it to the DefaultView of the DataTable bound to the
' grid. It then copies the filter into tbFilter.ManualFilter, writes the row count to lbAnzahl,
' and stores the view filter in m_RowfilterTree. Columns whose value the filter fixes are hidden.
' Cell clicks are dispatched by column name to open a document, edit it in FDoc and merge the
' reloaded rows back, track checked rows in m_selDocuments, or assign a document to a process.
' Every handler assumes the grid's DataSource is a DataTable and passes any exception to
' LogHandler.ShowError.
Partial Public Class ucDocControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handles only node rows whose unterscheidung is "DocCat" or "Word". For any other value the
    ''' view keeps its previous RowFilter, and that filter is what gets stored in m_RowfilterTree.
    ''' </summary>
    Private Sub trv1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv1.AfterSelect
        Try

            ' Both columns are shown first, so columns hidden by an earlier selection do not stay
            ' hidden. Each branch below then hides only the columns its filter fixes.
            Me.dgDokumente.Columns("colCategory").Visible = True
            Me.dgDokumente.Columns("colWord").Visible = True
            Dim myNode As TreeNode
            Dim myDirRow As DataRow
            myNode = trv1.SelectedNode
            ' A node without a row in Tag takes the Else path and clears the filter.
            myDirRow = myNode.Tag
            If myDirRow IsNot Nothing Then
                ' Filtering the table's DefaultView changes what the grid shows without changing
                ' the table. If DataSource is not a DataTable, the cast throws and the Catch
                ' reports it.
                Dim myView As DataView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                If myDirRow("unterscheidung") = "DocCat" Then
                    Me.dgDokumente.Columns("colCategory").Visible = False
                    ' For category "A" the view filter is "category='A'". The ManualFilter set two
                    ' lines below also adds the node's categoryID, so the two filters differ.
                    myView.RowFilter = "category='" & myDirRow("category") & "'"
                    lbAnzahl.Text = "Anzahl: " & myView.Count
                    tbFilter.ManualFilter = "category='" & myDirRow("category") & "' and categoryid='" & myDirRow("categoryID") & "'"
                    ' Lets the grid and the count label repaint before the handler finishes.
                    Application.DoEvents()
                ElseIf myDirRow("unterscheidung") = "Word" Then
                    Me.dgDokumente.Columns("colCategory").Visible = False
                    Me.dgDokumente.Columns("colWord").Visible = False
                    myView.RowFilter = "category='" & myDirRow("category") & "' and word='" & myDirRow("word") & "'"
                    lbAnzahl.Text = "Anzahl: " & myView.Count
                    tbFilter.ManualFilter = "category='" & myDirRow("category") & "' and word='" & myDirRow("word") & "' and categoryid='" & myDirRow("categoryID") & "'"
                    Application.DoEvents()
                End If
                ' Keeps the filter the tree applied so it can be read after the view changes.
                m_RowfilterTree = myView.RowFilter
            Else
                Dim myView As DataView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                myView.RowFilter = ""
                lbAnzahl.Text = "Anzahl: " & myView.Count
                tbFilter.ManualFilter = ""
                m_RowfilterTree = myView.RowFilter
                Application.DoEvents()
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), " " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Judging by how far the ancestor lookups reach, the tree levels run Objekttyp, Liegenschaft,
    ''' Objekt, Kategorie, Word. Every path that does not throw ends by adding the excluded-category
    ''' clause.
    ''' </summary>
    Private Sub trvLieg_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvLieg.AfterSelect
        Try


            Dim myView As DataView

            ' Each column is checked before it is shown, because the grid may not contain it.
            If Me.dgDokumente.Columns.Contains("ColObjekttyp") Then
                Me.dgDokumente.Columns("ColObjekttyp").Visible = True
            End If
            If Me.dgDokumente.Columns.Contains("colWirtschaftskoerper") Then
                Me.dgDokumente.Columns("colWirtschaftskoerper").Visible = True
            End If
            If Me.dgDokumente.Columns.Contains("colCategory") Then
                Me.dgDokumente.Columns("colCategory").Visible = True
            End If
            If Me.dgDokumente.Columns.Contains("colWord") Then
                Me.dgDokumente.Columns("colWord").Visible = True
            End If
            If Me.dgDokumente.Columns.Contains("colObjektbez") Then
                Me.dgDokumente.Columns("colObjektbez").Visible = True
            End If
            Dim myNode As TreeNode
            Dim myDirRow As DataRow
            myNode = trvLieg.SelectedNode
            myDirRow = myNode.Tag
            If myDirRow IsNot Nothing Then

                If myDirRow("unterscheidung") = "Objekttyp" Then
                    Me.dgDokumente.Columns("ColObjekttyp").Visible = False
                    myView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                    myView.RowFilter = "objekttyp='" & myDirRow("objekttyp") & "'"
                    lbAnzahl.Text = "Anzahl: " & myView.Count
                    tbFilter.ManualFilter = "objekttyp='" & myDirRow("objekttyp") & "'"
                    m_RowfilterTree = myView.RowFilter
                    Application.DoEvents()
                ElseIf myDirRow("unterscheidung") = "Liegenschaft" Then
                    Me.dgDokumente.Columns("ColObjekttyp").Visible = False
                    Me.dgDokumente.Columns("colWirtschaftskoerper").Visible = False
                    myView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                    ' Example: objekttyp "T" and wirtschaftskoerper "W" give "objekttyp='T' and
                    ' wirtschaftskoerper='W'".
                    myView.RowFilter = "objekttyp='" & myDirRow("objekttyp") & "' and wirtschaftskoerper='" & myDirRow("wirtschaftskoerper") & "'"
                    lbAnzahl.Text = "Anzahl: " & myView.Count
                    tbFilter.ManualFilter = "objekttyp='" & myDirRow("objekttyp") & "' and  wirtschaftskoerper='" & myDirRow("wirtschaftskoerper") & "'"
                    m_RowfilterTree = myView.RowFilter
                    Application.DoEvents()
                ElseIf myDirRow("unterscheidung") = "Objekt" Then
                    If Me.dgDokumente.Columns.Contains("ColObjekttyp") Then
                        Me.dgDokumente.Columns("ColObjekttyp").Visible = False
                    End If
                    If Me.dgDokumente.Columns.Contains("colWirtschaftskoerper") Then
                        Me.dgDokumente.Columns("colWirtschaftskoerper").Visible = False
                    End If
                    If Me.dgDokumente.Columns.Contains("colObjektbez") Then
                        Me.dgDokumente.Columns("colObjektbez").Visible = False
                    End If

                    myView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                    ' The grid column objektbez is matched against the row field
                    ' objektbezeichnung; the field names differ.
                    myView.RowFilter = "objekttyp='" & myDirRow("objekttyp") & "' and wirtschaftskoerper='" & myDirRow("wirtschaftskoerper") & "'  and objektbez='" & myDirRow("objektbezeichnung") & "'"
                    lbAnzahl.Text = "Anzahl: " & myView.Count
                    tbFilter.ManualFilter = "objekttyp='" & myDirRow("objekttyp") & "' and  wirtschaftskoerper='" & myDirRow("wirtschaftskoerper") & "' and objektbez='" & myDirRow("objektbezeichnung") & "'"
                    m_RowfilterTree = myView.RowFilter
                    Application.DoEvents()
                ElseIf myDirRow("unterscheidung") = "Kategorie" Then
                    If Me.dgDokumente.Columns.Contains("ColObjekttyp") Then
                        Me.dgDokumente.Columns("ColObjekttyp").Visible = False
                    End If
                    If Me.dgDokumente.Columns.Contains("colWirtschaftskoerper") Then
                        Me.dgDokumente.Columns("colWirtschaftskoerper").Visible = False
                    End If
                    If Me.dgDokumente.Columns.Contains("colCategory") Then
                        Me.dgDokumente.Columns("colCategory").Visible = False
                    End If

                    myView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                    ' The category node's own row gives only category and categoryid. Objekttyp is
                    ' the text of the node three levels up, and wirtschaftskoerper comes from the
                    ' parent object node's row. So the node must sit exactly three levels below an
                    ' object-type node whose text equals the objekttyp value.
                    myView.RowFilter = "objekttyp='" & myNode.Parent.Parent.Parent.Text & "' and wirtschaftskoerper='" & myNode.Parent.Tag("wirtschaftskoerper") & "' and category='" & myDirRow("category") & "' and categoryid='" & myDirRow("categoryid") & "'"
                    lbAnzahl.Text = "Anzahl: " & myView.Count
                    tbFilter.ManualFilter = "objekttyp='" & myNode.Parent.Parent.Parent.Text & "' and wirtschaftskoerper='" & myNode.Parent.Tag("wirtschaftskoerper") & "' and category='" & myDirRow("category") & "' and categoryid='" & myDirRow("categoryid") & "'"
                    m_RowfilterTree = myView.RowFilter
                    Application.DoEvents()
                ElseIf myDirRow("unterscheidung") = "Word" Then
                    If Me.dgDokumente.Columns.Contains("ColObjekttyp") Then
                        Me.dgDokumente.Columns("ColObjekttyp").Visible = False
                    End If
                    If Me.dgDokumente.Columns.Contains("colWirtschaftskoerper") Then
                        Me.dgDokumente.Columns("colWirtschaftskoerper").Visible = False
                    End If
                    If Me.dgDokumente.Columns.Contains("colCategory") Then
                        Me.dgDokumente.Columns("colCategory").Visible = False
                    End If
                    If Me.dgDokumente.Columns.Contains("colWord") Then
                        Me.dgDokumente.Columns("colWord").Visible = False
                    End If

                    myView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                    ' A keyword node reads wirtschaftskoerper from the grandparent's Tag row and
                    ' the category from the parent's Tag row. The object type comes from the
                    ' text of the object type node, four levels up.
                    myView.RowFilter = "objekttyp='" & myNode.Parent.Parent.Parent.Parent.Text & "' and wirtschaftskoerper='" & myNode.Parent.Parent.Tag("wirtschaftskoerper") & "' and category='" & myNode.Parent.Tag("category") & "' and word='" & myDirRow("word") & "'  and categoryid='" & myDirRow("categoryid") & "'"
                    lbAnzahl.Text = "Anzahl: " & myView.Count
                    tbFilter.ManualFilter = "objekttyp='" & myNode.Parent.Parent.Parent.Parent.Text & "' and wirtschaftskoerper='" & myNode.Parent.Parent.Tag("wirtschaftskoerper") & "' and category='" & myNode.Parent.Tag("category") & "' and word='" & myDirRow("word") & "'  and categoryid='" & myDirRow("categoryid") & "'"
                    m_RowfilterTree = myView.RowFilter
                    Application.DoEvents()
                End If
            Else
                ' A node without a row removes the tree filter. Only the exclusion clause added
                ' after this block remains.
                myView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
                myView.RowFilter = ""
                lbAnzahl.Text = "Anzahl: " & myView.Count
                tbFilter.ManualFilter = ""
                Application.DoEvents()
                m_RowfilterTree = myView.RowFilter
            End If
            myView = CType(Me.dgDokumente.DataSource, DataTable).DefaultView
            ' TrimStart removes any leading characters from the set space, a, n, d, not the
            ' literal word. Example: with an empty filter, " and (categoryid not in (...))"
            ' becomes "(categoryid not in (...))". A filter starting with "objekttyp" is left
            ' unchanged, because 'o' is not in the set.
            myView.RowFilter = (myView.RowFilter & " and (categoryid not in (" & Documents.DocumentHelper.ExcludedCatIdsString & "))").TrimStart(" and ".ToCharArray)
            lbAnzahl.Text = "Anzahl: " & myView.Count
            tbFilter.ManualFilter = (tbFilter.ManualFilter & " and (categoryid not in (" & Documents.DocumentHelper.ExcludedCatIdsString & "))").TrimStart(" and ".ToCharArray)
            ' Overwrites the value stored in the branches above, so m_RowfilterTree ends up
            ' including the exclusion clause.
            m_RowfilterTree = myView.RowFilter
            Application.DoEvents()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), " " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Das übergibt einfach nur andere Parameter
    ''' </summary>
    Sub dgDokumenteClickCell(sender As Object, e As DataGridViewCellEventArgs)
        ' Runs the same column dispatch as a real grid click for any caller that has cell event
        ' arguments.
        dgDokumente_CellContentClick(sender, e)
    End Sub

    Private Sub dgDokumente_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDokumente.CellContentClick
        Dim dRow As DataRowView
        Try
            ' Clicks on header cells carry index -1 and are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                ' The grid is bound to a DataTable, so each row's bound item is a DataRowView.
                dRow = CType(Me.dgDokumente.Rows(e.RowIndex).DataBoundItem, DataRowView)
                If Me.dgDokumente.Columns(e.ColumnIndex).Name = "colDocName" Then
                    Documents.DocumentHelper.OpenDocument(dRow("docid"), m_ds)

                ElseIf Me.dgDokumente.Columns(e.ColumnIndex).Name = "colEdit" Then
                    ' The dialog is given the row's category, wid and rkv_id, plus the write
                    ' permission from m_SecPolicy.
                    Dim _FDoc As New TORTERIO.BLL.DRARALIO.FDoc(m_ds, m_PluginManager, dRow("categoryid"), dRow.Item("wid"), dRow.Item("rkv_id"), m_SecPolicy.AllowWrite)

                    ' Each document-server setting is read by key, with a default value supplied
                    ' alongside it.
                    _FDoc.DocServerPath = PropertyService.Get(Of String)("RKVView.Documents.DocServerPath", "L:\RKVView_Dokumente")
                    _FDoc.DocServerVerifyPath = PropertyService.Get(Of String)("RKVView.Documents.DocServerVerifyPath", "L:\RKVView_Dokumente\Verify")
                    _FDoc.DocServerTimeOut = PropertyService.Get(Of Integer)("RKVView.Documents.Timeout", 120)
                    _FDoc.DocServerUse = PropertyService.Get(Of Boolean)("RKVView.Documents.UseDocServer", True)
                    ' Categories up to 100 get the add-link option: 100 shows it, 101 does not.
                    If dRow("categoryid") <= 100 Then
                        _FDoc.ShowAddLink = True
                    Else
                        _FDoc.ShowAddLink = False
                    End If
                    _FDoc.ShowEntfernenColumn = m_SecPolicy.AllowWrite
                    _FDoc.SelectedDokID = dRow.Item("docID")
                    ' Attaches a Dokumentenlaufzeit for this document, built with the current
                    ' year.
                    Dim _DokLZ As New Dokumentenlaufzeit(m_ds, True, CInt(dRow.Item("docID")), CStr(dRow.Item("rkv_id")), "Dokumente", "AnzeigeDokumente", Now.Year, False)
                    _FDoc.DokLaufzeit = _DokLZ
                    _FDoc.ShowDialog()
                    ' After OK, the documents for the same rkv_id, category and wid are reloaded
                    ' and merged into the bound table instead of reloading the whole grid.
                    If _FDoc.DialogResult = Windows.Forms.DialogResult.OK Then
                        'es kann sein, dass sich Texte geändert haben
                        Dim dT As DataTable = FMDocuments.GetAlleDokumente(m_ds, dRow.Item("rkv_id"), dRow.Item("categoryid"), dRow.Item("wid"))
                        ' Both dictionaries hold the same reloaded rows. diInfo stays complete for
                        ' lookups, while diDict shrinks to the rows not yet in the grid.
                        ' Dictionary.Add throws if the reload returns a duplicate DocID.
                        Dim diInfo As New Dictionary(Of Integer, DataRow)
                        Dim diDict As New Dictionary(Of Integer, DataRow)
                        Dim arrForDeleting As New ArrayList
                        For Each dr As DataRow In dT.Rows
                            diInfo.Add(dr("DocID"), dr)
                            diDict.Add(dr("docid"), dr)
                        Next
                        Dim dtDok As DataTable = CType(dgDokumente.DataSource, DataTable)
                        'Bestehende Zeilen verarbeiten
                        For Each dRowExist As DataRow In dtDok.Rows
                            ' Removing a key that is absent just returns False. Example: reloaded
                            ' ids 1, 2, 3 and grid ids 1, 2 leave only 3 in diDict, and that row
                            ' is imported below.
                            diDict.Remove(dRowExist("docid"))
                            If diInfo.ContainsKey(dRowExist("docid")) Then
                                ' Only these four text fields are refreshed; other fields of
                                ' existing rows keep their old values.
                                dRowExist("bezeichnung") = diInfo(dRowExist("docid")).Item("bezeichnung")
                                dRowExist("firma") = diInfo(dRowExist("docid")).Item("firma")
                                dRowExist("schlagwoerter") = diInfo(dRowExist("docid")).Item("schlagwoerter")
                                dRowExist("schlagwoerter2") = diInfo(dRowExist("docid")).Item("schlagwoerter2")
                            End If
                            ' Rows removed in the dialog are collected here rather than deleted,
                            ' because changing dtDok.Rows while looping over it would throw.
                            If _FDoc.RemovedDokIDs.Contains(dRowExist("docid")) Then
                                arrForDeleting.Add(dRowExist)
                            End If

                        Next
                        'Neue Zeilen hinzufügen
                        If diDict.Count > 0 Then
                            Dim oRow As DataRow
                            For Each de As KeyValuePair(Of Integer, DataRow) In diDict
                                oRow = de.Value
                                ' ImportRow copies the row, since a DataRow that belongs to dT
                                ' cannot be added directly to dtDok.
                                dtDok.ImportRow(oRow)
                            Next
                        End If
                        'Gelöschte Zeilen entfernen
                        For Each de As DataRow In arrForDeleting
                            dtDok.Rows.Remove(de)
                        Next
                        ' Marks the merged edits and imported rows as unchanged, so the table
                        ' carries no pending changes.
                        dtDok.AcceptChanges()
                        dgDokumente.DataSource = dtDok
                    End If
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here.
                    _FDoc.Dispose()
                    _FDoc = Nothing
                ElseIf Me.dgDokumente.Columns(e.ColumnIndex).Name = "colChk" Then
                    Dim iSelDokID As Integer = dRow.Item("docid")
                    ' EditedFormattedValue gives the checkbox state including the click that is
                    ' still pending. The cell's Value still holds the state from before the click.
                    If dgDokumente.Rows(e.RowIndex).Cells(e.ColumnIndex).EditedFormattedValue Then
                        m_selDocuments.Add(iSelDokID)
                    Else
                        m_selDocuments.Remove(iSelDokID)
                    End If

                ElseIf Me.dgDokumente.Columns(e.ColumnIndex).Name = "colZuweisung" Then

                    ' Assignment only works in the Prozessdokumente mode; in other modes this
                    ' column does nothing.
                    If m_EnumMod = EnumModulDocUebersicht.Prozessdokumente Then
                        ' ZusaetzlicheIDs is split on "-" into process and subprocess ids: "12-3"
                        ' gives 12 and 3. Fewer than two parts throws, and the Catch reports it.
                        Dim _split() As String = Me.ZusaetzlicheIDs.ToString.Split("-"c)
                        Dim ProzessID As Integer = _split(0)
                        Dim SubProzessID As Integer = _split(1)
                        ' On success the process documents are reloaded and a message is shown. A
                        ' False result does nothing visible.
                        If FMDocuments.InsertDocumentToVertrag(m_ds, ZugewieseneAutoID, dRow("docID"), ProzessID, SubProzessID, DRARALIOSecurityProvider.CurrentUser.ID) Then
                            LoadDatenProzessdokumente()
                            MsgBox("Dokument erfolgreich zugewiesen", MsgBoxStyle.Information)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler  " & ex.Message, ex)
        End Try

    End Sub

    Private Sub dgDokumente_CellContextMenuStripNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs) Handles dgDokumente.CellContextMenuStripNeeded
        Try
            If e.RowIndex >= 0 Then
                ' Selects the row under the pointer when its context menu is requested. Header
                ' cells with row index -1 are skipped.
                dgDokumente.Rows(e.RowIndex).Selected = True
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler  " & ex.Message, ex)
        End Try
    End Sub


End Class
