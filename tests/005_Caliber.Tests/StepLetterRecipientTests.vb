Imports Xunit

' Architectural step letters: the letter's result names the account contact it went to, whose name
' the step action "Printed '<letter>' for <name>" takes (ArchitecturalProcessing builds it for
' ObjectTypes.AccountContact with the contact of the letter's header).
Public Class StepLetterRecipientTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
    End Sub

    <Fact>
    Public Sub StepLetterResult_NamesTheAccountContact()
        Dim contact = CInt(mDB.Read("SELECT ContactID FROM Contacts WHERE DisplayName = ?", "Ana Silva").Rows(0)(0))
        Dim result As New Common_Objects.SendLetterResult(AlmeVo.Enums.ObjectTypes.AccountContact, contact)
        Assert.Equal("Ana Silva", result.Recipient)
        Assert.StartsWith("14 Willow Ln", result.Address)
    End Sub
End Class
