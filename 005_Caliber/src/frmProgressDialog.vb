' A wait form that shows a progress panel with a caption and description, plus a progress bar
' whose value is pushed in through commands. The caption and description overrides update the base
' form first, then mirror the text onto the panel.
Imports System.ComponentModel
Imports DevExpress.XtraWaitForm
Imports DevExpress.XtraEditors

Public Class frmProgressDialog
    Inherits WaitForm

#Region "Fields"

    Public Enum SplashScreenCommand
        SetProgress
    End Enum

#End Region
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Overrides Sub ProcessCommand(ByVal cmd As [Enum], ByVal arg As Object)
        MyBase.ProcessCommand(cmd, arg)
        ' Only SetProgress is handled: its argument goes unconverted into the bar's EditValue, and
        ' other commands reach only the base handler.
        If CType(cmd, SplashScreenCommand) = SplashScreenCommand.SetProgress Then
            Me.progressBar.EditValue = arg
        End If
    End Sub

    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        Me.ProgressPanel1.Caption = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        Me.ProgressPanel1.Description = description
    End Sub
End Class
