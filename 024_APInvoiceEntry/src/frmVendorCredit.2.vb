' Builds the vendor credit memo form, either from an existing memo or from a client, payee and
' payee type. Both constructors store the user in the shared gUsr and run InitializeComponent
' before LoadPermissions, which reads those roles and controls, and then each adds one grid row.
' LoadPermissions applies the read-only pass, removes the save button, and gates GL posting and
' voiding by role, with timing and fault logging around it.
Option Explicit On

Imports System.Reflection
Imports SharedObjects.Globals
Imports CaliberData
Imports ControlsLib
Imports Common_Objects
Imports Caliber.AP.BLL.Application
Imports Caliber.AP.BLL.APApplicationConverters
Imports Caliber.AP.Adapters
Imports APClasses
Imports Caliber.AP.BLL.Entities
Imports Caliber.AP.BLL

Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm

    Private curPayeeID As Integer = 0
    Private bSelecting As Boolean = False
    Private arColumns As New ArrayList
    Private bIsFirst As Boolean = True
    Private bSwitching As Boolean = False
    Private arGLExpense As New ArrayList
    Private arGLExpenseIDS As New ArrayList
    Private arAPDebitAccount As New ArrayList
    Private arAPDebitAccountIDs As New ArrayList
    Private arCostCenter As New ArrayList
    Private bIsLoading As Boolean = False
    Private bLoadingLineItems As Boolean = False
    Private arVendorCodes As New ArrayList
    Private bReadOnly As Boolean = False
    Private mAutoCheckPostToGL As Boolean = False
    Private bVendorLeaving As Boolean = False
    Private mbReadOnly As Boolean = False
    Private mPrevSelectedAccount As Integer = -1
    Private theString As String = ""
    Private mMustMatch As Boolean = True


    Public Sub New(ByVal vcm As VendorCreditMemo, ByVal u As SharedObjects.Usr, ByVal bReadOnly As Boolean)
        mbReadOnly = True
        ' gUsr has to be set before LoadPermissions runs, because that method checks the user's
        ' roles.
        gUsr = u
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        LoadPermissions()
        Me.mCurVendorCredit = vcm
        Me.mCurPayeeType = vcm.PayeeType
        dgMain.Rows.Add()
        dgMain.TabStop = True
    End Sub
    Public Sub New(ByVal u As SharedObjects.Usr, ByVal iClientID As Integer, ByVal iPayeeID As Integer, ByVal iPayeeType As AlmeVo.Enums.ObjectTypes, ByVal bReadOnly As Boolean)
        mbReadOnly = True
        gUsr = u
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        LoadPermissions()
        dgMain.Rows.Add()
        Me.curClientID = iClientID
        Me.curPayeeID = iPayeeID
        Me.mCurPayeeType = iPayeeType
        ' Only this constructor, which starts without an existing memo, turns on
        ' mAutoCheckPostToGL.
        mAutoCheckPostToGL = True
        dgMain.TabStop = True
    End Sub
    Private Sub LoadPermissions()
        ' Reflection with an empty type array selects the parameterless LoadPermissions for the
        ' timing logger, and the same lookup is repeated for Fault and Log.
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            If Not gUsr.CheckRoleProperty("Manage Invoices", True) AndAlso Not mCurVendorCredit Is Nothing Then
                bReadOnly = True
            End If
            bReadOnly = True
            If bReadOnly Then
                Dim arExclude As New ArrayList
                arExclude.Add(btnClose)
                arExclude.Add(btnSave)
                SharedObjects.Functions.RecurseReadonlyControls(Me, arExclude)
            End If

            ' The save button is spared by the read-only pass and then taken off the form, so it
            ' is gone whatever the role checks return.
            Controls.Remove(btnSave)

            ' This can only turn the checkbox off, so a user without the posting role never gets
            ' it re-enabled here.
            If chkPostToGL.Enabled AndAlso Not gUsr.CheckRoleProperty("Post Invoices to GL", True) Then
                chkPostToGL.Enabled = False
            End If

            ' The void button is set both ways, so it follows the role result exactly.
            tsbVoidCredit.Enabled = gUsr.CheckRoleProperty("Void Invoices", True)


        Catch ex As Exception
            ' The fault is logged and then rethrown with its stack intact, and the Finally block
            ' still logs the elapsed milliseconds.
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
