' Lets the user choose whether to archive, which kinds of items to archive, a month count and a
' local folder on the server. On load, the controls are filled from the global gArchiveOptions.
' The archive check box switches the three group boxes on or off, unless the customer type or the
' document-management option rules archiving out. Save runs IsValidated and sets DialogResult to
' OK only when it passes. The ArchiveOptions property builds a new object from the current
' controls each time it is read.
Imports Common_Objects.clsSharedFunctions
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports System.IO
Imports ToolTips.ToolTipFunctions

Public Class frmDXDocumentArchive
  ''' <summary>
  ''' Set once by the constructor and read only in the Load handler, which uses it to lock every
  ''' input and the Save button.
  ''' </summary>
  Private mReadOnly As Boolean = False

  ''' <summary>
  ''' When archiving is unchecked, the item check boxes and the path are ignored and fixed defaults
  ''' are returned: nothing selected, 6 months and an empty path. These are the same values that
  ''' Load puts in the controls for an unarchived setting.
  ''' </summary>
  Public ReadOnly Property ArchiveOptions() As Common_Objects.ArchiveOptions
    Get
      'set up the  archive values based on values selected 
      Dim aOptions As New Common_Objects.ArchiveOptions(False)

      If chkArchive.Checked Then
        'now let's determine what to archive...
        aOptions.Archive = True
        aOptions.PrintedDocuments = chkPrintedLetters.Checked
        aOptions.CheckStubImages = chkCheckStubImages.Checked
        aOptions.Documents = chkDocuments.Checked
        aOptions.Statements = chkStatements.Checked
        aOptions.Pictures = chkPictures.Checked
        aOptions.Months = Convert.ToInt32(udArchive.Value)
        aOptions.FilePath = txtArchivePath.Text
      Else
        aOptions.Archive = False
        aOptions.PrintedDocuments = False
        aOptions.CheckStubImages = False
        aOptions.Documents = False
        aOptions.Statements = False
        aOptions.Pictures = False
        aOptions.Months = 6
        aOptions.FilePath = ""
      End If

      Return aOptions
    End Get
  End Property

  Public Sub New(ByVal bReadOnly As Boolean)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.Icon = SharedObjects.Globals.Favicon

    mReadOnly = bReadOnly

  End Sub

  ''' <summary>
  ''' Returns True at once when archiving is unchecked. Otherwise it needs at least one item
  ''' selected, a non-blank path starting with a letter, and a parent folder that the
  ''' IsArchivePathValid procedure accepts. Each failure shows its own message and returns False.
  ''' </summary>
  Private Function IsValidated() As Boolean
    Dim sSQL As String = ""
    Dim sRes As String = ""
    Dim bIsValid As Boolean = False
    If chkArchive.Checked Then
      If chkPrintedLetters.Checked Or _
         chkCheckStubImages.Checked Or _
         chkDocuments.Checked Or _
         chkStatements.Checked Or chkPictures.Checked Then

        If txtArchivePath.Text.Trim = "" Then
          MsgBox("You must indicate an archive path first. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
          txtArchivePath.Focus()
          Return False
        End If
        ' Only the first character is tested here. A UNC path such as "\\server\share" or a
        ' relative name such as "1Archive" falls to Case Else.
        Select Case txtArchivePath.Text.Substring(0, 1).ToLower()
          Case "a" To "z"
            ' LastIndexOf finds the last back-slash, so the folder sent for checking is the parent
            ' folder. For example, "C:\Caliber Document Archive" is checked as "C:\". A value
            ' of 0 or -1 means there is no text before a back-slash.
            Dim iLastSlash As Integer = txtArchivePath.Text.LastIndexOf("\")
            ' A path such as "C:Archive" has no back-slash, so iLastSlash is -1 and the path is
            ' rejected as not local.
            If iLastSlash > 0 Then
              Dim sFolder As String = txtArchivePath.Text.Substring(0, iLastSlash + 1)
              ' Only the text up to and including the last back-slash goes into the procedure
              ' call, so the final folder name in the path is never checked.
              sSQL = "EXEC IsArchivePathValid " & sNull(sFolder, 1, True)
              Globals.DT.SelectScalarObject(sSQL, bIsValid, "b", sRes)
              If Not bIsValid Then
                'we have a problem..
                MsgBox("The archive path you provided is not a valid path. Please be sure the path is a LOCAL path on the Caliber server (e.g. C:\Caliber Document Archive). Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtArchivePath.Focus()
                txtArchivePath.SelectAll()
                Return False
              End If
            Else
              MsgBox("The archive path provided is not a LOCAL path.  It must start with a drive letter, colon, back-slash (e.g. C:\). Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
              txtArchivePath.Focus()
              Return False
            End If

          Case Else
            'we have an UNC or other error, since folders must exist on the database server we don't allow this...
            MsgBox("The archive path provided is not a LOCAL path.  It must start with a drive letter, colon, back-slash (e.g. C:\). Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtArchivePath.Focus()
            Return False
        End Select
      Else
        ' No focus is set because no single control is at fault.
        MsgBox("You must select something to archive first. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
        Return False
      End If
    End If
    Return True
  End Function

  ''' <summary>
  ''' If gArchiveOptions is Nothing, the controls keep their designer values. Setting
  ''' chkArchive.Checked here raises CheckedChanged, so a stored archive setting can be unchecked
  ''' again on load for ASP or local-folder customers.
  ''' </summary>
  Private Sub frmDocumentArchive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    'set up the  archive values based on values selected 
    If Not gArchiveOptions Is Nothing Then
      chkArchive.Checked = gArchiveOptions.Archive
      If gArchiveOptions.Archive Then
        'now let's determine what to archive...
        chkPrintedLetters.Checked = gArchiveOptions.PrintedDocuments
        chkCheckStubImages.Checked = gArchiveOptions.CheckStubImages
        chkDocuments.Checked = gArchiveOptions.Documents
        chkStatements.Checked = gArchiveOptions.Statements
        chkPictures.Checked = gArchiveOptions.Pictures
        ' NumericUpDown throws if Months lies outside the control's Minimum and Maximum.
        udArchive.Value = gArchiveOptions.Months
        txtArchivePath.Text = gArchiveOptions.FilePath
      Else
        chkPrintedLetters.Checked = False
        chkCheckStubImages.Checked = False
        chkDocuments.Checked = False
        chkStatements.Checked = False
        chkPictures.Checked = False
        udArchive.Value = 6
        txtArchivePath.Text = ""
      End If
    End If
    ' This runs after the values are loaded, so a read-only form still shows the current settings.
    ' Disabling chkArchive also stops CheckedChanged from re-enabling the groups.
    If mReadOnly Then
      chkArchive.Enabled = False
      gbWhat.Enabled = False
      gbWhen.Enabled = False
      gbWhere.Enabled = False
      btnSave.Enabled = False
    End If
  End Sub

  Private Sub chkArchive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkArchive.CheckedChanged
    'if archive is checked then enable the boxes
    If chkArchive.Checked And (gCustomerType = AlmeVo.Enums.CustomerTypes.CaliberASPSingleUser Or gCustomerType = AlmeVo.Enums.CustomerTypes.CaliberASPMultiUser) Then
      MsgBox("Archiving is not supported for Caliber ASP customers.", MsgBoxStyle.Information, "Feature Not Supported")
      chkArchive.Checked = False
      Exit Sub
    End If
    If chkArchive.Checked And gDocumentManagementOption.DocMgmtOption = AlmeVo.Enums.DocumentManagementOptions.LocalFolder Then
      MsgBox("Caliber is already saving all documents, images and large objects to your server's hard drive, therefore this archiving feature is not available.", MsgBoxStyle.Information, "Feature Not Available")
      chkArchive.Checked = False
      Exit Sub
    End If
    gbWhat.Enabled = chkArchive.Checked
    gbWhen.Enabled = chkArchive.Checked
    gbWhere.Enabled = chkArchive.Checked
  End Sub

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    'validate the data entered above and return the archive options structure
    If Me.IsValidated() Then
      Me.DialogResult = DialogResult.OK
    End If
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    'close button clicked 
    Me.DialogResult = DialogResult.Cancel
  End Sub

  Private Sub frmDocumentArchive_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ThemeTools.Functions.PaintGradient(sender.ClientRectangle, e)
  End Sub

  Private Sub pbHelpArchivePath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbHelpArchivePath.Click
    ' Each help picture box passes itself to GetNaviToolTip.
    GetNaviToolTip(sender)
  End Sub

  Private Sub pbHelpArchive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbHelpArchive.Click
    GetNaviToolTip(sender)
  End Sub

  Private Sub udArchive_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udArchive.ValueChanged
    ' The label switches to the singular only when the value is exactly 1.
    If udArchive.Value = 1 Then
      lblMonths.Text = "month"
    Else
      lblMonths.Text = "months"
    End If
  End Sub
End Class
