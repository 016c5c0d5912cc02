' Lets the user pick a file from disk, builds a Document record from its bytes and name, attaches
' it to the stage given at construction, and saves it through a connection built from global
' settings. Browsing fills in the path and a title taken from the file name. Select checks the
' path and calls UploadFile. It closes the form with OK only when the save produced a nonzero ID,
' which callers then read from DocumentID. Cancel closes without saving.
Imports System.IO
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

Public Class frmSelectDocument
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Class Level Vars"
    ''' <summary>
    ''' Stays 0 until a save succeeds; btnSelect_Click treats 0 as a failed upload.
    ''' </summary>
    Private mDocumentID As Integer
    Private StageID As Integer
#End Region

#Region "Properties"

    Public ReadOnly Property DocumentID() As Integer
        Get
            DocumentID = mDocumentID
        End Get
    End Property

#End Region

#Region "Events"

    Public Sub New(ByVal iStageID As Integer)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        StageID = iStageID
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFile.Text = ofd.FileName
            ' Title example: C:\Docs\plan.v2.pdf gives plan.v2.pdf, then cutting at the last dot
            ' gives plan.v2.
            txtDocumentTitle.Text = ofd.FileName.Substring(ofd.FileName.LastIndexOf("\") + 1)
            If txtDocumentTitle.Text.LastIndexOf(".") >= 0 Then
                txtDocumentTitle.Text = txtDocumentTitle.Text.Substring(0, txtDocumentTitle.Text.LastIndexOf("."))
            End If
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        If txtFile.Text.Trim = "" Then
            MsgBox("You must first select a file.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            btnBrowse.Focus()
            Exit Sub
        End If
        If File.Exists(txtFile.Text) = False Then
            MsgBox("The file name/path you selected does not exist.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            btnBrowse.Focus()
            Exit Sub
        End If

        UploadFile()
        ' On failure UploadFile shows its own message and never sets mDocumentID, so the form
        ' stays open for another try.
        If mDocumentID = 0 Then Exit Sub
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

#End Region

#Region "Functions"

    Private Sub UploadFile()
        Dim docPDF As Document
        Dim b As Byte()
        Dim sError As String = ""

        docPDF = New Document
        ' The whole file is read into memory at once and stored in Bin.
        b = File.ReadAllBytes(txtFile.Text)
        docPDF.AddedBy = gUsr.DisplayFL
        docPDF.Bin = b
        docPDF.CreatedBy = gUsr.RefID
        docPDF.DocPath = txtFile.Text
        docPDF.DocTitle = txtDocumentTitle.Text
        ' The extension is stored without its leading dot, for example "pdf"; a file with no
        ' extension gives an empty string.
        docPDF.Extension = Path.GetExtension(txtFile.Text).TrimStart("."c)
        docPDF.ItemType = ObjectTypes.Document
        docPDF.ItemID = StageID
        docPDF.UploadDate = Now
        If Not docPDF.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), sError) Then
            MsgBox("The document could not be saved.  " & sError, MsgBoxStyle.Exclamation, "Save Error")
            Exit Sub
        End If
        mDocumentID = docPDF.ID
    End Sub

#End Region

    Private Sub frmSelectTemplate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
            ' Redraws the gradient background on every paint of the form.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.GoldenOrange)
    End Sub

End Class
