' Declares the designer half of a DevExpress form, which disposes its component container and
' holds the private fields that the form's other partial code shares.
Imports Common_Objects
Imports ControlsLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally still disposes the base form if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose, and only when the container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

#Region "'Shared Variables"
    Dim ignoreClose As Integer

    Dim WithEvents cb As BMComboBox
    Dim dp As DateTimePicker

    Dim mCurBillingRecordID As Int32
    Dim mCurClientID As Int32

    Dim mPostPaymentsForDoNotAcceptAccounts As Boolean
    Dim mPostPaymentsForAccountingHoldAccounts As Boolean

    Dim mDSDel As DataSet

    Dim fStat As frmStatus
    Dim mARErrors As ArrayList

#End Region
End Class
