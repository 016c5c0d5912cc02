' Designer-generated partial of a DevExpress form that releases its component container on
' disposal and declares the form's working state fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAREntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Form-level state fields; nothing in this file assigns or reads them.
    ''' </summary>
    Dim mCurTrans As Common_Objects.ARTransaction
    Dim mCurTransAccount As Common_Objects.TransactionAccount
    Dim mCurUnitAccount As Common_Objects.UnitAccount
    Dim bIsNew As Boolean
    Dim mACHDefinitions As System.Collections.ArrayList
    Dim mOriginalAppliedPayments As System.Collections.ArrayList
    Dim fSTatus As Common_Objects.frmStatus
    Dim mDocBMP As System.Drawing.Bitmap

End Class
