' Lets the user pick a folder, list its files in a checkable grid and import the checked files as
' norm documents. The folder button binds a fresh DataTable to the grid, and the save button walks
' the grid rows, inserting each checked file as a document. It then links the document to the
' t_doc_norm row whose file name matches. Files without such a row are collected into a
' comma-separated list that is copied to the clipboard and shown to the user. The context menu
' ticks or clears every row.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports System.IO
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Documents

Public Class FImportNormen


    Private m_ds As XMLStructure.TORTERIODataSource
    Private m_Pluginmanager As PlugInLib.PlugInManager


    Sub New(ByVal ds As XMLStructure.TORTERIODataSource)
        InitializeComponent()
        m_ds = ds

        ' Columns are built by hand here, so with AutoGenerateColumns off, binding fills only
        ' these three columns.
        LoadStruktur()
        dgDokumente.AutoGenerateColumns = False

    End Sub

    Private Sub LoadStruktur()

        Try
            FMCommon.AddCheckboxColumnToDG(dgDokumente, "colCHK", "", "check", 25, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            FMCommon.AddTextboxColumnToDG(dgDokumente, "colFilename", "Dateiname", "dateiname", 100, 100, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgDokumente, "colFoldername", "Ordner", "ordner", 100, 100, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            LogHandler.ShowError(System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType, "Fehler beim Laden der Struktur " & ex.Message, ex)

        End Try

    End Sub

    Private Sub cmdOrdnerAuswahl_Click(sender As System.Object, e As System.EventArgs) Handles cmdOrdnerAuswahl.Click

        Try
            Dim fSelection As New FolderBrowserDialog
            If fSelection.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Only files directly in the chosen folder are listed; subfolders are not searched.
            Dim dateien As String() = System.IO.Directory.GetFiles(fSelection.SelectedPath)
            Dim dt As New DataTable
            dt.Columns.Add("Dateiname")
            dt.Columns.Add("ordner")
            dt.Columns.Add("Check", GetType(Boolean))

            For Each datei As String In dateien
                Dim row As DataRow

                row = dt.NewRow
                row("dateiname") = System.IO.Path.GetFileName(datei)
                ' Despite the column name, this holds the full file path, which cmdSave later uses
                ' as the document's source file.
                row("ordner") = datei
                row("check") = True
                dt.Rows.Add(row)

            Next

            ' Rebinding replaces any earlier list, and every new row starts checked.
            dgDokumente.DataSource = dt
        Catch ex As Exception
            LogHandler.ShowError(System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType, "Fehler bei der Auswahl " & ex.Message, ex)

        End Try

    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        Try
            Dim nichtVorhandene As String = ""
            ' Target folder comes from the property store, with a fixed default when the property
            ' is not set.
            Dim dest As String = PropertyService.Get(Of String)("RKVView.Dokumentenmanagement.PfadNormen", "C:\jalbetix")

            For Each r As DataGridViewRow In dgDokumente.Rows
                If r.Cells("colCHK").Value = True Then
                    Dim myDoc As New Documents.Document With {.Category = FNormen.m_CatID, _
                                                                        .Word = FNormen.m_WID, _
                                                           .Key = "Norm", _
                                                           .KeyType = DocumentHelper.DocumentKeyType.RefID,
                                                           .SourceFile = CType(r.Cells("colFoldername").Value, String),
                                                           .Kurzinfo = " "}


                    ' Only the file name is kept. For example, a source of C:\in\a.pdf and a
                    ' target of D:\n give D:\n\a.pdf.
                    myDoc.DestFile = Path.Combine(dest, Path.GetFileName(myDoc.SourceFile))
                    myDoc.Bezeichnung = CType(r.Cells("colFilename").Value, String)

                    ' The document is inserted before the t_doc_norm lookup, so files with no
                    ' matching norm row are still stored as documents.
                    Dim docID As Integer = FMDocuments.InsertDocument(m_ds, myDoc, DRARALIOSecurityProvider.CurrentUser.ID)

                    ' Single quotes are doubled to keep the SQL literal intact. For example,
                    ' O'Neil.pdf is queried as O''Neil.pdf.
                    Dim q As String = "select * from t_doc_norm where datei='" & Path.GetFileName(myDoc.DestFile).Replace("'", "''") & "'"
                    Dim dt As DataTable = m_ds.RunQuery(q)

                    If dt.Rows.Count > 0 Then
                        ' When several norm rows share the file name, only the first one returned
                        ' is linked.
                        Dim id As Integer = CType(dt.Rows(0)("autoid"), Integer)
                        Dim updateManager As New BLL.InsertUpateManager(m_ds, "T_DOC_NORM")
                        updateManager.AddDataParameter("docid", docID)
                        updateManager.AddWhereParameter("autoid", id)
                        updateManager.PerformUpdate()

                        ' Both tables get the same reference string. For example, autoid 17 gives
                        ' 'Norm-17'.
                        Dim sql As String = "update t_doc_ext set rkv_id='Norm-" & id & "' where docid=" & docID
                        m_ds.ExcecuteNonQuery(sql)
                        sql = "update ixdoc set rkvid='Norm-" & id & "' where  id=" & docID
                        m_ds.ExcecuteNonQuery(sql)
                    Else


                        ' Each entry is followed by a comma, so a non-empty list ends with a
                        ' trailing comma.
                        nichtVorhandene = nichtVorhandene & myDoc.DestFile & ","
                    End If

                End If
            Next
            ' Runs even when every file matched, so the clipboard then receives the empty list.
            Utilites.Clipboard.SetText(nichtVorhandene)

            MsgBox("nicht vorhandene: " & nichtVorhandene)
        Catch ex As Exception
            LogHandler.ShowError(System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType, "Fehler beim Import " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Ticks every row, including rows the user cleared by hand.
    ''' </summary>
    Private Sub cmnuAlle_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAlle.Click
        For Each r As DataGridViewRow In dgDokumente.Rows
            r.Cells("colchk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears every row, so cmdSave then imports nothing.
    ''' </summary>
    Private Sub cmnuKeine_Click(sender As System.Object, e As System.EventArgs) Handles cmnuKeine.Click
        For Each r As DataGridViewRow In dgDokumente.Rows
            r.Cells("colchk").Value = False
        Next
    End Sub
End Class
