Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A bank's positive pay formats and pre-note and the company's account numbering, through the program's
' own forms on the sample book.
Public Class PositivePayAndNumberingTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' A timer on the UI thread that answers each dialog: the save dialog with the path given, the
    ' others (messages) by closing them.
    Private Shared Function Answerer(Optional savePath As String = Nothing) As Timer
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Visible AndAlso d.Modal).ToArray()
                                   Dim save = Descendants(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Save")
                                   If save IsNot Nothing AndAlso savePath IsNot Nothing Then
                                       Descendants(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = savePath
                                       save.PerformClick()
                                   Else
                                       f.Close()
                                   End If
                               Next
                           End Sub
        Return t
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ' Master Bank List, First Community Bank (positive pay type 4, CaliberDefault, in the sample book)
    ' with a reference code saved for its ACH file header (as the ACH settings form saves it,
    ' R1RefCode): its positive pay format shows as "Caliber Default" (CaliberDefault),
    ' each format listed once by its bank's name (no "NoSetup", "CABBank1", "ACB" or "CABFixedLen");
    ' its pre-note's file header carries the reference code (R1RefCode).
    ' With the list's Association Capital Bank as its type, its positive pay file (as AP > Create
    ' Positive Pay File makes it) has that bank's layout, record type 62 (ACB, now
    ' AssociationCapitalBank), for check 2001 of Harbor View Rentals.
    <Fact>
    Public Sub FirstCommunityBank_PositivePayFormatsAndPreNote_AsTheBankListNamesThem()
        Dim er As String = "", shown As String = "", names As String() = Nothing, acb As Integer
        Dim refCode As New Common_Objects.NonStandardACHSetting(1) With {.SettingType = Common_Objects.NonStandardACHSettings.SettingType.R1RefCode, .OverrideValue = "REF46B4"}
        Assert.True(refCode.Save(er), er)
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pospay46-" & Guid.NewGuid().ToString("N"))).FullName
        Dim path As String = IO.Path.Combine(folder, "prenote.txt")
        Sta.Run(Sub()
                    Using answer As Timer = Answerer(path), f As New Caliber.frmBankManagement(False)
                        f.LoadForm(False)
                        f.Show()
                        Dim grid = CType(Member(f, "dgMain"), DataGridView)
                        grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.Tag, Common_Objects.Bank).BankID = 1).Selected = True
                        Dim cmb = CType(Member(f, "cmbPositivePayOutput"), ControlsLib.BMComboBox)
                        shown = CType(cmb.SelectedItem, SharedObjects.ComboObj).Text
                        names = cmb.Items.Cast(Of SharedObjects.ComboObj)().Select(Function(o) o.Text).ToArray()
                        Dim lockbox = CType(Member(f, "tpLockbox"), TabPage)
                        CType(lockbox.Parent, TabControl).SelectedTab = lockbox
                        Try
                            CType(Member(f, "btnPreNote"), Button).PerformClick()
                        Catch ex As System.ComponentModel.Win32Exception
                            ' the saved file opened with the program the desktop has for it: none here
                        End Try
                        acb = cmb.Items.Cast(Of SharedObjects.ComboObj)().First(Function(o) o.Text = "Association Capital Bank").ID
                    End Using
                End Sub)
        Dim pp As New BelteLin.PositivePayFileGeneration(1, #1/1/2026#, acb, folder)
        Assert.True(pp.BuildFile(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, er), er)
        Dim header As String = If(IO.File.Exists(path), IO.File.ReadAllLines(path)(0), "")
        Dim pospay As String = IO.File.ReadAllText(IO.Directory.GetFiles(folder).Single(Function(p) p <> path))
        Assert.Equal({"Caliber Default", "listed once", "", "REF46B4", "62,,4400220001,2001,180.00,260105,Bright Spark Electric"},
                     {shown, If(names.Distinct().Count() = names.Length, "listed once", "listed twice"),
                      String.Join(",", names.Where(Function(n) {"NoSetup", "CABBank1", "ACB", "CABFixedLen"}.Contains(n))),
                      header.Substring(Math.Min(86, header.Length)).Trim(), pospay.Trim()})
    End Sub

    ' Management Company Settings, account numbering: Manual saved (as Manual) opens
    ' again ticked as Manual, and No Prefix saved (NoPrefixSetting) opens again ticked as No Prefix
    ' (loaded as AutoWithNoPrefix).
    <Fact>
    Public Sub CompanySettings_ManualAndNoPrefixNumbering_OpenAgainAsSaved()
        Dim back As New List(Of Boolean)
        Sta.Run(Sub()
                    For Each choice In {"rManual", "rANone"}
                        Using answer As Timer = Answerer(), f As New Caliber.frmManagementCompanySettings()
                            f.Show()
                            CType(Member(f, choice), RadioButton).Checked = True
                            Click(f, "btnSave")
                        End Using
                        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
                        Using f As New Caliber.frmManagementCompanySettings()
                            f.Show()
                            back.Add(CType(Member(f, choice), RadioButton).Checked)
                        End Using
                    Next
                End Sub)
        Assert.Equal({True, True}, back.ToArray())
    End Sub
End Class
