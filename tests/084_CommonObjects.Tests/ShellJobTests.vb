' Matrix runs the LoadMailingMatrixItems procedure for a contact and wraps each returned row in a
' MailingMatrixSetting. The test uses it to seed the contact's matrices and again to read them
' back. The save goes through a UnitAccountContact built on the existing link of contact 1 to
' account 1.
Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' A homeowner contact's mailing matrix (ucDXContact): the choices saved with the contact's link to its
' account (UnitAccountContact.Save -> MailingMatrixSettings.BulkSave) are what the matrix's load reads.
Public Class ShellJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
        Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    Private Function Matrix(contactID As Integer) As List(Of CommonClasses.MailingMatrixSetting)
        Dim ds As New DataSet, er As String = ""
        Assert.True(mData.SelectFill("EXEC LoadMailingMatrixItems " & contactID & ", 0", "MMC", ds, er), er)
        Return ds.Tables("MMC").Rows.Cast(Of DataRow).Select(Function(r) New CommonClasses.MailingMatrixSetting(r)).ToList()
    End Function

    <Fact>
    Public Sub ContactSave_KeepsItsMailingMatrixChoices_ThatTheMatrixLoadReadsBackAsSet()
        Dim er As String = "", linkID As Integer = 0
        Assert.True(mData.SelectScalarInteger("SELECT UnitAccountContactID FROM LinkContactToUnitAccount WHERE ContactID = 1 AND UnitAccountID = 1", linkID, er), er)
        Dim cp As New CaliberData.ConnectionParameters(mData.ConnectionString, mData.URL, mData.ConnectionType, SharedObjects.Globals.gUsr)
        Dim contact As New CommonClasses.Contact(cp) With {.ContactID = 1}
        contact.MailingMatrices = Matrix(1)
        Dim first = contact.MailingMatrices(0)
        ' Flipping both flags on the first item makes the list differ from what was loaded, so a
        ' matching readback shows that the save wrote the change.
        first.Mail = Not first.Mail
        first.Email = Not first.Email
        Dim link As New UnitAccountContact() With {.UnitAccountContactID = linkID, .UnitAccount = New UnitAccount() With {.ID = 1}, .Contact = contact, .IsOwner = True, .IsPrimary = True}
        Assert.True(link.Save(er), er)

        Dim back = Matrix(1)
        ' The sequences are compared item by item, so the load must return the items in the same
        ' order as before.
        Assert.Equal(contact.MailingMatrices.Select(Function(m) Tuple.Create(m.MailingMatrixID, m.Mail, m.Email)), back.Select(Function(m) Tuple.Create(m.MailingMatrixID, m.Mail, m.Email)))
        Assert.True(back.All(Function(m) m.IsSet))
    End Sub
End Class
