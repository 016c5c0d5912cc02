' Designer half of the transaction account form: it disposes the designer component container with
' the form and declares the form's state, including two matching groups of fields for hidden rows
' and all rows.
Imports ControlsLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not on the finalizer path, and
            ' only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base dispose sits in Finally, so it still runs if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mCurUnitTransactionAccount As Common_Objects.TransactionAccount
    Private mCurTransaction As MCBClasses.MCBTransactions.IMcbTransaction
    Private mDGVRows As List(Of DataGridViewRow)
    Private lRect, rRect As Rectangle
    Private mARTAcctObjects As ArrayList

    Private artS As ARTSettings
    Private fView As frmViewMCBARTransactionRecord
    Private fEdit As frmMCBAREntry

    ''' <summary>
    ''' Each group holds a table, an object list, a list of flags and a colour list.
    ''' </summary>
    Private mHiddenRowsSource As DataTable
    Private mHiddenARTS As ArrayList
    Private mHiddenVisibles As List(Of Boolean)
    Private mHiddenCustomColors As ArrayList
    Private mAllRowsSource As DataTable
    Private mAllARTS As ArrayList
    Private mAllVisibles As List(Of Boolean)
    Private mAllCustomColors As ArrayList
    Private mStandardHighlightColor As Color

End Class
