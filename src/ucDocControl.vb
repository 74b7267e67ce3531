' Declares the designer-managed controls of a user control together with the private state its
' other code works on, and releases the designer's components when the control is disposed. The
' WithEvents declarations let handler methods attach to these controls through Handles clauses,
' and Dispose frees the component container before the base control.
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL.Enumerations
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucDocControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdAddDok As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents DokumentenkategorieExportierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents cmbSchlagwort As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbDokumentenArt As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents SchlagworterZuweisenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripCMBSchlagwort As ToolStripComboBox
    Friend WithEvents ZuweisenToolStripAddSchlagwort As ToolStripMenuItem
    Friend WithEvents DokumentenartZuweisenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripCMBDokumentenart As ToolStripComboBox
    Friend WithEvents DokumentenartZuweisenToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents bExcelExport As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lbZugewiesenVertrag As Label
    Friend WithEvents BildmetadatenNeuEinlesenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FotosInDbSchreibenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents trv1 As TORTERIO.TORTERIO_TreeView
    Friend WithEvents trvLieg As TORTERIO.TORTERIO_TreeView
    Friend WithEvents hlp As TORTERIO.BLL.TORTERIOHelpProvider
    Friend WithEvents fDate As System.Windows.Forms.Button
    Friend WithEvents dtpBis As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpVon As System.Windows.Forms.DateTimePicker

    Private m_ds As TORTERIODataSource
    ''' <summary>
    ''' Open report windows are looked up by Guid key, so adding a second window under a key already
    ''' present throws rather than replacing the first.
    ''' </summary>
    Private m_ReportWindows As Dictionary(Of Guid, FReports)
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_SecPolicyNorm As DRARALIOSecurityPolicy
    Private m_dt As DataTable
    Private m_PluginManager As PlugInManager
    ''' <summary>
    ''' Boolean fields start as False, so this flag reads False until some code sets it.
    ''' </summary>
    Private isDateFilterOff As Boolean

    Public Const ProvidedName As String = "Dokumentenmanagement"
    Public Const ProvidedNameNorm As String = "DokumentenmanagementNorm"

    Private m_RowfilterTree As String
    Private m_EnumMod As EnumModulDocUebersicht
    Private m_selDocuments As List(Of Integer)
    Private m_ZugewieseneAutoID As Integer
    Private m_ZusaetzlicheIDs As String
    Private m_Spaltenbeschreibung As String
    ''' <summary>
    ''' Point is a structure, so this holds (0,0) until a click position is first stored.
    ''' </summary>
    Private m_LastMouseClickPos As Point

    ''' <summary>
    ''' Being Shared, one value serves every instance of the control, and a change made through one
    ''' instance is seen by all the others.
    ''' </summary>
    Public Shared m_ModulnamenBerechtigung As String = ""

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base control is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing if the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
