Imports CaliberData
Imports CaliberData.Providers

Imports DevExpress.XtraTreeList.Columns
Imports CaliberData.Types
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports ControlsLib
Imports CaliberData.Extensions
Imports CaliberData.Interfaces

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnitDetailsNew
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpNotes As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpDocuments As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpPictures As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpParameters As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpCustomFields As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuthor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents igMain As Common_Objects.kwImageGallery
    Friend WithEvents lblParamNote As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgParameters As ControlsLib.DJDataGridView

    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents txtSQFT As ControlsLib.IntegerTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSaveCF As ControlsLib.DJButton
    Friend WithEvents pnlCFBack As DoubleBufferedPanel
    Friend WithEvents pnlCFData As DoubleBufferedPanel

    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdPictures As System.Windows.Forms.OpenFileDialog
    Friend WithEvents colParameter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPercentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBillingValue As ControlsLib.DJTextBox
    Friend WithEvents uDocs As CaliberDocuments.ucDocuments
    Friend WithEvents tpRentals As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnRentalPropertiesSave As ControlsLib.DJButton

    Friend WithEvents txtRentalUnitIdentifier As ControlsLib.DJTextBox
    Friend WithEvents lblRentalUnitIdentifier As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMonthlyRent As ControlsLib.DecimalTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpAttributeData As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents RadSplitContainer1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents tvAttrib As ControlsLib.DJTreeView
    Friend WithEvents dgAttrib As ControlsLib.DJDataGridView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRentalOwnerMinimum As ControlsLib.DecimalTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlRentalFees As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dgFees As ControlsLib.DJDataGridView
    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents tsbView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents colFeeType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeeDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents uNotes As Notes.ucNotes
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl

#Region "Member Variables"

    Private rectLoad As System.Drawing.Rectangle
    Private mARCFDataObjects As ArrayList
    Private dsAttrib As DataSet
    Private mDSRFT As DataSet

    Public Event UnitUpdated As UnitUpdatedEventHandler

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
