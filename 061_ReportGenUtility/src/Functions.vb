' Keeps one shared report viewer window and one shared data object for the process, each created
' on first use. The ShowReportViewer overloads add a page to the viewer, creating it if needed,
' and the thread-safe variant moves the call onto the UI thread through Invoke. Link clicks from
' the viewer are re-raised as a module event. KillSRV and KillDT drop these shared instances so
' the next access builds new ones.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports CaliberData
Imports CaliberData.CalObjects
Imports AlmeVo.Validations
Imports System.Web
Imports AlmeVo
Imports CommonClasses
Imports System.Reflection

Public Module Functions
    Private WithEvents msrv As frmSuperReportViewer
    ''' <summary>
    ''' Only clears the reference without closing the form, so the next ShowReportViewer call
    ''' creates a new viewer.
    ''' </summary>
    Public Sub KillSRV()
        msrv = Nothing
    End Sub
    Public ReadOnly Property SRV As frmSuperReportViewer
        Get
            Return msrv
        End Get
    End Property
    Public Sub ShowReportViewer(ro As CommonClasses.ReportBase, Optional bShowSendLetterButton As Boolean = False)

        If msrv Is Nothing Then
            msrv = New frmSuperReportViewer("")
        End If
        msrv.AddPage(ro, bShowSendLetterButton)
        msrv.Show()
        msrv.BringToFront()
        msrv.Refresh()
        msrv.BringToFront()
    End Sub
    Public Sub ShowReportViewer(sHTML As String, rt As AlmeVo.Enums.ReportTypes, ReportName As String)
        If msrv Is Nothing Then
            msrv = New frmSuperReportViewer("")
        End If
        msrv.AddPage(sHTML, rt, ReportName)
        msrv.Show()
        msrv.BringToFront()
        msrv.BringToFront()
    End Sub
    Public Delegate Sub ShowReportViewer_Delegate(ro As CommonClasses.ReportBase, bShowSendLetterButton As Boolean)
    Public Sub ShowReportViewer_ThreadSafe(ro As CommonClasses.ReportBase, Optional bShowSendLetterButton As Boolean = False)
        If msrv Is Nothing Then
            ' With no viewer yet, create it on the UI thread of an open form when called from
            ' another thread.
            If System.Windows.Forms.Application.OpenForms.Count > 0 AndAlso System.Windows.Forms.Application.OpenForms(0).InvokeRequired Then
                ' Re-enters this method on the UI thread, so the viewer is created there and that
                ' thread owns the form.
                Dim dNew As New ShowReportViewer_Delegate(AddressOf ShowReportViewer_ThreadSafe)
                System.Windows.Forms.Application.OpenForms(0).Invoke(dNew, New Object() {ro, bShowSendLetterButton})
                Return
            End If
            msrv = New frmSuperReportViewer("")
        End If
        ' Invoke blocks the caller until the page has been added on the viewer's thread.
        If msrv.InvokeRequired Then
            Dim d As New ShowReportViewer_Delegate(AddressOf ShowReportViewer_ThreadSafe)
            msrv.Invoke(d, New Object() {ro, bShowSendLetterButton})
        Else
            msrv.AddPage(ro, bShowSendLetterButton)
            msrv.Show()
            msrv.BringToFront()
            msrv.Refresh()
            msrv.BringToFront()
        End If
    End Sub
    Private Delegate Sub BrintToFrontDelegate()
    Public Sub BringToFront_THREADSAFE()
        If Not msrv Is Nothing Then
            If msrv.InvokeRequired Then
                ' Re-invokes itself on the viewer's thread, where InvokeRequired is false and the
                ' Else branch runs.
                Dim bringToFrontFunction As BrintToFrontDelegate = AddressOf BringToFront_THREADSAFE
                msrv.Invoke(bringToFrontFunction)
            Else
                msrv.BringToFront()
            End If
        End If
    End Sub
    Public Event Link_Clicked(url As String)
    ''' <summary>
    ''' Because msrv is WithEvents, a newly assigned viewer is hooked to this handler automatically.
    ''' </summary>
    Private Sub msrv_Link_Clicked(url As String) Handles msrv.Link_Clicked
        RaiseEvent Link_Clicked(url)
    End Sub
End Module

Public Module Globals
    Public gUserItemsPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\"
    Public gCaliberExpress As Boolean = False
    Private gDT As Data
    Public Property DT As CaliberData.Data
        Get
            ' Only the first read caches the Express flag; assigning DT through the setter skips
            ' this, so gCaliberExpress keeps its earlier value.
            If gDT Is Nothing Then
                gDT = New Data()
                gCaliberExpress = gDT.IsCaliberExpress(True)
            End If
            Return gDT
        End Get
        Set(value As CaliberData.Data)
            gDT = value
        End Set
    End Property

    ''' <summary>
    ''' After disposal the next DT read builds a fresh instance and re-evaluates gCaliberExpress.
    ''' </summary>
    Public Sub KillDT()
        If Not gDT Is Nothing Then
            gDT.Dispose()
            gDT = Nothing
        End If
    End Sub
End Module

Public Class KillDT
    ''' <summary>
    ''' Creating an instance only runs Globals.KillDT; the object holds no state.
    ''' </summary>
    Public Sub New()
        Globals.KillDT()
    End Sub
End Class
