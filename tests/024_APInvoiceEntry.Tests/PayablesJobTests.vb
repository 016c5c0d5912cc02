Imports System.Data
Imports APClasses
Imports Xunit

' AP invoice entry on the local database: an invoice with lines coded to GL accounts and cost
' centers, saved through the program's Invoice class, read back as the entry form reads it
' (LoadInvoiceFromID, LoadInvoiceLineItems), then approved.
Public Class PayablesInvoiceJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    Private Function NewInvoice(number As String) As Invoice
        Dim d As CaliberData.Data = mDB.Data
        Dim inv As New Invoice(d.ConnectionString, d.URL, d.ConnectionType, 1)
        inv.ClientID = 1
        inv.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor
        inv.PayeeID = 1
        inv.InvoiceNumber = number
        inv.InvoiceDate = New Date(2026, 3, 2)
        inv.DueDate = New Date(2026, 4, 1)
        inv.PaymentGLAccountID1 = 1
        For Each line In {New With {.Desc = "Mowing", .Amount = 300D, .Account = 8, .CC = 1}, New With {.Desc = "Pond pump power", .Amount = 45.5D, .Account = 9, .CC = 2}}
            Dim li As New InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1)
            li.Description = line.Desc
            li.Amount = line.Amount
            li.Quantity = 1
            li.UnitPrice = line.Amount
            li.ExpenseGLAccountID = line.Account
            li.CostCenterID = line.CC
            li.PostingDate = inv.InvoiceDate
            inv.LineItems.Add(li)
        Next
        Return inv
    End Function

    Private Function Reload(id As Integer) As Invoice
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadInvoiceFromID " & id, "Inv", ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC LoadInvoiceLineItems " & id, "ILI", ds, er), er)
        Dim d As CaliberData.Data = mDB.Data
        Dim inv As New Invoice(ds.Tables("Inv").Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
        For Each r As DataRow In ds.Tables("ILI").Rows
            inv.LineItems.Add(New InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1, r))
        Next
        Return inv
    End Function

    <Fact>
    Public Sub SavingAnInvoice_WritesHeaderAndCodedLines_ThatTheEntryFormLoadsBack()
        Dim inv As Invoice = NewInvoice("PJ-100")
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        Assert.True(inv.InvoiceID > 2)

        Dim back As Invoice = Reload(inv.InvoiceID)
        Assert.Equal("PJ-100|1|Willow Creek HOA|4", back.InvoiceNumber & "|" & back.PayeeID & "|" & back.ClientName & "|" & back.APAccountID)
        Assert.Equal(345.5D, back.Amount)
        Assert.Equal({"Mowing 300 8 1", "Pond pump power 45.5 9 2"},
                     back.LineItems.Cast(Of InvoiceLineItem).Select(Function(l) l.Description & " " & l.Amount.ToString("0.##") & " " & l.ExpenseGLAccountID & " " & l.CostCenterID).ToArray())
        Assert.Equal(345.5D, back.LineItems.Cast(Of InvoiceLineItem).Sum(Function(l) CDec(l.RemainingBalance)))
    End Sub

    <Fact>
    Public Sub ApprovingAnInvoice_RecordsTheApproverAndTheFlag()
        Dim inv As Invoice = NewInvoice("PJ-200")
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        Dim back As Invoice = Reload(inv.InvoiceID)
        back.APApproved = True
        back.APApprovedDate = New Date(2026, 3, 3)
        Dim d As CaliberData.Data = mDB.Data
        back.PendingApprovals.Add(New Approval(d.ConnectionString, d.URL, d.ConnectionType, 1) With {
            .ApproverType = Approval.ApproverTypes.AP, .ApproverID = 1, .ApproverName = "Pat Manager", .ApprovalDate = New Date(2026, 3, 3), .State = AlmeVo.Enums.ObjectStates.New_})
        Assert.True(back.Save(er), er)

        Dim again As Invoice = Reload(inv.InvoiceID)
        Assert.True(again.APApproved)
        Assert.Equal(New Date(2026, 3, 3), again.APApprovedDate)
        Dim ds As New DataSet
        Assert.True(d.SelectFill("SELECT * FROM APApprovals WHERE IsDeleted = 0 AND InvoiceID = " & inv.InvoiceID & " AND ApproverType = 0 ORDER BY ApprovalDate", "A", ds, er), er)
        Assert.Equal("Pat Manager", ds.Tables("A").Rows.Cast(Of DataRow).Single()("ApproverName"))
    End Sub
End Class
