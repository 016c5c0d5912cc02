' Shows a modal dialog that lets the user pick a vendor from a combo box filled by the
' MCB_LoadVendors stored procedure. Select closes the dialog with OK only when an item is chosen,
' after which the caller reads SelectedObject or SelectedID. Users can also open the vendor
' management form and add vendors there.
Imports ControlsLib
Imports SharedObjects
Imports MCBClasses

Public Class frmSelectOrAddVendor

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        LoadVendors()
    End Sub 'New

    Private Sub LoadVendors()
        cmbItems.ClearItems()

        Dim errMsg As String = ""
        Dim ds As New DataSet
        ' The table is filled as "v" but read back as "V". DataSet table lookup falls back to a
        ' case-insensitive match, so both names refer to the same table.
        Globals.DT.ExecuteSPFill("[MCB_LoadVendors]", "v", ds, errMsg)

        For Each dr As DataRow In ds.Tables("V").Rows()
            Dim iCO As New ComboObj(dr.FieldOrDefault(Of Integer)("VendorID"), dr.FieldOrDefault(Of String)("Name"))
            cmbItems.Items.Add(iCO)
        Next dr

    End Sub

    Private Sub FrmSelectFromDropDown1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

#Region " My Methods "
    Public ReadOnly Property SelectedObject() As ComboObj
        Get
            Return CType(cmbItems.SelectedItem, ComboObj)
        End Get
    End Property

    ''' <summary>
    ''' The cast result is dereferenced directly, so call this only after the dialog returned OK and
    ''' an item is selected.
    ''' </summary>
    Public ReadOnly Property SelectedID() As Integer
        Get
            Return CType(cmbItems.SelectedItem, ComboObj).ID
        End Get
    End Property

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If cmbItems.SelectedItem Is Nothing Then
            MsgBox("You must select an item before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

    Private Sub frmSelectOrAddVendor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The management form is modal, so the reload runs only after it closes. This makes vendors
    ''' added there appear in the combo.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        Dim unused = 0
        Dim frm As New AP___Vendor_Management.frmDXMain(unused, SharedObjects.Globals.gUsr, Globals.gMgmtCO.TrackVendorInsurance)
        frm.ShowDialog()
        frm.Dispose()

        LoadVendors()
    End Sub

End Class
