Imports Xunit

Public Class RecipientTypeTests
    ' Client contacts can be narrowed to one contact group only when the report belongs to a client;
    ' each recipient kind's options follow its check box.
    <Theory>
    <InlineData(0, False)>
    <InlineData(5, True)>
    Public Sub ClientContactGroups_NeedAClient(clientID As Integer, groupsOffered As Boolean)
        Using f As New PDFViewer.frmSelectEmailRecipientType With {.ClientID = clientID}
            f.Show()
            Dim c = Function(n As String) CObj(f.Controls.Find(n, True)(0))
            c("chkOwners").Checked = True
            c("chkClientContacts").Checked = True
            Assert.Equal({True, True, groupsOffered}, {CBool(c("pnlOwners").Enabled), CBool(c("pnlClientContacts").Enabled), CBool(c("rSelectedClientContacts").Enabled)})
            c("chkClientContacts").Checked = False
            Assert.False(CBool(c("pnlClientContacts").Enabled))
        End Using
    End Sub

    ' A blank piece of the Other Recipients box (an empty box, or a trailing ";") is no recipient.
    <Fact>
    Public Sub EmailAlert_LeavesBlankRecipientsOut()
        Using f As New PDFViewer.frmEmailAlert(New ArrayList)
            f.Controls.Find("txtOtherRecipients", True)(0).Text = "owner@example.com; "
            Dim list = GetType(PDFViewer.frmEmailAlert).GetMethod("BuildEmailAddressList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            Assert.Equal({"owner@example.com"}, CType(list, ArrayList).Cast(Of String)())
        End Using
    End Sub
End Class
