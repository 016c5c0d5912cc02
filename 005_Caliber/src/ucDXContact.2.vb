' Declares the per-instance flags, list and edit mode of this DevExpress XtraUserControl partial,
' builds its designer components in the constructor, and releases them when the control is
' disposed.
Partial Public Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Private Declarations "
#Region "Screen Level Variables"

    Dim _Loading As Boolean = True
    Dim _Photo1Changed As Boolean = False
    Dim _Photo2Changed As Boolean = False
    Dim _IsImage1NotFound As Boolean = True
    Dim _IsImage2NotFound As Boolean = True

    ''' <summary>
    ''' Created empty with each instance, so it is never Nothing.
    ''' </summary>
    Private _ARCFDataObjects As New ArrayList
    Private _DontShow As Boolean = False
    Private _LoadedFamily As Boolean = False
    Private _LoadedPets As Boolean = False
    Private _LoadedAltAddresses As Boolean = False
    Private _LoadedPictures As Boolean = False
    Private _LoadedPhones As Boolean = False
    Private _LoadedEmails As Boolean = False
    Private _LoadedDirectoryOptOuts As Boolean = False
    Private _LoadedAPIChangeLog As Boolean = False
    Private _MailingMatrixChanged As Boolean = False
    Private _IsNew As Boolean = False
    Private _OwnerOccChanging As Boolean = False
    Private _ForceMM As Boolean = False

    Private _IsRentalOwnerAccount As Boolean = False
    Private _IsRentalTenantAccount As Boolean = False

    Private Property _ContactEditMode As ContactEditMode = ContactEditMode.All
    Private _ReadOnly As Boolean = False

#End Region
#End Region

    ''' <summary>
    ''' VB runs every field initializer above before this body, so all flags already hold their
    ''' defaults when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit Dispose and only when it
        ' exists; the base call runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

End Class
