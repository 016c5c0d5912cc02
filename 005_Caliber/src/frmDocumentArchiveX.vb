''' <summary>
''' Dialog that edits the document-archiving settings. On Load it copies the global gArchiveOptions
''' into the controls, and chkArchive turns the What, When and Where group boxes on or off. The
''' ArchiveOptions property reads the controls back into a new object. Save sets DialogResult to OK
''' only after IsValidated passes. That check requires at least one item, a path starting with a
''' letter, and a True result from the server's IsArchivePathValid for the path's parent folder.
''' Nothing in this form writes to gArchiveOptions, so the caller must read ArchiveOptions after the
''' dialog closes.
''' </summary>
Public Class frmDocumentArchiveX

#Region "Private Variables"
    ''' <summary>
    ''' Set only by the constructor. Load uses it to disable every editing control and Save, so the
    ''' dialog can only show the settings.
    ''' </summary>
    Private mReadOnly As Boolean = False
#End Region

#Region "Functions"
    ''' <summary>
    ''' Builds a new object on every read. When archiving is unchecked, all flags are cleared,
    ''' Months becomes 6 and FilePath becomes empty, whatever the controls still show. These are the
    ''' same defaults Load applies.
    ''' </summary>
    Public ReadOnly Property ArchiveOptions() As Common_Objects.ArchiveOptions
        Get
            Dim mOptions As New Common_Objects.ArchiveOptions(False)

            If chkArchive.Checked Then
                mOptions.Archive = True
                mOptions.PrintedDocuments = chkPrintedLetters.Checked
                mOptions.CheckStubImages = chkCheckStubImages.Checked
                mOptions.Documents = chkDocuments.Checked
                mOptions.Statements = chkStatements.Checked
                mOptions.Pictures = chkPictures.Checked
                ' The up-down control's Value is a Decimal, so CInt converts it to the whole
                ' number of months.
                mOptions.Months = CInt(udArchive.Value)
                mOptions.FilePath = txtArchivePath.Text
            Else
                mOptions.Archive = False
                mOptions.PrintedDocuments = False
                mOptions.CheckStubImages = False
                mOptions.Documents = False
                mOptions.Statements = False
                mOptions.Pictures = False
                mOptions.Months = 6
                mOptions.FilePath = ""
            End If

            ArchiveOptions = mOptions

        End Get
    End Property

    ''' <summary>
    ''' The flag is only stored here and takes effect in Load, so it must be given before the form
    ''' is shown.
    ''' </summary>
    Public Sub New(ByVal bReadOnly As Boolean)

        ' This method is necessary for the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mReadOnly = bReadOnly
    End Sub


    ''' <summary>
    ''' Returns True at once when archiving is off. Otherwise it checks in order and stops at the
    ''' first failure after showing a message, usually moving focus to the path box.
    ''' </summary>
    Private Function IsValidated() As Boolean

        Dim vDataCode As String = ""
        Dim cSQLString As String = ""

        If chkArchive.Checked Then
            If Not (chkPrintedLetters.Checked Or chkCheckStubImages.Checked Or chkDocuments.Checked Or chkStatements.Checked Or chkPictures.Checked) Then
                MsgBox("You must select something to archive first. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Return False
            End If

            If txtArchivePath.Text.Trim = "" Then
                MsgBox("You must indicate an archive path first. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtArchivePath.Focus()
                Return False
            Else
                Dim mFolder As String = ""
                Dim mValid As Boolean = False

                ' Only the first character of the untrimmed text is tested. For example, " C:\x"
                ' fails here because of its leading space, while "cx" passes this step and is left
                ' to the checks below.
                Select Case txtArchivePath.Text.Substring(0, 1).ToLower
                    Case "a" To "z"


                    Case Else
                        MsgBox("The archive path provided is not a LOCAL path.  It must start with a drive letter, colon, back-slash (e.g. C:\). Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                        txtArchivePath.Focus()
                        Return False
                End Select

                ' Only the text up to and including the last back-slash is sent to the server, so
                ' the server checks the parent folder. For example, "C:\Caliber Document Archive"
                ' sends "C:\". A back-slash at position 0 is refused as not local.
                Dim cBackSlash As Integer = txtArchivePath.Text.LastIndexOf("\")
                ' LastIndexOf returns -1 when the text has no back-slash, for example "C:Archive".
                ' That case also goes to the else branch.
                If cBackSlash > 0 Then
                    Dim mPath As String = txtArchivePath.Text.Substring(0, cBackSlash + 1)
                    vDataCode = sNull(mPath, 1, True)
                    cSQLString = "EXEC IsArchivePathValid " & vDataCode
                    ' mValid starts as False, so the path is refused unless this call sets it to
                    ' True. mFolder is filled but not used afterwards.
                    DT.SelectScalarObject(cSQLString, mValid, "b", mFolder)

                    If Not mValid Then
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
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Without gArchiveOptions, the controls keep their designer values. Setting chkArchive.Checked
    ''' raises CheckedChanged, which can clear it again and sets the group boxes. The read-only
    ''' block runs last so that it overrides what that handler enabled.
    ''' </summary>
    Private Sub frmDocumentArchive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If Not gArchiveOptions Is Nothing Then
            chkArchive.Checked = gArchiveOptions.Archive

            If gArchiveOptions.Archive Then
                chkPrintedLetters.Checked = gArchiveOptions.PrintedDocuments
                chkCheckStubImages.Checked = gArchiveOptions.CheckStubImages
                chkDocuments.Checked = gArchiveOptions.Documents
                chkStatements.Checked = gArchiveOptions.Statements
                chkPictures.Checked = gArchiveOptions.Pictures
                ' NumericUpDown throws if Months is outside the control's Minimum and Maximum.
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

        If mReadOnly Then
            chkArchive.Enabled = False
            gbWhat.Enabled = False
            gbWhen.Enabled = False
            gbWhere.Enabled = False
            btnSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Turning archiving on is refused for the two ASP customer types and when documents are
    ''' already kept in folders. Resetting Checked to False raises this handler again, and that
    ''' second pass disables the group boxes.
    ''' </summary>
    Private Sub chkArchive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkArchive.CheckedChanged
        If chkArchive.Checked And (gCustomerType = CustomerTypes.ASPCopy Or gCustomerType = CustomerTypes.ASPOneBank) Then
            MsgBox("Archiving is not supported for Caliber ASP customers.", MsgBoxStyle.Information, "Feature Not Supported")
            chkArchive.Checked = False
            Exit Sub
        End If

        If chkArchive.Checked And gDocumentManagementOption.DocMgmtOption = Enums.DocumentManagementOptions.Folders Then
            MsgBox("Caliber is already saving all documents, images and large objects to your server's hard drive, therefore this archiving feature is not available.", MsgBoxStyle.Information, "Feature Not Available")
            chkArchive.Checked = False
            Exit Sub
        End If

        Me.gbWhat.Enabled = chkArchive.Checked
        Me.gbWhen.Enabled = chkArchive.Checked
        Me.gbWhere.Enabled = chkArchive.Checked
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' If validation fails, DialogResult is left unchanged, so the form stays open for
        ' correction.
        If IsValidated() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closes a modally shown dialog without validating, so the caller can tell the result
        ' apart from OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmDocumentArchive_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' sender is typed as Object, so ClientRectangle is resolved at run time.
        ThemeTools.Functions.PaintGradient(sender.ClientRectangle, e)

    End Sub
#End Region

    Private Sub pbHelpArchivePath_Click(sender As Object, e As EventArgs) Handles pbHelpArchivePath.Click
        ' Both help icons make the same call and pass the clicked picture box, so which tooltip
        ' appears depends on the sender.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub pbHelpArchive_Click(sender As Object, e As EventArgs) Handles pbHelpArchive.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
