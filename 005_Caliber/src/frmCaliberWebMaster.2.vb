' Holds the form's private state flags and providers list, builds its designer controls on
' construction, and frees the designer's component container on disposal.
Imports Common_Objects

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer

#Region "Private Variables"
    Private bSelect As Boolean = True
    Private bGlobalCheck As Boolean = False
    Private bIsDragging As Boolean = False
    Private bMouseIsDown As Boolean = False
    Private ptDragStart As New System.Drawing.Point()
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Starts as an empty list, so it is never Nothing before being filled.
    ''' </summary>
    Private PaymentProviders As New List(Of CaliberWebPaymentProvider)
    Private bIsSelectingFile As Boolean = False
    Private bShowDirectoryListingTab As Boolean = False
    Private bIsAlreadyDragging As Boolean = False
    Private mFailureMessage As String = ""
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, and only if the container was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally, so base cleanup still happens if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
