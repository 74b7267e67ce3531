' Shows the rows of the t_doc_cat table, fetched through the data source passed to the
' constructor, in a grid with one explicitly defined ID column. On load the grid columns are built
' first and the query result is bound afterwards. Editing any cell enables the save button, and
' saving walks the table's rows, reports success and disables the button again. Each handler
' catches its own exceptions and reports them through the shared log handler.
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL.FMCommon

Public Class FKatEdit

    Private m_ds As TORTERIODataSource
    ''' <summary>
    ''' Table bound to the grid and scanned by Speichern; it stays Nothing if LoadDaten fails, so a
    ''' later save throws and is reported.
    ''' </summary>
    Private m_dt As DataTable

    Public Sub New(ds As TORTERIODataSource)

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds
        ' With automatic generation off, the grid shows only the columns added in LoadStruktur,
        ' even though the query selects every column.
        dgStammdaten.AutoGenerateColumns = False

    End Sub

    Private Sub FKatEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Columns are created before the data source is set, so binding lands on existing
            ' columns.
            LoadStruktur()
            LoadDaten()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKatEdit), "Fehler beim Laden " & ex.Message, ex)
        End Try

    End Sub

    Private Sub LoadStruktur()
        Try
            AddTextboxColumnToDG(dgStammdaten, "colAutoID", "ID", "autoid", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKatEdit), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Try
            Dim strsql As String = "select * from t_doc_cat"

            m_dt = m_ds.RunQuery(strsql)

            dgStammdaten.DataSource = m_dt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKatEdit), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try
            ' Header clicks give negative indices and are skipped before the column lookup.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If MsgBox("Wollen Sie die Einheit wirklich löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    End If
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKatEdit), "Fehler" & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgStammdaten.CellValueChanged
        ' Fires for every cell change, so any edit re-enables saving after Speichern disabled it.
        cmdSave.Enabled = True
    End Sub

    Private Sub Speichern()
        Try
            For Each ROW As DataRow In m_dt.Rows
                ' Only rows changed since the table last accepted changes match; added or deleted
                ' rows have other states.
                If ROW.RowState = DataRowState.Modified Then

                End If
            Next

            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)

            cmdSave.Enabled = False
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKatEdit), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Call Speichern()
    End Sub

    Private Sub cmdAbschliessen_Click(sender As Object, e As EventArgs) Handles cmdAbschliessen.Click

    End Sub

    Private Sub cmnuKatAdd_Click(sender As Object, e As EventArgs) Handles cmnuKatAdd.Click
        Try
            ' ToString on a String returns the same text, so only a non-empty box passes.
            If Not tbKategorie.Text.ToString = String.Empty Then

            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKatEdit), "Fehler beim Hinzfügen einer Kategorie " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuUKatAdd_Click(sender As Object, e As EventArgs) Handles cmnuUKatAdd.Click
        Try

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKatEdit), "Fehler beim Hinzfügen einer Unterkategorie " & ex.Message, ex)
        End Try
    End Sub
End Class
