' Lists PDF files in a tree and shows the selected one in a WebView2 browser, with print, email
' and delete actions on the toolbar. The constructor prepares the browser, stores the data
' connection and user in the shared Globals, and then fills the tree from a folder. Selecting a
' node drives the rest of the form: AfterSelect navigates the browser and turns the toolbar
' buttons on or off, and the email and delete handlers act on whichever node is selected. Emailing
' takes a client number from the file name's prefix, looks up that client's groups, and gathers
' recipients group by group before opening one of two email forms.
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports EmailLibrary
Imports AlmeVo

Public Class frmPDFReportViewer

    ''' <summary>
    ''' A failure inside the Try only shows a message box; the tree is still loaded afterwards, so
    ''' the form can open without a ready browser or without Globals set.
    ''' </summary>
    Public Sub New(ByVal path As String, ByVal mdt As CaliberData.Data, ByVal gUsr As SharedObjects.Usr, Optional ByVal filename As String = "")
        Try
            InitializeComponent()
            Me.Icon = SharedObjects.Globals.Favicon

            ' Initialize WebView2 with a specific user data folder
            wbMain.CreationProperties = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties()
            wbMain.CreationProperties.UserDataFolder = SharedObjects.Globals.WebView2UserDataFolder()

            ' The task returned here is not awaited, so CoreWebView2 can still be Nothing when the
            ' first node is selected; AfterSelect falls back to setting Source for that case.
            wbMain.EnsureCoreWebView2Async(Nothing)

            ' These shared values are read later by GetGroupIDs, LoadEmailRecipients and the email
            ' handler, so they must be set before any email action runs.
            Globals.DT = mdt
            Globals.gUser = gUsr
        Catch ex As System.IO.FileNotFoundException

            MsgBox("FATAL LAYOUT ERROR: Missing DLL " & ex.FileName & Environment.NewLine & ex.Message)

        Catch ex As Exception
            MsgBox("FATAL LAYOUT ERROR: " & ex.Message)
        End Try

        Dim exts As New Generic.List(Of String)
        exts.AddRange(New String() {"pdf"})

        ' The folder is chosen in this order: the argument, then the first line of PDFPath.ini,
        ' then the user's Documents folder. In VB, Nothing compares equal to "", so an empty ini
        ' file also falls through to Documents.
        If path = "" Then path = GetPDFPath()
        If path = "" Then path = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        tvMain.Load(path, filename, True, exts, Nothing)
    End Sub

    ''' <summary>
    ''' Returns "" when the ini file does not exist; otherwise it returns only its first line,
    ''' unchanged.
    ''' </summary>
    Private Function GetPDFPath() As String
        Dim Path As String = ""
        Dim MG As New Common_Objects.MiniGlobals
        Dim ini As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "PDFPath.ini"
        If File.Exists(ini) Then
            Dim sr As StreamReader = New StreamReader(ini)
            Path = sr.ReadLine
            sr.Close()
            sr.Dispose()
        End If

        Return Path
    End Function

    ''' <summary>
    ''' AfterSelect enables this button only when the previous sibling holds a FileInfo, so PrevNode
    ''' is not Nothing here; setting SelectedNode raises AfterSelect again, which refreshes both
    ''' arrow buttons.
    ''' </summary>
    Private Sub tsbPrevious_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrevious.ItemClick
        tvMain.SelectedNode = tvMain.SelectedNode.PrevNode
    End Sub

    Private Sub tsbNext_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNext.ItemClick
        tvMain.SelectedNode = tvMain.SelectedNode.NextNode
    End Sub

    ''' <summary>
    ''' Both arrow buttons start disabled and are re-enabled only for a neighbour whose Tag is a
    ''' FileInfo. Any node without a FileInfo Tag leaves path empty, which blanks the browser and
    ''' disables print, email and delete.
    ''' </summary>
    Private Sub tvMain_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvMain.AfterSelect
        tsbNext.Enabled = False
        tsbPrevious.Enabled = False
        Dim path As String = ""
        Dim name As String = ""
        If Not e.Node Is Nothing Then
            If TypeOf e.Node.Tag Is FileInfo Then
                path = CType(e.Node.Tag, FileInfo).FullName
                name = CType(e.Node.Tag, FileInfo).Name
            End If
        End If
        If path <> "" Then
            Try
                ' Once the core exists it navigates directly; before that, setting Source lets the
                ' control navigate when initialisation finishes. Navigation errors are swallowed,
                ' so a bad path just leaves the previous page.
                If wbMain IsNot Nothing AndAlso wbMain.CoreWebView2 IsNot Nothing Then
                    wbMain.CoreWebView2.Navigate(path)
                Else
                    wbMain.Source = New Uri(path)
                End If
            Catch ex As Exception

            End Try
            tsbPrint.Enabled = True
            tsbEmail.Enabled = True
            tsbDelete.Enabled = True
            Me.Text = "PDF Report Viewer - " & name

            If Not e.Node.PrevNode Is Nothing Then
                If TypeOf e.Node.PrevNode.Tag Is FileInfo Then
                    tsbPrevious.Enabled = True
                End If
            End If
            If Not e.Node.NextNode Is Nothing Then
                If TypeOf e.Node.NextNode.Tag Is FileInfo Then
                    tsbNext.Enabled = True
                End If
            End If
        Else
            tsbPrint.Enabled = False
            tsbEmail.Enabled = False
            tsbDelete.Enabled = False
            Me.Text = "PDF Report Viewer"
            Try
                If wbMain IsNot Nothing AndAlso wbMain.CoreWebView2 IsNot Nothing Then
                    wbMain.CoreWebView2.Navigate("about:blank")
                Else
                    wbMain.Source = New Uri("about:blank")
                End If
            Catch ex As Exception

            End Try
        End If

        ' Focus goes back to the tree, so arrow keys keep moving through the files after a toolbar
        ' click.
        tvMain.Focus()
    End Sub

    ''' <summary>
    ''' Printing does nothing until the browser core is initialised, and errors from the print
    ''' dialog are ignored.
    ''' </summary>
    Private Sub tsbPrint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        If wbMain IsNot Nothing AndAlso wbMain.CoreWebView2 IsNot Nothing Then
            Try
                wbMain.CoreWebView2.ShowPrintUI()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub tsbEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEmail.ItemClick

        If Not tvMain.SelectedNode Is Nothing AndAlso TypeOf tvMain.SelectedNode.Tag Is FileInfo Then
            Dim path As String = CType(tvMain.SelectedNode.Tag, FileInfo).FullName
            Dim name As String = CType(tvMain.SelectedNode.Tag, FileInfo).Name
            Dim ClientID As Integer = 0
            Dim f As New frmSelectEmailRecipientType()

            ' The client number is the text before the first underscore; for example
            ' "1234_Report.pdf" passes "1234", while "Report.pdf" has no underscore and leaves
            ' ClientID at 0.
            If name.Contains("_") Then
                ClientID = AlmeVo.xNullFunctions.iNull(name.Substring(0, name.IndexOf("_")), 0, True)
            End If

            ' A zero ClientID stops the email flow with a warning; the recipient dialog created
            ' above is still disposed at the end.
            If ClientID = 0 Then
                MsgBox("This file cannot be emailed via Caliber because there is no Client associated with this file. You can however use Adobe Reader to email this file as needed.", MsgBoxStyle.Exclamation, "Email Warning")
            Else
                Dim arGroups As ArrayList = GetGroupIDs(ClientID)
                f.ClientID = ClientID
                f.Text = "Select Email Recipient Types"

                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim CCGroupID As Integer = 0
                    Dim CCGroupName As String = ""

                    ' A specific contact type is used only when client contacts are ticked, the
                    ' selected-contacts option is chosen, and the combo holds a ListItem.
                    ' Otherwise 0 and "" are passed on.
                    If f.chkClientContacts.Checked And f.rSelectedClientContacts.Checked And Not f.cboClientContactTypes.SelectedItem Is Nothing AndAlso TypeOf f.cboClientContactTypes.SelectedItem Is Common_Objects.ListItem Then
                        CCGroupID = CType(CType(f.cboClientContactTypes.SelectedItem, Common_Objects.ListItem).Value, Integer)
                        CCGroupName = CType(f.cboClientContactTypes.SelectedItem, Common_Objects.ListItem).Text
                    End If

                    Dim arEmailRecipients As ArrayList = LoadEmailRecipients(arGroups, f.chkOwners.Checked, f.rAllOwners.Checked, f.chkOccupants.Checked, f.chkClientContacts.Checked, f.rAllClientContacts.Checked, CCGroupID, CCGroupName, f.chkVendors.Checked)
                    If arEmailRecipients.Count > 0 Then

                        Dim EmailObj As New Email(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString,
                                                    Globals.DT.URL,
                                                    Globals.DT.ConnectionType,
                                                    SharedObjects.Globals.gUsr), EmailLibrary.Email.EmailProviders.SendGrid)


                        ' This check picks the email form: the newer form that takes a list of
                        ' attachment paths, or the older frmEmailAlert with a single attachment.
                        If Email.IsEmailBeta(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString,
                                                    Globals.DT.URL,
                                                    Globals.DT.ConnectionType,
                                                    SharedObjects.Globals.gUsr)) Then
                            Dim AttachmentPaths As New Generic.List(Of String)

                            ' path comes from a FileInfo, so it is normally a file; a file not
                            ' ending in .pdf (case-insensitive) leaves the attachment list empty
                            ' on this branch.
                            If Directory.Exists(path) Then
                                AttachmentPaths = IO.Directory.GetFiles(path).ToList()
                            ElseIf path.ToLower.EndsWith(".pdf") Then
                                AttachmentPaths.Add(path)
                            End If

                            With New EmailFormsLibrary.Forms.frmMain(arEmailRecipients, EmailLibrary.Email.EmailProviders.SendGrid, New CaliberData.ConnectionParameters(Globals.DT.ConnectionString,
                                                    Globals.DT.URL,
                                                    Globals.DT.ConnectionType,
                                                    SharedObjects.Globals.gUsr), EmailLibrary.Email.EmailSettingTypes.Email_Alert, True, AttachmentPaths, "", "", False, -1, 0, Nothing)
                                .Show()
                            End With
                        Else
                            Dim fr As New frmEmailAlert(arEmailRecipients)
                            fr.AddAttachment(path)
                            fr.Show()
                        End If
                    Else
                        MsgBox("There are no email recipients for the chosen selections.", MsgBoxStyle.Exclamation, "No Email Recipients")
                    End If
                End If
            End If
            ' The dialog is disposed whether or not OK was pressed; both email forms are shown
            ' modelessly and outlive it.
            f.Dispose()
            f = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds one statement from the client number and collects every GroupID of that client's
    ''' groups that are not deleted. If the query fails, the list is empty, which makes
    ''' LoadEmailRecipients return nothing and leads to the no-recipients message.
    ''' </summary>
    Private Function GetGroupIDs(ByVal ClientID As Integer) As ArrayList
        Dim arGroups As New ArrayList
        Dim ds As New DataSet
        Dim err As String = ""
        Dim sql As String = ""

        sql = "SELECT GroupID FROM Groups WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(ClientID)
        If Globals.DT.SelectFill(sql, "IDs", ds, err) Then

            For Each dr As DataRow In ds.Tables("IDs").Rows
                arGroups.Add(xNullFunctions.iNull(dr("GroupID")))
            Next
        End If
        Return arGroups
    End Function

    ''' <summary>
    ''' For each group, runs up to two stored procedures and appends Contact and ClientContact
    ''' objects to one ArrayList in group order. Duplicates across groups are kept, and the error
    ''' text from each query is not shown.
    ''' </summary>
    Private Function LoadEmailRecipients(ByVal arGroups As ArrayList, ByVal bOwners As Boolean, ByVal bAllOwners As Boolean, ByVal bOccupants As Boolean, ByVal bClientContacts As Boolean,
                                         ByVal bAllClientContacts As Boolean, ByVal iClientContactType As Integer,
                                         ByVal sCCGroupName As String, ByVal bVendors As Boolean) As ArrayList
        Dim arRecipients As New ArrayList
        Dim ds As DataSet
        Dim sErr As String = ""
        Dim sSQL As String = ""

        For i As Integer = 0 To arGroups.Count - 1
            Dim GroupID As Integer = CType(arGroups(i), Integer)
            ' Owners and occupants share one procedure call, so it is skipped only when neither
            ' box is ticked; the all-owners flag is passed through unchanged.
            If bOwners Or bOccupants Then
                ds = New DataSet()
                sSQL = "EXEC LoadEmailContacts " & xNullFunctions.iNull(GroupID) & ", " & xNullFunctions.bNull(bOwners) & ", " & xNullFunctions.bNull(bAllOwners) & ", " & xNullFunctions.bNull(bOccupants)
                If Globals.DT.SelectFill(sSQL, "Contacts", ds, sErr) Then
                    For Each dr As DataRow In ds.Tables("Contacts").Rows
                        arRecipients.Add(New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString,
                                                    Globals.DT.URL,
                                                    Globals.DT.ConnectionType,
                                                    SharedObjects.Globals.gUsr), dr, False))
                    Next
                    ds = Nothing
                End If
            End If

            If bClientContacts Then
                ds = New DataSet()
                ' When no specific contact type was chosen, 0 and an empty name are sent, and the
                ' all-contacts flag governs the result.
                sSQL = "EXEC LoadEmailClientContacts " & xNullFunctions.iNull(GroupID) & ", " & xNullFunctions.bNull(bAllClientContacts) & ", " & xNullFunctions.iNull(iClientContactType) & ", " & xNullFunctions.sNull(sCCGroupName, 1)
                If Globals.DT.SelectFill(sSQL, "ClientContacts", ds, sErr) Then
                    For Each dr As DataRow In ds.Tables("ClientContacts").Rows
                        arRecipients.Add(New CommonClasses.ClientContact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString,
                                                    Globals.DT.URL,
                                                    Globals.DT.ConnectionType,
                                                    SharedObjects.Globals.gUsr), dr))
                    Next
                End If
                ds = Nothing
            End If
        Next

        Return arRecipients
    End Function


    Private Sub tsbPostToWeb_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPostToWeb.ItemClick

    End Sub

    Private Sub tsbDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        If Not tvMain.SelectedNode Is Nothing AndAlso TypeOf tvMain.SelectedNode.Tag Is FileInfo Then
            If MsgBox("Are you sure you want to delete this file?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim TN As TreeNode = tvMain.SelectedNode
                Dim path As String = CType(tvMain.SelectedNode.Tag, FileInfo).FullName
                ' DoEvents lets pending window messages run, such as repainting after the confirm
                ' box closes, before the blocking kill-and-delete work starts.
                Application.DoEvents()
                System.Threading.Thread.Sleep(200)
                If System.IO.File.Exists(path) Then
                    Try
                        ' This kills every process named AcroRd32, not only one showing this file.
                        ' The loop asks again after each kill and stops when none are
                        ' reported or when a kill fails.
                        Dim p() As Process = Process.GetProcessesByName("AcroRd32")

                        While Not p.Length = 0
                            Try
                                p(0).Kill()
                            Catch ex As Exception
                                Exit While
                            End Try
                            p = Process.GetProcessesByName("AcroRd32")
                        End While

                        ' Selecting the parent raises AfterSelect before the delete; if the
                        ' parent's Tag is not a FileInfo, the browser moves to about:blank and no
                        ' longer shows the file being deleted.
                        tvMain.SelectedNode = TN.Parent

                        System.IO.File.Delete(path)
                    Catch ex As Exception
                        ' Any failure above, from the kill loop, the reselection or the first
                        ' delete, leads to two more delete attempts after 1 and then 5 seconds.
                        ' Only the third failure is reported, and it exits before the node is
                        ' removed.
                        Try
                            System.Threading.Thread.Sleep(1000)
                            System.IO.File.Delete(path)
                        Catch ex1 As Exception
                            Try
                                System.Threading.Thread.Sleep(5000)
                                System.IO.File.Delete(path)
                            Catch ex2 As Exception
                                MsgBox(ex2.Message, MsgBoxStyle.Exclamation, "File Delete Error")
                                Exit Sub
                            End Try

                        End Try

                    End Try

                    ' The node is removed only after a delete that did not throw; if the file had
                    ' already vanished, the node stays in the tree.
                    TN.Parent.Nodes.Remove(TN)
                End If
            End If

        End If

    End Sub
End Class
