' Declares the state of a DevExpress check-layout form: designer-created controls, drawing buffers
' and field rectangles. It is a partial class, so these members are shared with every other part
' of the same class. The controls include paired checked lists with up and down buttons, stub and
' numbered panels, spin editors, check boxes and a toolbar. The private members hold two bitmaps,
' a current rectangle, one rectangle per named check field, a MICR font, and a GDI import that
' loads fonts from memory.
Imports System.Drawing.Printing
Imports System.Drawing.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCheckLayout
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each checked list has its own pair of down and up buttons. WithEvents lets Handles clauses
    ''' bind to these controls, and assigning a new control to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents btnTopDown As ControlsLib.DJButton
    Friend WithEvents btnTopUp As ControlsLib.DJButton
    Friend WithEvents clstTop As ControlsLib.TGCheckedListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnColumnsDown As ControlsLib.DJButton
    Friend WithEvents btnColumnsUp As ControlsLib.DJButton
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Six stub panels, two each for top, middle and bottom. They are declared apart from the
    ''' numbered panels below.
    ''' </summary>
    Friend WithEvents pnlTopStub1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTopStub2 As System.Windows.Forms.Panel
    Friend WithEvents pnlMiddleStub2 As System.Windows.Forms.Panel
    Friend WithEvents pnlMiddleStub1 As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomStub2 As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomStub1 As System.Windows.Forms.Panel
    Friend WithEvents txtDY As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' Thirty-six numbered panels, Panel1 through Panel36. Nothing here shows how each one is used.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A picture box and an image list sit beside the txtDY text box, alongside the ToolTip
    ''' declared above.
    ''' </summary>
    Friend WithEvents pbDY As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents chkQBStock As ControlsLib.TGCheckBox
    Friend WithEvents chkAddress As ControlsLib.TGCheckBox
    ''' <summary>
    ''' DevExpress SpinEdit controls, not WinForms NumericUpDown, even though the names start with
    ''' nud. Their values come through the SpinEdit Value property as Decimal.
    ''' </summary>
    Friend WithEvents nudRALeft As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudRATop As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' The bar manager owns Bar1 and its items. The four dock controls are the edges where bars can
    ''' dock on this form.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' These two toolbar items are BarCheckItem, so unlike the buttons around them they keep a
    ''' checked state.
    ''' </summary>
    Friend WithEvents tsbShowStub As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbShowCalibrationPoints As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents grpLayout As GroupBox
    ''' <summary>
    ''' Left/right and up/down layout spin editors, grouped in grpLayout with a reset button.
    ''' </summary>
    Friend WithEvents nudLayoutLeftRight As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label18 As Label
    Friend WithEvents nudLayoutUpDown As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label20 As Label
    Friend WithEvents btnResetLayoutAdj As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkVoidAfter As ControlsLib.TGCheckBox
    Friend WithEvents btnVoidText As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' One bitmap for the check and one for the stub, kept as form fields so they stay alive
    ''' between events.
    ''' </summary>
    Private bmpCheck As Bitmap
    Private bmpStub As Bitmap
    ''' <summary>
    ''' curRect holds a single current rectangle, kept apart from the named field rectangles below.
    ''' </summary>
    Private curRect As Rectangle

    ''' <summary>
    ''' One rectangle per field area: client name, phone, address, check number, date, addressee,
    ''' amount in figures and in words, mailing address, memo and rows.
    ''' </summary>
    Private rectClientName As Rectangle
    Private rectClientPhone As Rectangle
    Private rectClientAddress As Rectangle
    Private rectCheckNumber As Rectangle
    Private rectDate As Rectangle
    Private rectAddressee As Rectangle
    Private rectAmount As Rectangle
    Private rectAmountText As Rectangle
    Private rectMailingAddress As Rectangle
    Private rectMemo As Rectangle
    Private rectRows As Rectangle

    ''' <summary>
    ''' micrFont is held at form level so it can be reused instead of created again each time.
    ''' </summary>
    Private micrFont As Font
    ''' <summary>
    ''' GDI AddFontMemResourceEx takes a pointer to font data and its byte length, with pdv reserved
    ''' as 0. Through pcFonts it returns the number of fonts added. The returned handle is zero on
    ''' failure, and fonts added this way are private to the calling process. Auto picks the
    ''' platform's character set when marshalling the call.
    ''' </summary>
    Private Declare Auto Function AddFontMemResourceEx Lib "Gdi32.dll" (ByVal pbFont As IntPtr, ByVal cbFont As Integer, ByVal pdv As Integer, ByRef pcFonts As Integer) As IntPtr

End Class
