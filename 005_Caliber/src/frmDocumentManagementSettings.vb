' Shows a settings dialog for choosing where documents are stored, from four radio options, with a
' database name for Other and a root path for FileSystem. Load snapshots the global
' gDocumentManagementOption into origSetting and selects the matching radio button. Any later edit
' enables Save. On save the choice is compared with the snapshot; after confirmation the global
' object is rewritten in place, saved, and TransferData moves the data. On failure the snapshot is
' written back. The snapshot must be taken before anything changes the global, because the
' comparison, the transfer's source path and the restore all read from it.
Imports AlmeVo
Imports Common_Objects
Public Class frmDocumentManagementSettings


    ''' <summary>
    ''' Holds the values from before the dialog ran, because btnSave_Click overwrites the global
    ''' object field by field. It is the only source for the change test, the source path in
    ''' TransferData and RestoreOriginalSetting.
    ''' </summary>
    Dim origSetting As DocumentStorageOption
    ''' <summary>
    ''' Stays True until Load finishes, so that checking a radio button or filling a text box during
    ''' Load, which raises the handlers in SomethingChanged, does not enable Save.
    ''' </summary>
    Dim bIsLoading As Boolean = True

    Private Sub frmDocumentManagementSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Taken first, before any handler can run and before btnSave_Click starts changing the
        ' global.
        origSetting = gDocumentManagementOption.Copy


        ' Only Other and FileSystem fill a text box. Case Else selects rCaliber for Caliber and
        ' for any other stored value.
        Select Case origSetting.DocMgmtOption

            Case Enums.DocumentManagementOptions.Other
                rOther.Checked = True
                txtDatabase.Text = gDocumentManagementOption.Database

            Case Enums.DocumentManagementOptions.FileSystem
                rFileSystem.Checked = True
                txtPath.Text = gDocumentManagementOption.Path

            Case Enums.DocumentManagementOptions.DocuWare
                rDocuWare.Checked = True

            Case Else
                rCaliber.Checked = True

        End Select

        ' From here on, every radio or text change enables Save.
        bIsLoading = False

    End Sub

    ''' <summary>
    ''' Save is enabled on any change and never disabled again. Switching back to the original
    ''' choice still leaves it on, and btnSave_Click's own comparison then just closes the form.
    ''' </summary>
    Private Sub SomethingChanged(sender As System.Object, e As System.EventArgs) Handles rCaliber.CheckedChanged, rOther.CheckedChanged, rFileSystem.CheckedChanged, rDocuWare.CheckedChanged, txtDatabase.TextChanged, txtPath.TextChanged
        If Not bIsLoading Then btnSave.Enabled = True
    End Sub

    Private Sub rCaliber_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rCaliber.CheckedChanged

    End Sub

    Private Sub rOther_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rOther.CheckedChanged
        ' CheckedChanged fires both on the radio being checked and on the one being cleared, so
        ' each panel follows its own radio's state.
        pnlOther.Enabled = rOther.Checked
    End Sub

    Private Sub rFileSystem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rFileSystem.CheckedChanged
        pnlFileSystem.Enabled = rFileSystem.Checked
    End Sub

    Private Sub rDocuWare_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rDocuWare.CheckedChanged
        pnlDocuWare.Enabled = rDocuWare.Checked
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        ' Read from the radio buttons; the text boxes are read directly below.
        Dim newSetting As Enums.DocumentManagementOptions = Me.GetNewSetting()
        Dim sError As String = ""

        'If there is a change between orig and new setting, then prompt to save the data and transfer
        If ((origSetting.DocMgmtOption <> newSetting) Or
            ((origSetting.DocMgmtOption = Enums.DocumentManagementOptions.Other) And (txtDatabase.Text <> origSetting.Database)) Or
            ((origSetting.DocMgmtOption = Enums.DocumentManagementOptions.FileSystem) And (txtPath.Text <> origSetting.Path))) Then


            ' Example: origSetting is FileSystem with path A, FileSystem stays checked and txtPath
            ' now reads B. The first clause is False, the third is True, so this prompt appears.
            ' Typing in txtPath while Caliber stays selected changes nothing here, and the form
            ' just closes. Answering No leaves the global object untouched and the dialog open.
            If MsgBox("Transferring data may take awhile (15 minutes or longer).  Are you sure you want to do this now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Data Transfer") = MsgBoxResult.Yes Then

                With gDocumentManagementOption

                    ' Every field is blanked so that only the field tied to the new option carries
                    ' a value. Server, UID and PWD stay empty for every choice made here.
                    .Server = ""
                    .Database = ""
                    .UID = ""
                    .PWD = ""
                    .Path = ""

                    ' Assigned before the nested Select, so .DocMgmtOption in the inner Select
                    ' Case is the newly chosen option.
                    .DocMgmtOption = newSetting

                    Select Case origSetting.DocMgmtOption

                        Case Enums.DocumentManagementOptions.Caliber

                            Select Case .DocMgmtOption
                                Case Enums.DocumentManagementOptions.Caliber

                                Case Enums.DocumentManagementOptions.Other
                                    .Database = txtDatabase.Text

                                Case Enums.DocumentManagementOptions.FileSystem
                                    .Path = txtPath.Text
                                    ' On a False result sError is shown, the global object is
                                    ' reverted, and Exit Sub skips both SaveSettings and
                                    ' TransferData, so the dialog stays open. Nothing had been
                                    ' saved yet, so no second save is needed.
                                    If Not DT.CreateDMRootFolder(.Path, sError) Then
                                        MsgBox(sError, MsgBoxStyle.Exclamation, "Error")
                                        Me.RestoreOriginalSetting()
                                        Exit Sub
                                    End If

                                Case Enums.DocumentManagementOptions.DocuWare

                            End Select

                        Case Enums.DocumentManagementOptions.Other, Enums.DocumentManagementOptions.FileSystem, Enums.DocumentManagementOptions.DocuWare
                            Select Case .DocMgmtOption
                                Case Enums.DocumentManagementOptions.Caliber

                                Case Enums.DocumentManagementOptions.Other
                                    .Database = txtDatabase.Text

                                Case Enums.DocumentManagementOptions.FileSystem
                                    .Path = txtPath.Text
                                    If Not DT.CreateDMRootFolder(.Path, sError) Then
                                        MsgBox(sError, MsgBoxStyle.Exclamation, "Error")
                                        Me.RestoreOriginalSetting()
                                        Exit Sub
                                    End If

                                Case Enums.DocumentManagementOptions.DocuWare

                            End Select

                    End Select

                End With

                ' The new setting is saved before the transfer runs. If the transfer fails, the
                ' original setting is restored and saved again, and the dialog stays open.
                gDocumentManagementOption.SaveSettings()
                ' Must come after the With block: TransferData reads its source from origSetting
                ' and its target from the already updated global.
                If Not Me.TransferData(origSetting) Then
                    Me.RestoreOriginalSetting()
                    gDocumentManagementOption.SaveSettings()
                    Exit Sub
                End If

                ' Setting DialogResult on a modal form closes it with OK.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                'dont save yet
            End If
        Else
            'Nothing changed.  just close
            Me.DialogResult = Windows.Forms.DialogResult.OK

        End If

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Nothing needs undoing here, because the global object is changed only inside
        ' btnSave_Click.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The radios are checked in a fixed order. With none checked the result is Caliber, matching
    ''' Load's Case Else.
    ''' </summary>
    Private Function GetNewSetting() As Enums.DocumentManagementOptions

        If rOther.Checked Then
            Return Enums.DocumentManagementOptions.Other
        ElseIf rFileSystem.Checked Then
            Return Enums.DocumentManagementOptions.FileSystem
        ElseIf rDocuWare.Checked Then
            Return Enums.DocumentManagementOptions.DocuWare
        Else
            Return Enums.DocumentManagementOptions.Caliber
        End If

    End Function

    ''' <summary>
    ''' Only three moves do any work: Caliber to folder, folder to Caliber, and folder to another
    ''' folder. It returns False when a move fails and True otherwise.
    ''' </summary>
    Private Function TransferData(origSet As DocumentStorageOption) As Boolean

        Dim sError As String = ""
        ' Each move below builds one EXEC statement. A False result from DT.ExecuteSQL shows
        ' sError and returns False, which btnSave_Click answers by restoring and re-saving the old
        ' setting.
        Dim sSQL As String = ""

        ' The outer Select is keyed on the old option from origSet, the inner one on the new
        ' option already stored in the global object.
        Select Case origSet.DocMgmtOption

            Case Enums.DocumentManagementOptions.Caliber

                Select Case gDocumentManagementOption.DocMgmtOption
                    Case Enums.DocumentManagementOptions.Caliber

                    Case Enums.DocumentManagementOptions.Other

                    Case Enums.DocumentManagementOptions.FileSystem

                        sSQL = "EXEC DM_SaveCaliberBLOBsAsFiles"

                        If Not DT.ExecuteSQL(sSQL, sError, Nothing) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, "Error")
                            Return False
                        End If

                    Case Enums.DocumentManagementOptions.DocuWare

                End Select

            Case Enums.DocumentManagementOptions.Other

                Select Case gDocumentManagementOption.DocMgmtOption
                    Case Enums.DocumentManagementOptions.Caliber

                    Case Enums.DocumentManagementOptions.Other

                    Case Enums.DocumentManagementOptions.FileSystem

                    Case Enums.DocumentManagementOptions.DocuWare

                End Select

            Case Enums.DocumentManagementOptions.FileSystem

                Select Case gDocumentManagementOption.DocMgmtOption

                    Case Enums.DocumentManagementOptions.DocuWare

                    Case Enums.DocumentManagementOptions.Caliber
                        ' The only argument is the old root path, taken from origSet because the
                        ' global Path now holds the new value or is blank.
                        sSQL = "EXEC DM_SaveFilesToCaliberDB " & xNullFunctions.sNull(origSet.Path, 1, True)
                        If Not DT.ExecuteSQL(sSQL, sError, Nothing) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, "Error")
                            Return False
                        End If

                    Case Enums.DocumentManagementOptions.FileSystem
                        ' The old root comes first and the new root second. Swapping the two would
                        ' reverse the arguments given to the procedure.
                        sSQL = "EXEC DM_MoveFilesToNewRootFolder " & xNullFunctions.sNull(origSet.Path, 1, True) & ", " & xNullFunctions.sNull(gDocumentManagementOption.Path, 1, True)
                        If Not DT.ExecuteSQL(sSQL, sError, Nothing) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, "Error")
                            Return False
                        End If

                End Select

            Case Enums.DocumentManagementOptions.DocuWare

                Select Case gDocumentManagementOption.DocMgmtOption
                    Case Enums.DocumentManagementOptions.Caliber

                    Case Enums.DocumentManagementOptions.Other

                    Case Enums.DocumentManagementOptions.FileSystem

                    Case Enums.DocumentManagementOptions.DocuWare

                End Select

        End Select

        ' Reached for every pair whose call did not fail, including those that run no statement,
        ' such as Other to Other with a new database name.
        Return True

    End Function

    ''' <summary>
    ''' Puts back the values the global settings held when the form loaded.
    ''' </summary>
    Private Sub RestoreOriginalSetting()
        With gDocumentManagementOption
            ' Every field blanked in btnSave_Click is put back, including Server, UID and PWD,
            ' which the dialog itself never edits.
            .Server = origSetting.Server
            .Database = origSetting.Database
            .UID = origSetting.UID
            .PWD = origSetting.PWD
            .Path = origSetting.Path
            .DocMgmtOption = origSetting.DocMgmtOption
        End With
    End Sub

    Private Function CreateDatabase() As Boolean

    End Function

    Private Sub frmDocumentManagementSettings_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Runs on every repaint and fills the whole client area.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
