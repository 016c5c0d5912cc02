' A dialog form edits one Document's title and web visibility, and can upload a file for it. The
' caller sets CurrentDoc before showing the form. Load fills the controls from it, and Save copies
' them back and sets DialogResult to OK. Upload reuses Save through PerformClick and uploads only
' when that left the result at OK. The folder button stores a category ID in mWebCategoryID, which
' Save checks and copies into the document.
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports SharedObjects

Public Class frmEditDocument
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Top level functions and variables"
    ''' <summary>
    ''' Edited in place. Save, Upload and the folder button read it without a null check, so
    ''' CurrentDoc must be set before those run.
    ''' </summary>
    Private mCurDoc As Document
    Private bUseCaliberWeb2 As Boolean

    ' web page related variables
    Private mAllowWeb As Boolean
    ''' <summary>
    ''' Zero means no folder is chosen. Save rejects a web-visible document under CaliberWeb2 while
    ''' this is still zero.
    ''' </summary>
    Private mWebCategoryID As Integer = 0
    Private ClientID As Integer = 0

    Sub New()
        InitializeComponent()
        Me.Icon = Favicon

        mAllowWeb = False
    End Sub
    ''' <summary>
    ''' Sets the shared gUsr that Upload uses for the connection and AddedBy. The web flags keep
    ''' their False defaults, so the web checkbox and folder panel stay hidden.
    ''' </summary>
    Sub New(ByVal oUsr As Usr)
        InitializeComponent()
        Me.Icon = Favicon

        gUsr = oUsr
    End Sub

    Public Sub New(ByVal iClientID As Integer, ByVal bClientUsesCaliberWeb2 As Boolean, ByVal bAllowWeb As Boolean)
        InitializeComponent()
        Me.Icon = Favicon

        ClientID = iClientID
        bUseCaliberWeb2 = bClientUsesCaliberWeb2
        mAllowWeb = bAllowWeb
    End Sub

    Private Sub frmEditDocument_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not (mCurDoc Is Nothing) Then
            txtDocTitle.Text = mCurDoc.DocTitle

            ' figure out checkbox
            If mAllowWeb = True Then
                chkWeb.Checked = mCurDoc.DisplayOnWeb
                chkWeb.Visible = True
            Else
                chkWeb.Checked = False
                chkWeb.Visible = False
            End If
        End If

        ' The folder panel is visible only when both the CaliberWeb2 and web-allowed flags are
        ' true.
        pnlFolder.Visible = bUseCaliberWeb2 And mAllowWeb

        If bUseCaliberWeb2 And chkWeb.Checked = True Then
            ' For a web-visible document, the folder text is looked up from the document, client
            ' and mWebCategoryID. Otherwise the ID is reset to zero, so Save needs a fresh pick.
            txtFolder.Text = CommonFunctions.GetWebDocFolder(mCurDoc.ID, ClientID, mWebCategoryID)
        Else
            mWebCategoryID = 0
        End If
    End Sub

    ReadOnly Property DocTitle() As String
        Get
            Return txtDocTitle.Text.Trim
        End Get
    End Property

    Property CurrentDoc() As Document
        Get
            Return mCurDoc
        End Get
        Set(ByVal arg As Document)
            mCurDoc = arg
        End Set
    End Property

    ReadOnly Property WebCategoryID() As Integer
        Get
            Return mWebCategoryID
        End Get
    End Property
#End Region

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' validate
        If bUseCaliberWeb2 And chkWeb.Checked = True And mWebCategoryID = 0 Then
            ' For example, ticking web without picking a folder lands here. DialogResult is left
            ' unchanged, so the form stays open.
            MsgBox("If you are going to have this document viewable on Caliber Portal, you must first select a document folder. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Return
        End If

        ' set the new props
        mCurDoc.DocTitle = txtDocTitle.Text
        mCurDoc.DisplayOnWeb = chkWeb.Checked
        ' The category is written only for web-visible documents, so unticking keeps the
        ' document's old category.
        If mCurDoc.DisplayOnWeb Then
            mCurDoc.WebCategoryID = mWebCategoryID
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        Dim DocumentPath As String = ""
        Dim msg As String = ""
        Dim basePath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

        ' Presets the dialog to the local copy's path, such as Documents\Doc_42.pdf for ID 42 with
        ' extension "pdf".
        ofd.FileName = basePath & "Documents\Doc_" & mCurDoc.ID & "." & mCurDoc.Extension

        Select Case ofd.ShowDialog
            Case System.Windows.Forms.DialogResult.Cancel
                Return
            Case Else
                ' If the chosen file does not exist, DocumentPath stays empty.
                If IO.File.Exists(ofd.FileName) Then DocumentPath = ofd.FileName
        End Select

        mCurDoc.DocPath = DocumentPath
        ' Keeps the text after the last dot of the file name, so "report.v2.pdf" gives "pdf". If no file was
        ' picked, DocPath is empty and so is Extension.
        mCurDoc.Extension = IO.Path.GetExtension(mCurDoc.DocPath).TrimStart("."c)

        ' save properties
        btnSave.PerformClick()
        ' A failed validation in Save leaves DialogResult not OK, so no upload is attempted.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then Return

        If mCurDoc.UploadFile(New ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr), ofd.FileName, msg, True) Then
            MsgBox("Document was successfully uploaded.", MsgBoxStyle.Information, "Upload Complete")
            mCurDoc.AddedBy = CStr(gUsr.DisplayFL)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("Document failed to upload properly.  The error message was:  " & msg, MsgBoxStyle.Exclamation, "Upload Failed")
            ' Setting None overrides the OK that Save set, so the form stays open after a failed
            ' upload.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub chkWeb_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeb.CheckedChanged
        ' The folder panel is enabled only while web display is ticked.
        pnlFolder.Enabled = chkWeb.Checked
    End Sub

    Private Sub btnFolder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click

        Using frm As New frmSelectClientWebDocumentFolder(ClientID, mCurDoc.WebCategoryID, False)
        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The selected node's Tag holds a DataRow, and its CategoryID column becomes the
            ' folder ID. The one-argument lookup then gives the folder's display text.
            mWebCategoryID = CInt(CType(frm.tvMain.SelectedNode.Tag, System.Data.DataRow)("CategoryID"))
            txtFolder.Text = CommonFunctions.GetWebDocFolder(mWebCategoryID)
        End If
        End Using

    End Sub

    Private Sub frmEditDocument_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
