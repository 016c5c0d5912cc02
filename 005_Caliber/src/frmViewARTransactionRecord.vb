' Designer half of this XtraForm: it releases designer components on disposal and declares grid
' columns, a button, and private fields for the current transaction, its detail, a point, a flag,
' a string and a selected ID.
Imports Common_Objects
Imports ControlsLib
Imports Caliber.Base

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmViewARTransactionRecord
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose; when disposing is False, they
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents colApplicationDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCreateDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnApplicationTimeline As ControlsLib.DJButton

    Private mCurTrans As ARTransaction
    Private mCurTransDetail As ARTransactionDetail


    Private mLoc As Drawing.Point
    Private AABCHeckSuccesss As Boolean
    Private ELMENIACheckError As String
    Private mSelectedARTransactionID As Integer

End Class
