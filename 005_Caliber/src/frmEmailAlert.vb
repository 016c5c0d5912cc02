' Designer-side partial of a DevExpress form: it releases the designer's component container on
' disposal and declares a background worker, grid columns and private fields for recipients, SMTP
' server, display name, reply-to address and a send list.
Imports EmailLibrary.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEmailAlert
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally block makes the base dispose run even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to the worker's events through Handles clauses.
    ''' </summary>
    Friend WithEvents bgSendEmails As System.ComponentModel.BackgroundWorker
    Friend WithEvents colSelect As DataGridViewCheckBoxColumn
    Friend WithEvents colName As DataGridViewTextBoxColumn
    Friend WithEvents colFirstName As DataGridViewTextBoxColumn
    Friend WithEvents colLastName As DataGridViewTextBoxColumn
    Friend WithEvents colEmail As DataGridViewTextBoxColumn
    Friend WithEvents colAddress As DataGridViewTextBoxColumn
    Friend WithEvents colType As DataGridViewTextBoxColumn
    Friend WithEvents colClient As DataGridViewTextBoxColumn
    Friend WithEvents colEnd As DataGridViewTextBoxColumn

    Private arRecipients As List(Of EmailAlertRecipient)
    Private mSMTPServer As String
    Private mDisplayName As String
    Private mReplyToAddress As String

    ''' <summary>
    ''' A class-level Dim is Private, like the fields above it.
    ''' </summary>
    Dim selAttachment As Panel

    Private mSendList As List(Of EmailAlertHelper)

End Class
