' Runs the owner and lot import end to end against the shared local database fixture. The
' constructor points the import library's globals at the fixture's data and sets user 1 as the
' current employee before any test runs. The test builds a sheet with every column header the
' import reads, fills one row naming its group by code, puts the sheet into the import's private
' input field, runs RunOwnerLotImport and queries the Units table for the GroupID the new unit
' received.
Imports Xunit

' The units and owners import (frmDataMapperStandard's Run, Import.RunOwnerLotImport): a sheet row that
' names its group by code is filed under that group of the client.
Public Class OwnerLotImportTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the globals are reset before every test while
    ''' the fixture database itself is shared.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        DataImport.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub ARowWithAGroupCode_IsFiledUnderThatGroup()
        Dim sheet As New DataTable
        ' Every header is added as a column even though only a few cells receive values; all other
        ' cells stay empty.
        For Each name In ("Group Code,LotNumber,Address1,UnitNumber,Address2,City,State,ZipCode,Country,BillableSQFT,BillingValue,ParcelNumber," &
                          "OwnerAddress1,OwnerAddress2,OwnerCity,OwnerState,OwnerZip,OwnerInCareOf,OwnerUnitNumber,OwnerCountry,OwnerEntity,OwnerDisplayName," &
                          "OwnerFirstName1,OwnerFirstName2,OwnerLastName1,OwnerLastName2,OwnerMiddleInitial1,OwnerMiddleInitial2,OwnerSuffix1,OwnerSuffix2," &
                          "OwnerTitle1,OwnerTitle2,OwnerEmail,PrimaryOwner1Email,SecondaryOwner1Email,PrimaryOwner2Email,SecondaryOwner2Email," &
                          "OccAddress1,OccAddress2,OccCity,OccState,OccZip,OccInCareOf,OccUnitNumber,OccCountry,OccEntity,OccDisplayName,OccFirstName1," &
                          "OccFirstName2,OccLastName1,OccLastName2,OccMiddleInitial1,OccMiddleInitial2,OccSuffix1,OccSuffix2,OccTitle1,OccTitle2,OccEmail," &
                          "PriorAccountNumber,Official Deed Names,Security Code,dtStart").Split(","c)
            sheet.Columns.Add(name)
        Next
        Dim row = sheet.NewRow()
        row("Group Code") = "WCH" : row("LotNumber") = "77" : row("Address1") = "77 Willow Ln" : row("City") = "Springfield"
        row("OwnerLastName1") = "Reyes" : row("dtStart") = "1/15/2026"
        sheet.Rows.Add(row)
        Dim import As New DataImport.Import(New DataCore.Core(mDB.Data))
        ' The sheet is placed straight into the private mDTInput field, so the import runs on it
        ' without reading a file.
        GetType(DataImport.Import).GetField("mDTInput", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(import, sheet)
        Dim er As String = ""
        ' The error text is passed as the assertion message, so a failed import shows its reason.
        Assert.True(import.RunOwnerLotImport(1, 0, True, True, False, 0, 0, False, 0, er), er)
        Dim filed = mDB.Read("SELECT GroupID FROM Units WHERE Address1 = ?", "77 Willow Ln")
        ' A single unit with that address is expected, filed under GroupID 1, the group client 1
        ' has for the code "WCH".
        Assert.Equal({"1"}, filed.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub
End Class
