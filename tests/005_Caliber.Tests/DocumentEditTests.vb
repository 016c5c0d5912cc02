' Logs a manager in with the web portal switched on, then drives frmEditDocument's Upload for a
' new document. The web box is ticked but no folder is chosen. A dialog handler fills the file
' dialog with a temporary file, and it records and closes any other dialog that appears. The test
' expects exactly one message, captioned "Validation Error", which shows that the upload was
' refused before anything was sent.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A document's edit dialog (frmEditDocument) with the portal on, as a document list opens it with the web shown.
Public Class DocumentEditTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr) With {.UseCaliberWeb2 = True}
        Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
    End Sub

    ' Web ticked, no document folder chosen, then Upload with a file: the save's check refuses it and
    ' nothing is uploaded.
    <Fact>
    Public Sub Upload_WebTickedWithNoFolder_IsRefusedAndUploadsNothing()
        ' The GUID in "N" format gives a unique temporary name, so runs cannot collide over the
        ' file.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, "No glass by the pool.")
        Dim messages As New List(Of String)
        Sta.Run(Sub()
                    Using f As New Caliber.frmEditDocument(New CommonClasses.Document With {.DocTitle = "Pool Rules"}, True),
                          user = Answer(Sub(d)
                                            ' The Tag marks a dialog as handled, so the repeating
                                            ' handler acts on each form only once.
                                            If d.Tag IsNot Nothing Then Return
                                            d.Tag = "answered"
                                            ' The file dialog appears as a form named DialogForm
                                            ' whose owner member holds the FileDialog. The path is
                                            ' typed into its file-name box, and the Open button's
                                            ' handler is invoked to accept it.
                                            If d.GetType().Name = "DialogForm" Then
                                                Dim dialog = Member(d, "owner")
                                                Field(Of Control)(dialog, "fileNameComboBox").Text = file
                                                GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Any).Invoke(dialog, {dialog, EventArgs.Empty})
                                            Else
                                                ' Any other dialog is taken as a message: its
                                                ' caption is kept for the final assertion, and the
                                                ' dialog is closed so the test can go on.
                                                messages.Add(d.Text)
                                                d.Close()
                                            End If
                                        End Sub)
                        f.Show()
                        Field(Of ControlsLib.TGCheckBox)(f, "chkWeb").Checked = True
                        Click(f, "btnUpload")
                    End Using
                End Sub)
        ' The temporary file is removed only after the form has been disposed.
        IO.File.Delete(file)
        Assert.Equal({"Validation Error"}, messages)
    End Sub
End Class
