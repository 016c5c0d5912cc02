Imports Microsoft
Imports System.Diagnostics

''' <summary>
''' Ties a Word automation instance to its winword process by the window caption.
''' </summary>
Public Class WordProcess


    Private mGUID As String 'The GUID we create to track the document. It is written to the document caption so we can then find the Proess ID in the next GetProcessesByMane Method
    Private mWordApplication As Office.Interop.Word.Application 'Automation Application Object
    Private mProcess As Process 'Process Object

    Public Property CaptionGUID As String
        Get
            Return mGUID
        End Get
        Set(value As String)
            mGUID = value
        End Set
    End Property

    Public Property WordApplication As Microsoft.Office.Interop.Word.Application
        Get
            Return mWordApplication
        End Get
        Set(value As Microsoft.Office.Interop.Word.Application)
            mWordApplication = value
        End Set
    End Property

    Public Property Process As Process
        Get
            Return mProcess
        End Get
        Set(value As Process)
            mProcess = value
        End Set
    End Property

    Public Sub New(ByRef wApp As Office.Interop.Word.Application)
        ' A fresh GUID makes the caption unique, so another open Word window cannot match it.
        mGUID = System.Guid.NewGuid.ToString()

        mWordApplication = wApp

        If Not mWordApplication Is Nothing Then
            mWordApplication.Caption = mGUID
            mWordApplication.WindowState = Office.Interop.Word.WdWindowState.wdWindowStateMinimize
            ' The window has to be visible before the search, because a process with no visible
            ' main window has an empty MainWindowTitle.
            mWordApplication.Visible = True
            For Each proc As Process In Process.GetProcessesByName("winword") 'Loop all winword processes and look for the docment caption.
                If proc.MainWindowTitle = mWordApplication.Caption Then
                    mProcess = proc
                    ' The caption is reset only on a match. If nothing matches, Process stays
                    ' Nothing and the caption keeps the GUID.
                    mWordApplication.Caption = "Caliber Document" 'Reset to a friendly caption.
                    Exit For
                End If
            Next
        End If

    End Sub

End Class
