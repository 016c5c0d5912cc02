' Lists version records loaded from the database in a combo box and shows the selected one's
' release notes as generated HTML, a downloaded PDF or a web page. On load the form fills the
' combo and selects the first entry, which raises SelectedIndexChanged to display it. Which of the
' two viewers is visible is state shared with the Print button, which prints from whichever one is
' showing. The Email button sends the selected version's text through the in-app email form or the
' system mailto handler, with a clipboard fallback for long bodies.
Imports Common_Objects
Public Class frmVersions
#Region " Private Methods "
    ''' <summary>
    ''' The viewer is chosen from the URL: an empty URL renders the version's own HTML, a URL ending
    ''' in ".pdf" (any case) is downloaded into the PDF viewer, and anything else is opened in the
    ''' browser; each branch leaves exactly one viewer visible.
    ''' </summary>
    Private Sub cboVersions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVersions.SelectedIndexChanged
        If cboVersions.SelectedItem IsNot Nothing Then
            Dim lVersion As CaliberVersion
            lVersion = cboVersions.SelectedItem
            txtReleaseDate.Text = lVersion.VersionDate
            If String.IsNullOrWhiteSpace(lVersion.URL) Then
                wbMain.DocumentText = lVersion.HTML()
                wbMain.Visible = True
                pdfView.Visible = False
            ElseIf lVersion.URL.EndsWith(".pdf", StringComparison.InvariantCultureIgnoreCase) Then
                Try
                    ' The response is copied in chunks through this buffer, and Read returns 0 at
                    ' the end of the stream, which ends the loop.
                    Dim lBytes(1024) As Byte
                    Dim lCount As Integer
                    Dim lReq = System.Net.WebRequest.Create(lVersion.URL)
                    Using lBinReader = New System.IO.BinaryReader(lReq.GetResponse.GetResponseStream)
                        'create a temp name
                        Dim lFileName As String = System.IO.Path.GetTempFileName
                        ' The inner End Using closes the file before LoadDocument, so the viewer
                        ' opens a fully written file.
                        Using lStream As System.IO.Stream = System.IO.File.OpenWrite(lFileName)
                            lCount = lBinReader.Read(lBytes, 0, lBytes.Length)
                            Do While lCount > 0
                                lStream.Write(lBytes, 0, lCount)
                                lCount = lBinReader.Read(lBytes, 0, lBytes.Length)
                            Loop
                        End Using
                        pdfView.LoadDocument(lFileName)
                        wbMain.Visible = False
                        pdfView.Visible = True
                    End Using
                Catch ex As Exception
                    ' Any failure in the download or the PDF load falls back to letting the
                    ' browser open the PDF URL directly.
                    wbMain.Navigate(lVersion.URL)
                    wbMain.Visible = True
                    pdfView.Visible = False
                End Try
            Else
                wbMain.Navigate(lVersion.URL)
                wbMain.Visible = True
                pdfView.Visible = False
            End If
        End If
        btnEdit.Enabled = (cboVersions.SelectedItem IsNot Nothing)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmVersions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lAdminsAL() As String = {"example\jane.doe", "example\john.roe", "example\mary.major", _
                    "jsample", "example\john.sample", "example\rick.roe"}
        LoadVersions()
        ' Setting SelectedIndex raises SelectedIndexChanged, which displays the first version.
        ' With no rows, nothing is selected or shown.
        If cboVersions.Items.Count > 0 Then cboVersions.SelectedIndex = 0
        btnEdit.Visible = lAdminsAL.Contains(My.User.Name.ToLower)
    End Sub

    Private Sub LoadVersions()
        Dim lMsg As String = ""
        Dim lDS As New DataSet
        Dim lV As CaliberVersion
        Dim lCmd As String = ""

        ' The combo is cleared first so that a reload does not duplicate entries. If SelectFill
        ' returns False, the error text is in lMsg and the combo stays empty.
        cboVersions.Items.Clear()
        lCmd = "EXEC LoadVersions"
        If Globals.DT.SelectFill(lCmd, "V", lDS, lMsg) Then
            For Each lRow As DataRow In lDS.Tables("V").Rows
                lV = New CaliberVersion(lRow)
                cboVersions.Items.Add(lV)
            Next
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The visibility set by the selection handler decides which viewer prints.
        If wbMain.Visible Then
            wbMain.ShowPrintPreviewDialog()
        ElseIf pdfView.Visible Then
            pdfView.Print()
        End If
    End Sub

    Private Sub frmVersions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub frmVersions_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Refresh forces a repaint, so the gradient covers the new client area.
        Refresh()
    End Sub

    Private Sub btnEmail_Click(sender As Object, e As EventArgs) Handles btnEmail.Click
        If cboVersions.SelectedItem Is Nothing Then Exit Sub
        ' "%0a" stands for a line feed: the mailto link turns it into one and encodes the whole
        ' text; the other paths turn it back into vbCrLf.
        Dim lBody As String = DirectCast(cboVersions.SelectedItem, CaliberVersion).Text("%0a")
        Dim lUsr As New UserLibrary.User
        Dim lErr As String = ""
        Dim lCP As New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
        ' The in-app email form is used only when beta email is on and the user has not chosen the
        ' default client; otherwise mailto is used.
        If EmailLibrary.Email.IsEmailBeta(lCP) And Not lUsr.UseDefaultEmailClient(lCP, SharedObjects.Globals.gUsr.RefID, lErr) Then
            Dim fEmail As New EmailFormsLibrary.Forms.frmMain(
                "", EmailLibrary.Email.EmailProviders.Unknown, lCP, EmailLibrary.Email.EmailSettingTypes.NotSet, False,
                Nothing, "Version Changes", lBody.Replace("%0a", vbCrLf), False, -1, 0, Nothing)
            fEmail.Show()
        Else
            Try
                'Microsoft email program allows a how many characters in body?
                '  According the StackOverflow the limit is 2083 because that is the maximum Internet Explorer
                '  length possible with GET requests. (Office Outlook got a workaround for this dreadful length,
                '  like to 400MB for uploading and posting).
                If lBody.Length > 2083 Then
                    Clipboard.SetText(lBody.Replace("%0a", vbCrLf))
                    Process.Start("mailto:?subject=Version Changes&body=")
                    ' The two-second wait gives the mail client time to open and take focus.
                    ' SendKeys then tabs three fields forward, pastes with Ctrl+V and tabs back;
                    ' the message box covers clients where this misses the body.
                    System.Threading.Thread.Sleep(2000)
                    SendKeys.Send("{TAB 3}^v+{TAB 3}")
                    MsgBox("If the body of your email doesn't include a list of the version changes, then please click inside the body area of the email and select paste (or type CTRL-v)." _
                         & vbCrLf & vbCrLf & "Pasting is necessary because the maximum length of the message body using the 'mailto' function was exceeded.", MsgBoxStyle.Information, "Please Paste Into Body of Message")
                Else
                    ' EscapeDataString turns each vbLf into %0A and escapes spaces and ampersands,
                    ' so the body cannot break the mailto query.
                    Process.Start("mailto:?subject=Version Changes&body=" & Uri.EscapeDataString(lBody.Replace("%0a", vbLf)))
                End If
            Catch ex As Exception
                MsgBox("Email client failed to start.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End Try
        End If
    End Sub
#End Region
End Class
