' Checks that New Applicant on the association's Applicants list opens a rental application with
' no applicant loaded. The constructor sets the shared globals, loads the client stubs and makes
' client 1 current. The test then shows the list on an STA thread while an Answer callback catches
' the application dialog, records its applicant and first-name box, and closes it.
Imports System.Windows.Forms
Imports Xunit

' The association's Applicants list (frmApplicants) of Willow Creek HOA, New Applicant: the rental application
' opens blank for a new applicant, while the book already holds the applicant Rita Moreno.
Public Class RentalApplicantTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        ' First throws if client 1 is not among the loaded stubs, so LoadStubs must run before
        ' this line.
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
    End Sub

    <Fact>
    Public Sub NewApplicant_OpensABlankApplication()
        Dim applicant As Common_Objects.Applicant = Nothing, firstName As String = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmApplicants(),
                          closing As Timer = Answer(Sub(d)
                                                        If TypeOf d Is Caliber.frmRentalApplication Then
                                                            applicant = CType(d, Caliber.frmRentalApplication).Applicant
                                                            firstName = CType(Member(d, "txtFirstName1"), Control).Text
                                                            Click(d, "btnClose")
                                                        End If
                                                    End Sub)
                        ' LoadForm fills the list before Show, and the button click then opens the
                        ' dialog that the Answer callback handles.
                        f.LoadForm()
                        f.Show()
                        Click(f, "tsbNewApplicant")
                    End Using
                End Sub)
        ' An ID of 0 means the applicant was never saved. The empty first-name box shows that no
        ' record was loaded into the form.
        Assert.Equal(0, applicant.ApplicantID)
        Assert.Equal("", firstName)
    End Sub
End Class
