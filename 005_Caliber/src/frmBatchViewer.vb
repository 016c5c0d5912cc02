Imports Common_Objects

Imports Common_Objects.ARTransaction
Imports MCBClasses.Reversals
Imports DevExpress.XtraBars.Docking

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Base disposal sits in Finally so the form is still torn down even if disposing a
        ' component throws.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be finalized, so components is released only on an explicit
            ' Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private ignoreClose As Integer
    Private curBatch As Batch
    ''' <summary>
    ''' Bitmap is not an IComponent and cannot sit in components, so the Dispose override above does
    ''' not release these.
    ''' </summary>
    Private bmpCheck As Bitmap
    Private bmpStub As Bitmap
    Private ckSet As Common_Objects.CheckSetting
    Private mCurSelectedART As Common_Objects.ARTransaction
    Private WithEvents bwViewCheckELMENIA As System.ComponentModel.BackgroundWorker
    Private WithEvents bwViewCheckIntegratedBank As System.ComponentModel.BackgroundWorker
    Private WithEvents bwViewCheckUnionBank As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private mFrmProgress As Common_Objects.frmStatusComplex

    Private WithEvents talbero As QUAVENO.Integration
    Private mCurrentType As Integer
    Private mCurrentStart As DateTime
    Private mCurrentEnd As DateTime
    Private Const CORPORATE_BATCH_TYPE As String = "Corporate Accounting"
    Private Const CORPORATE_BATCH_TYPE_ID As Integer = 12

    'This List will hold all the ArTransactions selected after Reverse has been clicked.
    Private mReversalStartTime As DateTime

    'Number of retries that should be allowed for a deadlock
    Private Const cMaxDeadlockRetries As Integer = 3

    'Size of batches for reverse transactions
    Private Const cReverseTransactionsBatchSize As Integer = 10

End Class
