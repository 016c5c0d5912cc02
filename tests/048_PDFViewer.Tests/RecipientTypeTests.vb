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
End Class
