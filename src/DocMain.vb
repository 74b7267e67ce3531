' Hosts the document management view as a plug-in user control. The constructor resolves two
' inherited security policies and the project data source, and subscribes to shared session value
' changes. On Load it builds the header and creates the document control around that data source
' and the plug-in manager, docks it in the main panel and applies the current user's saved column
' layout. The session key "Doc_SetDocEdit" carries a document ID; the handler clears filters,
' finds the matching grid row and opens it through the edit cell. The view buttons either store
' each column's width and display order or delete the stored layout and rebuild the whole view by
' re-running the Load handler.
Imports System.ComponentModel
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.SessionService
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLProject
Imports TORTERIO.BLL
Imports DOX.Grafik
Imports System.IO
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.Report

<PlugInInfoAttribute("Dokumentenmanagement", True, "Dokumentenmanagement", False, "", True)> _
<SecurityInfoAttribute("Dokumentenmanagement", "Dokumentenmanagement")> _
Public Class DocMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Single data source, passed to the document control, the report windows, the selection dialog
    ''' and every layout save or delete.
    ''' </summary>
    Dim m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    Dim m_ReportWindows As New Dictionary(Of Guid, FReports)
    Dim m_SecPolicy As DRARALIOSecurityPolicy
    Dim m_SecPolicyNorm As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Replaced with a new instance each time the view is reset, so other methods must read it
    ''' fresh rather than cache it.
    ''' </summary>
    Dim m_UcDocControl As ucDocControl
    Dim m_dt As DataTable
    Dim m_PluginManager As TORTERIO.PlugInLib.PlugInManager

    Public Shared m_ModulnamenBerechtigung As String = ""
    Dim m_RowfilterTree As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        m_SecPolicy = TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.GetInheritedSecPolicy(ucDocControl.ProvidedName)
        m_SecPolicyNorm = TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.GetInheritedSecPolicy(ucDocControl.ProvidedNameNorm)
        m_ds = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
        ' SessionService is shared, so this handler runs for session changes raised anywhere while
        ' the control is subscribed, including before Load has created the document control.
        AddHandler SessionService.SessionValueChanged, AddressOf OnSessionValueChanged


    End Sub
    ''' <summary>
    ''' The header is built first, then the document control, which needs the plug-in manager. The
    ''' saved layout is applied only after the grid has been added, so it can override the control's
    ''' default column widths and order.
    ''' </summary>
    Private Sub DocMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LoadHeader()

            m_PluginManager = Me.PlugInManager
            m_UcDocControl = New ucDocControl(m_ds, m_PluginManager, EnumModulDocUebersicht.Dokumentenmanagent)
            m_UcDocControl.Dock = DockStyle.Fill
            panMain.Controls.Add(m_UcDocControl)
            m_UcDocControl.dgDokumente.AllowUserToResizeColumns = True
            m_UcDocControl.dgDokumente.AllowUserToOrderColumns = True
            FMWPFLayer.ApplyListenansicht(m_ds, "Dokumentenmanagement", "Uebersicht", TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.CurrentUser.ID, m_UcDocControl.dgDokumente)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim OnLoad " & ControlChars.NewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the reports button and wires help to cmdHelp_Click. The header fills panTop, which the
    ''' reset handler clears before calling Load again, so that only one header exists.
    ''' </summary>
    Private Sub LoadHeader()

        Dim header As New TORTERIO.PlugInLib.ucHeader
        panTop.Controls.Add(header)
        header.Title = "Dokumentenmanagement"
        header.ShowReports = False
        header.ShowHelp = True

        AddHandler header.HelpClicked, AddressOf cmdHelp_Click

        header.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Dokumentenmanagement.chm::/Dokumentenmanagement.htm#Ueberschrift")
    End Sub
    ''' <summary>
    ''' Opens a person selection dialog over ixuser rows, keyed by id. Only a confirmed choice
    ''' (AuswahlID not 0) opens the fixed upload report for that person.
    ''' </summary>
    Private Sub cmnReportPersDoku_Click(sender As Object, e As EventArgs)
        Try
            Dim dtSpalten As New BLL.dtSpalten
            ' anzuzeigende Spalten als DataGridViewTextBoxColumns
            dtSpalten.AddNeueSpalte("colname", "Name", "name", 180, DataGridViewAutoSizeColumnMode.Fill)
            dtSpalten.AddNeueSpalte("colPnr", "PNR", "pnr", 80, DataGridViewAutoSizeColumnMode.None)
            dtSpalten.AddNeueSpalte("colUser", "Loginname", "username", 120, DataGridViewAutoSizeColumnMode.None)
            Dim SqlPersonenAuswahl As String = "select name,pnr,[user] as username,id from ixuser order by name"
            Dim auswahlbox As New TORTERIO.BLL.FAuswahl(m_ds, "Auswahl Liegenschaft", My.Resources.alsavex_24, "Personenauswahl", SqlPersonenAuswahl, dtSpalten, "id")
            auswahlbox.StartPosition = FormStartPosition.CenterParent
            auswahlbox.ShowDialog()
            'nur wenn Auswahl bestätigt
            If auswahlbox.AuswahlID <> 0 Then
                Dim Parameters(0) As String
                Parameters(0) = "000000-000-000"
                Dim dir = System.IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.AppDataPath, "Reports")
                Dim reportwindow As New FReports(dir, "DokManagementDirekt", Parameters, m_ds.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, DRARALIO.ReportWindowStyle.Normal, DRARALIO.EnumReportAusgabe.Normal)

                '10.04.2018 Kein Workflow- oder aufgabrenbezogenes Modul: Filter Persoenchen
                reportwindow.Filter = FReports.FilterScope.Personendaten
                ' The chosen person's id reaches the report query through the @id SQL parameter,
                ' not through the positional Parameters array.
                reportwindow.SQLParameters.Add("@id", auswahlbox.AuswahlID)

                reportwindow.SelectedReport = "Welche Dokumente hat die Person hochgeladen"
                ' Locks the window to this one report, so the @id parameter always fits the query
                ' it is run with.
                reportwindow.SelectReportEnabled = False

                ' Show is non-modal, so the report window stays open after this method returns and
                ' the dialog is disposed.
                reportwindow.Show()
                reportwindow.RunReport()
            Else
                MsgBox("Keine Person ausgewählt", MsgBoxStyle.Information)
            End If
            auswahlbox.Dispose()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Bericht " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Modal dialog for the upload-period report. Its icon is converted from the plug-in bitmap at
    ''' that bitmap's own size.
    ''' </summary>
    Private Sub cmnReportZeitraumUpload_Click(sender As Object, e As EventArgs)
        Try
            Dim ReportwindowsZeitraumUpload As New FReportZeitraum(m_ds)
            ReportwindowsZeitraumUpload.StartPosition = FormStartPosition.CenterParent
            ReportwindowsZeitraumUpload.Icon = BLL.FMCommon.convBMPtoICO(My.Resources.PlugInIcon, My.Resources.PlugInIcon.Size)
            ReportwindowsZeitraumUpload.ShowDialog()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Bericht " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the "Doc_SetDocEdit" key is handled and other keys are ignored. Every failure ends in
    ''' one message box: a missing control, an unknown ID or any exception (for example, CInt on a
    ''' non-numeric value), whose full text is shown.
    ''' </summary>
    Private Sub OnSessionValueChanged(sender As Object, e As SessionValueChangedEventArgs)
        Select Case e.Key
            Case "Doc_SetDocEdit"
                Dim errormessage As String = Nothing
                Try
                    Dim docid As Integer = CInt(e.NewValue)
                    If m_UcDocControl IsNot Nothing Then
                        ' Filter löschen
                        m_UcDocControl.tbFilter.SetFiltertext = ""
                        ' Both the typed filter and any manual filter are cleared so that no
                        ' filter can hide the target row.
                        m_UcDocControl.tbFilter.ManualFilter = ""

                        ' Gegen Kategorie wechseln
                        m_UcDocControl.tabKat.Select()
                        ' Switches to the category tab and selects the first tree node. DoEvents
                        ' then lets the grid process the pending UI messages before its rows are
                        ' scanned.
                        m_UcDocControl.trv1.SelectedNode = m_UcDocControl.trv1.Nodes(0)
                        Application.DoEvents()

                        ' Get the selected row
                        Dim row As DataGridViewRow = Nothing
                        ' Linear scan that stops at the first row whose bound DocID equals the ID.
                        ' With a DocID of 42 and matching rows at index 3 and 7, row 3 is opened.
                        For Each tmprow As DataGridViewRow In m_UcDocControl.dgDokumente.Rows
                            If tmprow.DataBoundItem("DocID") = docid Then
                                row = tmprow
                                Exit For
                            End If
                        Next
                        ' The document is opened by passing a synthetic click on the row's colEdit
                        ' cell to the control's own cell-click handler, so it follows the same
                        ' path as a user click.
                        If row IsNot Nothing Then
                            row.Selected = True
                            ' Scroll to Selected Row
                            m_UcDocControl.dgDokumente.FirstDisplayedScrollingRowIndex = row.Index
                            ' Öffne das Dokument
                            m_UcDocControl.dgDokumenteClickCell(m_UcDocControl.dgDokumente, New DataGridViewCellEventArgs(row.Cells("colEdit").ColumnIndex, row.Index))
                        Else
                            errormessage = "Das Dokument konnte nicht gefunden werden."
                        End If
                    Else
                        errormessage = "Das Dokument konnte nicht gefunden werden."
                    End If
                Catch ex As Exception
                    errormessage = ex.ToString
                End Try
                If errormessage IsNot Nothing Then
                    MsgBox("Es konnte nicht zu dem gewünschten Element navigiert werden!" & ControlChars.NewLine & errormessage, MsgBoxStyle.Exclamation)
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Writes two records per column, Width and Index (DisplayIndex), keyed by module, view, user
    ''' ID and column name. A grid with 6 columns makes 12 save calls.
    ''' </summary>
    Private Sub btnDocSaveAnsicht_Click(sender As Object, e As EventArgs) Handles btnDocSaveAnsicht.Click
        Try
            For Each column As DataGridViewColumn In m_UcDocControl.dgDokumente.Columns
                FMWPFLayer.SaveListenansicht(m_ds, "Dokumentenmanagement", "Uebersicht", TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.CurrentUser.ID, column.Name, "Width", CType(column.Width, String))
                FMWPFLayer.SaveListenansicht(m_ds, "Dokumentenmanagement", "Uebersicht", TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.CurrentUser.ID, column.Name, "Index", CType(column.DisplayIndex, String))
            Next
            MsgBox("Speichern der Ansichtseinstellungen erfolgreich", MsgBoxStyle.Information)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Speichern der Ansicht " & ControlChars.NewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The stored layout is deleted before the rebuild, so the Load handler finds no saved settings
    ''' and the grid comes back with its default layout.
    ''' </summary>
    Private Sub btnDocAnsichtZurücksetzen_Click(sender As Object, e As EventArgs) Handles btnDocAnsichtZurücksetzen.Click
        Try
            TORTERIO.BLL.FMWPFLayer.DeleteADGVListenansicht(m_ds, "Dokumentenmanagement", "Uebersicht", TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.CurrentUser.ID, m_UcDocControl.dgDokumente)

            ' The old control is removed and disposed before Load creates its replacement, so the
            ' main panel never holds two document controls.
            If m_UcDocControl IsNot Nothing Then
                panMain.Controls.Remove(m_UcDocControl)
                m_UcDocControl.Dispose()
            End If
            ' DocMain_Load adds the header again.
            panTop.Controls.Clear()
            ' Re-running Load rebuilds the header, the document control and the layout. Its own
            ' errors are shown inside Load, so the success message still appears afterwards.
            DocMain_Load(Me, e)
            MsgBox("Ansicht zurücksetzen wurde erfolgreich durchgesetzt", MsgBoxStyle.Information)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DocMain), "Fehler beim Zurücksetzen der Ansicht " & ControlChars.NewLine & ex.Message, ex)
        End Try
    End Sub


End Class
