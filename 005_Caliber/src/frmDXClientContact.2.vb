' Partial form code that sets up a client contact editor: each constructor decides whether the
' form is read-only, records the client ID and picks the starting tab, and SetMembership ticks the
' group list entries matching the contact's memberships. The read-only decision is made right
' after InitializeComponent, before the tab is chosen. SetMembership depends on curClientContact
' and the clstGroups items both being filled before it runs.
Option Explicit On

Imports CommonClasses
Imports APClasses
Imports Common_Objects
Imports Caliber.Base.Classes
Imports Caliber.Base.Classes.Alert
Imports Caliber.Base.Enums
Imports Caliber.Core.Extensions

Imports DevExpress.XtraBars.Docking2010

Imports CaliberDocuments
Imports Caliber.Core.Security

Partial Public Class frmDXClientContact
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents lblAccountNumber As DevExpress.XtraEditors.LabelControl
    Private WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Private WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Private WithEvents chkAuthorizedInvoiceApprover As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkDefaultSigner As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkAuthorizedSigner As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkAllowWebAccess As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkAllowMobileAccess As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkAllowDesktopAccess As DevExpress.XtraEditors.CheckEdit
    Private WithEvents pnlPhoto As DevExpress.XtraEditors.PanelControl
    Private WithEvents pbPhoto As PictureBox
    Private WithEvents Label15 As DevExpress.XtraEditors.LabelControl
    Private WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Private WithEvents pbSig As PictureBox
    Private WithEvents Label49 As DevExpress.XtraEditors.LabelControl
    Private WithEvents uNotes As Notes.ucNotes
    Private WithEvents uDocs As CaliberDocuments.ucDXDocuments
    Private WithEvents uAPIChangeLog As ucDXAPIChangeLog
    Private WithEvents btnDeletePhoto As DevExpress.XtraEditors.PictureEdit
    Private WithEvents btnLoadPhoto As DevExpress.XtraEditors.PictureEdit
    Private WithEvents btnDeleteSig As DevExpress.XtraEditors.PictureEdit
    Private WithEvents btnResizeSig As DevExpress.XtraEditors.PictureEdit
    Private WithEvents btnLoadSig As DevExpress.XtraEditors.PictureEdit
    Private WithEvents rgCredentials As DevExpress.XtraEditors.RadioGroup
    Private WithEvents pbView As DevExpress.XtraEditors.PictureEdit
    Private WithEvents ofdSig As OpenFileDialog
    Private WithEvents dtEnd As ControlsLib.BMDatePicker
    Private WithEvents imageCollection1 As DevExpress.Utils.ImageCollection

    Private mOwners As New List(Of Contact)
    Private mOccupants As New List(Of Contact)
    Private mVendors As New List(Of Vendor)
    Dim bIsReadOnly As Boolean = False
    Dim bOrigSync As Boolean = False
    Dim bIsImageNotFound As Boolean = True
    Dim bIsLoading As Boolean = True
    Dim bItemCheckChanged As Boolean = False

#Region "Contact Selection"


    Dim mListOfNames As New List(Of ListItem)
    ''' <summary>
    ''' Zero until a constructor runs; the first constructor stores the passed ID as given,
    ''' including -1 for a vendor contact, and the second copies it from the contact.
    ''' </summary>
    Dim mClientID As Integer = 0

    ''' <param name="iClientID">Use to create a new Client Contact (pass -1 for a Vendor Contact)</param>
    Public Sub New(ByVal iClientID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' When the current client's main module is AP the form opens read-only; if reading the
        ' current client throws, the exception is ignored and bIsReadOnly keeps its default of
        ' False.
        Try
            If Globals.gCore.CurrentClient.MainModule = AlmeVo.Enums.CaliberMainModules.AP Then
                bIsReadOnly = True
            End If
        Catch ex As Exception

        End Try
        mClientID = iClientID


        ' Add any initialization after the InitializeComponent() call.
        tabMain.SelectedTab = tabMain.Items.Item(0)
    End Sub

    ''' <summary>
    ''' Used to select a Client Contact
    ''' </summary>
    ''' <param name="selTabIndex">0 = Personal, 1 = Business, 2 = Bank, 3 = Contact, 4 = API Change Log, 5 = Documents, 6 = Notes</param>
    Public Sub New(ByRef cc As ClientContact, ByVal bIsEditable As Boolean, Optional ByVal selTabIndex As Integer = 0)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        Try
            ' Overrides the caller's request, so an AP main module forces read-only: New(cc, True)
            ' under AP ends with bIsReadOnly = True.
            If Globals.gCore.CurrentClient.MainModule = AlmeVo.Enums.CaliberMainModules.AP Then
                bIsEditable = False
            End If
        Catch ex As Exception

        End Try
        curClientContact = cc
        ' The client ID is taken from the contact itself rather than from a separate parameter.
        mClientID = cc.ClientID

        ' Uses the flag after the AP override above, so the caller's choice only applies outside
        ' AP.
        bIsReadOnly = Not bIsEditable
        ' Add any initialization after the InitializeComponent() call.
        tabMain.SelectedTab = tabMain.Items.Item(selTabIndex)
    End Sub

    ''' <summary>
    ''' Runs once for each membership, scanning clstGroups for the item whose Value equals its
    ''' ContactGroupID, checking and selecting it, then moving to the next membership; memberships
    ''' with no matching item are skipped, and the selection ends on the last one matched.
    ''' </summary>
    Private Sub SetMembership()
        ' Clears the selection first, so if no membership matches, no item is left selected.
        clstGroups.SelectedIndex = -1
        For Each cm As ClientContactMembership In curClientContact.MemberOf
            For Each it As ListItem In clstGroups.Items
                If it.Value = cm.ContactGroupID Then
                    clstGroups.SetItemChecked(clstGroups.Items.IndexOf(it), True)
                    clstGroups.SelectedIndex = clstGroups.Items.IndexOf(it)
                    ' Stops after the first matching item, so a duplicate group value in the list
                    ' is never checked twice for one membership.
                    Exit For
                End If
            Next
        Next
    End Sub


#End Region
End Class
