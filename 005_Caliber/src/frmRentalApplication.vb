' Declares the controls and state of a DevExpress form: several grids with text and image columns,
' and a BarManager with separate toolbars for pets, notes, vehicles and occupants. Every control
' field is declared WithEvents, so handler methods can attach to its events through Handles
' clauses instead of AddHandler calls. The only non-control state is the applicant field, which
' holds Nothing until something assigns it.
Imports Common_Objects
Imports CaliberDocuments
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports Hydra
Imports Integrations

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRentalApplication
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Columns are fields so code can reach a specific column by name rather than by index, which
    ''' stays correct if columns are reordered.
    ''' </summary>
    Friend WithEvents colPrimaryUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colParkingSpace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPetType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPetName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBreed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPetSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPetLicense As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' An image column renders each cell's value as a picture, so the bound value must be an image
    ''' or image bytes rather than text.
    ''' </summary>
    Friend WithEvents colPetPhoto As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colPetNotes As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' cboStatus and dgVehicles through dgPets use ControlsLib types, so their behaviour beyond
    ''' their WinForms base types is defined in that library.
    ''' </summary>
    Friend WithEvents cboStatus As ControlsLib.BMComboBox
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents dgVehicles As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgNotes As ControlsLib.DJWindowsDataGridView
    Friend WithEvents DataGridView1 As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgPets As ControlsLib.DJWindowsDataGridView
    Friend WithEvents lblCurrentEmployer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPrevEmployer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCurrentEmployer2 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' A standalone dock control lets a bar sit inside a panel of the form rather than along a form
    ''' edge; each toolbar section gets its own container.
    ''' </summary>
    Friend WithEvents tsPetsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    ''' <summary>
    ''' barMain owns every bar and button item declared here, so items must be registered with it to
    ''' appear or raise events.
    ''' </summary>
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsPets As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' Button items report clicks through ItemClick, not Click, so handlers must use that event.
    ''' </summary>
    Friend WithEvents tsbViewPetDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNewPetDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditPetDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeletePetDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNewNoteDX As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' These four docks are the form-edge areas barMain uses for bars not placed in a standalone
    ''' container.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsbPrintPets As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsNotesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsNotesDX As DevExpress.XtraBars.Bar
    Friend WithEvents tsbEditNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbViewNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRefreshNotesDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintNotesDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsVehiclesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsVehicles As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNewVehicleDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditVehicleDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteVehicleDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOtherOccupantsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsOccupants As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNewOccupantDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditOccupantDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteOccupantDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintOccupantsDX As DevExpress.XtraBars.BarButtonItem


#Region " VARIABLES "
    ''' <summary>
    ''' Private, with no initializer, so it is Nothing until assigned; any code that reads it before
    ''' then must allow for Nothing.
    ''' </summary>
    Private curApplicant As Applicant

#End Region


End Class
