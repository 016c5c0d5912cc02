Imports Xunit

' The Caliber Payment Gateway's run (BelteLin.CaliberGatewayPayLease.ProcessTransactions): each gateway payment whose
' status may still change is looked up in its resident's transaction history at the gateway, the resident named as
' the run hands owners to the gateway (CPG_GetOwnersFromClientID's ResidentID: unit|contact|name option).
Public Class PaymentGatewayJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    ' A pending payment of Willow Creek's first owner, whom the gateway was given no record of: the look-up fails
    ' with the gateway's message naming the resident, and the run goes on.
    <Fact>
    Public Sub PendingPayment_OfAResidentTheGatewayDoesNotHold_LeavesTheGatewaysMessage()
        Dim owner As DataRow = mDB.Read("SELECT ResidentID, UnitID, ContactID FROM CPG_GetOwnersFromClientID(?)", 1).Rows(0)
        mDB.Read("INSERT INTO GatewayTransactions (TransactionID, TransactionDate, TotalAmount, ClientID, UnitID, ContactID, NameOption, Status, Posted) " &
                 "VALUES (?, ?, 150, 1, ?, ?, 0, 'PENDING', true) RETURNING TransactionID", "PG-1", Date.Today, owner("UnitID"), owner("ContactID"))
        Dim er As String = ""

        Assert.True(New BelteLin.CaliberGatewayPayLease(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, "PM1", "").ProcessTransactions(er))

        Assert.Equal("The gateway holds no resident " & CStr(owner("ResidentID")) & ".", er)
    End Sub
End Class
