' Shows documents uploaded within a date range and opens a printable report for the same range. On
' load, the grid columns are built first and then filled from a SQL query run through the data
' source passed to the constructor. The query is rerun whenever either date picker changes. The
' print button hands the picker values to a preset report.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Public Class FReportZeitraum
    ''' <summary>
    ''' Data source passed in by the caller; it runs the query and supplies the report's connection.
    ''' </summary>
    Dim m_ds As TORTERIODataSource
    ''' <summary>
    ''' Holds the result of the most recent query, which is replaced on every reload.
    ''' </summary>
    Dim m_dt As DataTable
    Public Sub New(ByVal ds As TORTERIODataSource)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_ds = ds
        ' Turning off auto-generation means the grid shows only the columns added in LoadStruktur,
        ' not every column the query returns.
        dgStammdaten.AutoGenerateColumns = False
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgStammdaten)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    Private Sub FReportZeitraum_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The columns must exist before LoadDaten fills the grid so the data can bind to them
            ' by their data property names.
            LoadStruktur()
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FReportZeitraum), "Fehler beim Laden " & ex.Message, ex)

        End Try
    End Sub
    Private Sub LoadStruktur()
        Try
            ' The fourth argument names the query column each grid column shows, matching aliases
            ' in LoadDaten such as "category", "word" and "UploadDate".
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colKat", "Kategorie", "category", 10, 150, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colUKat", "Unterkategorie", "word", 10, 150, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDokument", "Dokument", "bezeichnung", 10, 150, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colUploadDatum", "Uploaddatum", "UploadDate", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True)
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colUploadUser", "Upload User", "uploadIdent", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FReportZeitraum), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadDaten()
        Try
            Dim strSQL = ""
            ' The query also selects docname and CRUID, but no grid column is bound to them.
            strSQL &= "select ix.Label as docname,ext.bezeichnung,ix.CRUID,convert(date,ix.crdat,102) as UploadDate, ixuser.Name as UploadIdent,cat.Category ,wcat.Word " & vbCrLf
            strSQL &= " from ixdoc ix" & vbCrLf
            ' The inner join keeps only documents with an extension row; the left joins below keep
            ' documents that have no user, category or word.
            strSQL &= " inner join t_doc_ext ext on ext.DocID = ix.ID" & vbCrLf
            strSQL &= " left join ixuser on ixuser.id = ix.cruid" & vbCrLf

            strSQL &= " left join t_doc_cat cat on cat.CategoryID = ext.CategoryID" & vbCrLf
            strSQL &= " left join T_DOC_WORDTOCAT wcat on wcat.CategoryID = ext.CategoryID and wcat.WID = ext.WID" & vbCrLf
            strSQL &= "  where cruid is not null" & vbCrLf
            ' Whole days: from the start of the first day to before the day after the last, each
            ' written dd/mm/yyyy as style 103 reads it.
            strSQL &= " and convert(datetime,crdat,103) >= convert(datetime,'" & dtpVon.Value.Date.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & "',103)" & vbCrLf
            ' Example: von 01.03 and bis 31.03 give the bounds '01/03/yyyy' and '01/04/yyyy'.
            ' Because the upper bound is exclusive, every time on 31 March is still included.
            strSQL &= " and convert(datetime,crdat,103) < convert(datetime,'" & dtpBis.Value.Date.AddDays(1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & "',103)" & vbCrLf

            ' Each run builds a new table, and the grid is refilled from it.
            m_dt = m_ds.RunQuery(strSQL)
            RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgStammdaten, m_dt)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FReportZeitraum), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try

    End Sub


    Private Sub dgStammdaten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex >= 0 Then

                    If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then
                        If MsgBox("Wollen Sie die Einheit wirklich löschen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        End If

                    End If


                End If
            End If
        Catch ex As Exception

            LogHandler.ShowError(GetType(FReportZeitraum), "Fehler" & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgStammdaten.CellValueChanged
        ' Any cell edit turns the print button on.
        cmdPrint.Enabled = True
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try
            ' The report constructor receives a one-element array holding fixed text.
            Dim selImmoguids(0) As String
            selImmoguids(0) = "000000-000-000"

            Dim report As New BLL.DRARALIO.FReports(PlugInLib.PlugInManager.ReportsPath, "DokManagementDirekt", selImmoguids, m_ds.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, BLL.DRARALIO.ReportWindowStyle.ModalDialog, BLL.DRARALIO.EnumReportAusgabe.Screen)
            report.Filter = BLL.DRARALIO.FReports.FilterScope.Sonderfall
            ' The report gets the pickers' values as text; its own query reads them.
            report.SQLParameters.Add("@vonDate", dtpVon.Value.ToString)
            report.SQLParameters.Add("@bisDate", dtpBis.Value.ToString)
            ' The report to run is fixed here, and the user cannot pick another one.
            report.SelectedReport = "Zeitraum des Dokumentenuploads"
            report.SelectReportEnabled = False
            report.Show()
            ' The report window is shown first, and the preset report then runs with the added
            ' date parameters.
            report.RunReport()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FReportZeitraum), "Fehler beim Bericht " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both pickers share this handler, so changing either date reruns the query at once without a
    ''' separate refresh step.
    ''' </summary>
    Private Sub dtpVon_ValueChanged(sender As Object, e As EventArgs) Handles dtpVon.ValueChanged, dtpBis.ValueChanged
        LoadDaten()
    End Sub
End Class
