' Lets the user assign a chosen category and word to a batch of documents at once. The constructor
' keeps the data source and document IDs, then fills the category box. Each category selection
' change reloads the word box for that category. Saving, after a yes/no prompt, updates t_doc_ext
' once per document ID with the selected category and word. Any exception is caught and shown
' through LogHandler.ShowError.
Imports TORTERIO
Imports TORTERIO.XMLStructure

Public Class FZuweisungKat

    Dim m_ds As TORTERIODataSource
    Dim m_DocIDs As New List(Of Integer)

    Public Sub New(ds As TORTERIODataSource, DocIDs As List(Of Integer))
        InitializeComponent()
        m_ds = ds
        ' The caller's list replaces the empty one created at the field, so the count in the save
        ' prompt is the caller's count.
        m_DocIDs = DocIDs
        LoadcomboKategorie()
    End Sub
    Private Sub LoadcomboKategorie()

        Try
            Dim tbKat As DataTable = DBlayer.GetDokumentenKategorien(m_ds, ucDocControl.m_ModulnamenBerechtigung, True)

            ' ValueMember and DisplayMember are set before DataSource, so SelectedValue already
            ' yields categoryid when binding raises SelectedIndexChanged.
            cbKategorie.ValueMember = "categoryid"
            cbKategorie.DisplayMember = "catbeschreibung"
            cbKategorie.DataSource = tbKat

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FZuweisungKat), "Fehler beim Befüllen der Auswahlboxen(Kategorie)" & ex.Message, ex)
        End Try

    End Sub

    Private Sub LoadComboWord()
        Try


            ' CInt turns a Nothing selection into 0, so an empty category box asks for the words
            ' of category 0.
            Dim tbword As DataTable = DBlayer.GetDokumentenWord(m_ds, CInt(cbKategorie.SelectedValue))

            cbWord.DisplayMember = "word"
            cbWord.ValueMember = "wid"

            cbWord.DataSource = tbword

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FZuweisungKat), "Fehler beim Befüllen der Auswahlbox(Word) " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cbKategorie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbKategorie.SelectedIndexChanged
        LoadComboWord()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Try
            If MsgBox("Wollen Sie die selektierten Dokumente wirklich der ausgewählten Kategorie zuweisen (Anzahl:" & m_DocIDs.Count & ")?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                LogHandler.LogDebug(GetType(FZuweisungKat), "Beginn Änderung der Zuweisung für Dokumente")

                LogHandler.LogDebug(GetType(FZuweisungKat), "Beginn Update Datenbank")
                LogHandler.LogDebug(GetType(FZuweisungKat), "Neue Kategorie " & cbKategorie.Text)
                LogHandler.LogDebug(GetType(FZuweisungKat), "Neue Word " & cbWord.Text)
                ' Each document gets its own updater and its own update, so an exception stops the
                ' loop with earlier documents already changed and DialogResult left unset.
                For Each DocID As Integer In m_DocIDs
                    LogHandler.LogDebug(GetType(FZuweisungKat), "")
                    Dim updater As New BLL.InsertUpateManager(m_ds, "t_doc_ext")
                    updater.AddDataParameter("categoryid", cbKategorie.SelectedValue)
                    updater.AddDataParameter("wid", cbWord.SelectedValue)
                    updater.AddWhereParameter("docid", DocID)
                    updater.PerformUpdate()
                    LogHandler.LogDebug(GetType(FZuweisungKat), "DocID: " & DocID & " auf die neue Kategorie geändert")
                Next
                ' When the form is shown with ShowDialog, setting OK closes it once this handler
                ' returns, after the confirmation box.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                LogHandler.LogDebug(GetType(FZuweisungKat), "Ende Update Datenbank")
                MsgBox("Zuweisungen durchgeführt", MsgBoxStyle.Information)


            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FZuweisungKat), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try



    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
