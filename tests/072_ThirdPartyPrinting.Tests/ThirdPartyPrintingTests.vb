Imports System.IO
Imports ThirdPartyPrinting
Imports Xunit
Imports J = ThirdPartyPrinting.Assignment.PrintJobTypes

Public Class ThirdPartyPrintingTests
    ' Which providers each kind of print job may be sent to (the settings form lists only these).
    <Theory>
    <InlineData("LetterStream", J.Delinquency, False)>
    <InlineData("LetterStream", J.Statements, True)>
    <InlineData("OptimalOutsource", J.Delinquency, False)>
    <InlineData("OptimalOutsource", J.Coupons, True)>
    <InlineData("PagePerPage", J.Delinquency, False)>
    <InlineData("PagePerPage", J.Maintenance, True)>
    <InlineData("BankACount", J.Coupons, True)>
    <InlineData("BankACount", J.Compliance, False)>
    <InlineData("HoaMailers", J.Delinquency, True)>
    Public Sub ProviderAllowedByJobType(provider As String, job As J, allowed As Boolean)
        ' Made without its constructor, which loads the account from the database.
        Dim p As Provider = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Provider).Assembly.GetType("ThirdPartyPrinting." & provider)), Provider)
        Assert.Equal(allowed, p.IsThisProviderAllowedByJobType(job))
    End Sub

    ' A client's files go out as one merged PDF, back to back in order, one mailing per file.
    <Fact>
    Public Sub ClientFilesMergeInOrder()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
        Dim cfc As New ClientFileCollection(5)
        For Each pages In {2, 1}
            Dim doc As New EO.Pdf.PdfDocument
            For i = 1 To pages
                doc.Pages.Add()
            Next
            Dim f As String = Path.Combine(dir, pages & ".pdf")
            doc.Save(f)
            cfc.Files.Add(New ClientFile(5, f, Nothing, "A1", Nothing))
        Next
        cfc.StampAndMergeFiles()
        Assert.Equal(2, cfc.Mailings)
        Assert.Equal(3, New EO.Pdf.PdfDocument(cfc.MergedPDFPath).Pages.Count)
    End Sub
End Class

' The printer settings' dialogs on the local database, as the settings form opens them.
Public Class ThirdPartyPrinterSettingsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        GetType(Provider).Assembly.GetType("ThirdPartyPrinting.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' A control of a form, by its name.
    Private Shared Function Member(f As Object, name As String) As Object
        Return f.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(f)
    End Function

    ' Assigned options: OK keeps a stored paper choice that the provider no longer offers.
    <Fact>
    Public Sub AssignedOptions_KeepAStoredChoiceNoLongerOffered()
        Dim a As New Assignment() With {.PrintJobType = Assignment.PrintJobTypes.Statements}
        a.Provider = New Functions().GetProvider(AlmeVo.Enums.PrintingProviders.LetterStream)
        a.LoadProviderOptions()
        a.ProviderOptions.Single(Function(o) o.Name = "paper").Value = "ivory"
        Assert.True(a.Save())
        Sta.Run(Sub()
                    Using f As New frmAssignedOptions(a)
                        f.Show()
                        CType(Member(f, "btnSave"), ControlsLib.DJButton).PerformClick()
                        Assert.Equal(Windows.Forms.DialogResult.OK, f.DialogResult)
                        Assert.Equal("ivory", f.Assignment.ProviderOptions.Single(Function(o) o.Name = "paper").Value)
                    End Using
                End Sub)
    End Sub
End Class
