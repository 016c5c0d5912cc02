Imports Common_Objects
Imports AlmeVo
Imports AP
Imports ZalnoTia

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose call. When disposing is False
            ' this runs from the finalizer, where other managed objects may already be gone.
            ' components stays Nothing when no container-owned components were added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose runs in Finally so the form still releases its window handle and
            ' child controls even if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' None of the fields below is set here: object references start as Nothing, Booleans as False
    ''' and Integers as 0 until code assigns them.
    ''' </summary>
    Private mCurClient As Client
    Private mCurBR As BillingRecord    'Holds the record we're currently working with
    Private bIsOneTime As Boolean
    ''' <summary>
    ''' Untyped like arAddedCols, so items need a cast when read.
    ''' </summary>
    Private arhiddencolumns As ArrayList

End Class
