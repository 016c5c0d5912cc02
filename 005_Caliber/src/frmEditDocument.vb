''' <summary>
''' Dialog for editing one document's title and web-display flag, with an optional web folder choice
''' and file upload. The constructor keeps the passed document and whether web options are shown.
''' Load fills the controls and, when the second web option is on and the document is marked for
''' web, runs a stored procedure that returns the folder text and sets the web category ID. Save
''' refuses web display while that ID is 0; otherwise it writes title and flag back into the same
''' document object and closes with OK. Upload runs Save first and uploads only if Save succeeded,
''' and callers read Doc, DocumentTitle and WebCategoryID afterwards.
''' </summary>
Public Class frmEditDocument

   Private curDoc As CommonClasses.Document
   Private mAllowWeb As Boolean = False
   Private mWebCategoryID As Integer = 0
   ''' <summary>
   ''' Stays 0 while no folder is known, and is set by GetWDFolder and by the folder picker.
   ''' </summary>
   Public ReadOnly Property WebCategoryID As Integer
      Get
         WebCategoryID = mWebCategoryID
      End Get
   End Property
   Public ReadOnly Property DocumentTitle As String
      Get
         DocumentTitle = txtDocTitle.Text
      End Get
   End Property
   Public ReadOnly Property Doc As CommonClasses.Document
      Get
         Doc = curDoc
      End Get
   End Property
   Public Sub New(oDoc As CommonClasses.Document, Optional bAllowWeb As Boolean = False)

      ' This call is required by the designer.
      InitializeComponent()
      Icon = SharedObjects.Globals.Favicon

      ' Add any initialization after the InitializeComponent() call.
      curDoc = oDoc
      mAllowWeb = bAllowWeb
   End Sub
   ''' <summary>
   ''' Both overloads only choose the stored procedure and its arguments, and GetWDFolder runs it
   ''' and reads the result.
   ''' </summary>
   Private Function GetWebDocFolder(DocID As Integer, ClientID As Integer) As String
      Dim sql As String = ""
      sql = "EXEC GetWebDocFolderHierarchy " & AlmeVo.xNullFunctions.iNull(DocID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
      Return GetWDFolder(sql)
   End Function
   Private Function GetWebDocFolder(CategoryID As Integer) As String
      Dim sql As String = ""
      sql = "EXEC GetWebDocFolderHierarchyByCategoryID " & AlmeVo.xNullFunctions.iNull(CategoryID, 1, True)
      Return GetWDFolder(sql)
   End Function
   Private Function GetWDFolder(sql As String) As String
      Dim ds As New DataSet
      Dim dr As DataRow
      Dim sError As String = ""
      Dim sFolderNm As String = ""
      ' Reset first, so a failed query or an empty result leaves no category, and Save then blocks
      ' web display.
      mWebCategoryID = 0
      If DT.SelectFill(sql, "H", ds, sError) Then
         For Each dr In ds.Tables("H").Rows
            sFolderNm = AlmeVo.xNullFunctions.sNull(dr.Item("Folder"), 0, True)
            mWebCategoryID = AlmeVo.xNullFunctions.iNull(dr.Item("CategoryID"), 0, True)
            ' Only the first returned row counts, and any later rows are ignored.
            Exit For
         Next
      End If

      GetWDFolder = sFolderNm
   End Function
   Private Sub frmEditDocument_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      If Not curDoc Is Nothing Then
         txtDocTitle.Text = curDoc.DocTitle

         If mAllowWeb Then
            chkWeb.Checked = curDoc.DisplayOnWeb
            chkWeb.Visible = True
            pnlFolder.Visible = True
         Else
            chkWeb.Checked = False
            chkWeb.Visible = False
            pnlFolder.Visible = False
         End If
      End If

      If gMgmtCO.UseCaliberWeb2 And chkWeb.Checked Then
         txtFolder.Text = GetWebDocFolder(curDoc.ID, gCore.CurrentClient.ClientID)
      Else
         mWebCategoryID = 0
      End If

   End Sub

   Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
      ' For example, web checked with category 0 shows the message and returns without setting
      ' DialogResult, so the dialog stays open.
      If gMgmtCO.UseCaliberWeb2 And chkWeb.Checked And mWebCategoryID = 0 Then
         MsgBox("If you are going to have this document viewable on Caliber Portal, you must first select a document folder. Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Validation Error")
         Exit Sub
      End If

      ' The document passed to the constructor is changed in place, so the caller sees the edits
      ' even without reading Doc.
      curDoc.DocTitle = txtDocTitle.Text
         curDoc.DisplayOnWeb = chkWeb.Checked
      Me.DialogResult = DialogResult.OK

   End Sub

   Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
      Me.DialogResult = DialogResult.Cancel
   End Sub

   Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
      Dim sError As String = ""

      ' Suggests a default name in the user's Documents folder, built from the document ID and its
      ' current extension.
      ofd.FileName = gUserSettingsPath & "Documents\Doc_" & curDoc.ID & "." & curDoc.Extension
      If ofd.ShowDialog = DialogResult.OK Then
         If System.IO.File.Exists(ofd.FileName) Then
            curDoc.DocPath = ofd.FileName
            ' The extension is the text after the last dot of the file name, so "Lease.v2.pdf" gives
            ' "pdf"; with no dot it is empty.
            curDoc.Extension = System.IO.Path.GetExtension(curDoc.DocPath).TrimStart("."c)
            ' Runs Save's folder check and stores title and flag before any upload.
            btnSave.PerformClick()
            ' A save refused by its check leaves DialogResult unset, and nothing is uploaded then.
            If Me.DialogResult <> DialogResult.OK Then Exit Sub
            If curDoc.UploadFile(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), ofd.FileName, sError, True) Then
               MsgBox("Document was successfully uploaded.", vbInformation + vbOKOnly, "Upload Complete")
               Me.DialogResult = DialogResult.OK
            Else
               MsgBox("Document failed to upload properly.  The error message was:  " & sError, vbExclamation + vbOKOnly, "Upload Failed")
            End If
         End If
      End If
   End Sub

   Private Sub chkWeb_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeb.CheckedChanged
      ' The folder panel can only be used while web display is checked.
      pnlFolder.Enabled = chkWeb.Checked
   End Sub

   Private Sub btnFolder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click
      Dim frm As New frmSelectClientWebDocumentFolder(gCore.CurrentClient.ClientID)
      If frm.ShowDialog() = DialogResult.OK Then
         ' The picker stores a DataRow in each tree node's Tag, and its CategoryID is taken from
         ' there.
         Dim t As DataRow = CType(frm.tvMain.SelectedNode.Tag, DataRow)
         mWebCategoryID = CInt(t.Item("CategoryID"))
         ' The lookup resets mWebCategoryID from its own result, so if the query returns no row,
         ' the chosen ID goes back to 0.
         txtFolder.Text = GetWebDocFolder(mWebCategoryID)
      End If
   End Sub

   Private Sub frmEditDocument_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
      Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
   End Sub
End Class
