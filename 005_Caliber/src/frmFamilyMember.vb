' Shows a dialog for viewing or editing one family member record, with name, notes, optional date
' of birth and a photo. The constructor stores the record (or creates a blank one) and locks the
' inputs when read-only. Load copies the record into the controls, and edits then enable Save.
' Save writes the controls back, marks the record new or dirty, and closes with OK. The photo is
' loaded or removed from a context menu, and bIsImageNotFound tells Save whether the picture box
' holds a real photo or the placeholder.
Imports CommonClasses

Public Class frmFamilyMember

    Private mFamilyMember As CommonClasses.FamilyMember
    ''' <summary>
    ''' Stays True until Load has filled the controls, so the change events raised while filling
    ''' them do not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private mReadOnly As Boolean = False
    ''' <summary>
    ''' True while the picture box shows no photo or the placeholder; Save then stores Nothing as
    ''' the photo.
    ''' </summary>
    Private bIsImageNotFound As Boolean = True
    Private bPhotoChanged As Boolean = False


    ''' <summary>
    ''' If fm is Nothing, a blank record is created; its FamilyMemberID of 0 lets the caller get it
    ''' back through NewFamilyMember.
    ''' </summary>
    Public Sub New(ByRef fm As CommonClasses.FamilyMember, Optional bReadOnly As Boolean = False)

        Me.InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        Me.txtName.ReadOnly = bReadOnly
        Me.txtNotes.ReadOnly = bReadOnly
        Me.dtpDOB.ReadOnly = bReadOnly

        Me.mFamilyMember = fm
        Me.mReadOnly = bReadOnly

        If Me.mFamilyMember Is Nothing Then
            Me.mFamilyMember = New CommonClasses.FamilyMember
        End If
    End Sub

    ''' <summary>
    ''' Returns the edited object only for a record with no ID yet, so callers can tell an added
    ''' member from an edit of an existing one.
    ''' </summary>
    Public ReadOnly Property NewFamilyMember() As CommonClasses.FamilyMember
        Get
            If Me.mFamilyMember.FamilyMemberID = 0 Then
                Return Me.mFamilyMember
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private Sub frmFamilyMember_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.txtName.Text = Me.mFamilyMember.Name
        Me.txtNotes.Text = Me.mFamilyMember.Notes
        ' The date picker is checked only when the record has a date, so an unchecked picker means
        ' no date of birth.
        If Me.mFamilyMember.DOBSet Then
            Me.dtpDOB.Text = Me.mFamilyMember.DOB
            Me.dtpDOB.Checked = True
        End If
        Me.pbPhoto.Image = Me.mFamilyMember.Photo
        If Me.pbPhoto.Image IsNot Nothing Then
            Me.ResizePhoto(Me.pbPhoto.Image)
            bIsImageNotFound = False
        End If
        Me.bIsLoading = False

    End Sub
    ''' <summary>
    ''' A single handler serves all three inputs; a read-only dialog never enables Save.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtNotes.TextChanged, txtName.TextChanged, dtpDOB.ValueChanged
        If Not Me.bIsLoading And Not mReadOnly Then
            Me.btnSave.Enabled = True
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Me.mFamilyMember.Name = Me.txtName.Text
        Me.mFamilyMember.Notes = Me.txtNotes.Text
        If Me.dtpDOB.Checked Then
            ' This date is the sentinel written below when no date is set, so a checked picker
            ' left on it is rejected and the dialog stays open.
            If Me.dtpDOB.Value = New Date(1776, 7, 4) Then
                MsgBox("Please set a valid Date of Birth", MsgBoxStyle.Information, "Date Of Birth")
                Return
            End If
            Me.mFamilyMember.DOBSet = True
            Me.mFamilyMember.DOB = Me.dtpDOB.Value
        Else
            Me.mFamilyMember.DOBSet = False
            Me.mFamilyMember.DOB = New Date(1776, 7, 4)
        End If
        If bIsImageNotFound Then
            Me.mFamilyMember.Photo = Nothing
        Else
            Me.mFamilyMember.Photo = CType(Me.pbPhoto.Image, Bitmap)
        End If

        ' An ID of 0 means the record has not been stored yet, so it is marked new rather than
        ' dirty.
        If Me.mFamilyMember.FamilyMemberID = 0 Then
            Me.mFamilyMember.State = AlmeVo.Enums.ObjectStates.isNew
        Else
            mFamilyMember.State = AlmeVo.Enums.ObjectStates.isDirty
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click

        Me.ofdSig.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If Me.ofdSig.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(Me.ofdSig.FileName) Then
                bPhotoChanged = True
                ' The previous image is disposed after replacement unless it is the record's own
                ' Photo, which still belongs to the record.
                Dim oldImage As Image = Me.pbPhoto.Image
                ' Copying into a new Bitmap lets the source bitmap be disposed, so the file is not
                ' kept locked.
                Using src As New Bitmap(ofdSig.FileName)
                    Me.pbPhoto.Image = New Bitmap(src)
                End Using
                If oldImage IsNot Nothing AndAlso oldImage IsNot Me.mFamilyMember.Photo Then
                    oldImage.Dispose()
                End If
                Me.ResizePhoto(Me.pbPhoto.Image)
                bIsImageNotFound = False
                Me.pbPhoto.Refresh()
            End If
            If Not Me.bIsLoading Then
                Me.btnSave.Enabled = True
                ' Only a record with no state is promoted to dirty, so a record already marked new
                ' keeps that state.
                If Me.mFamilyMember.State = AlmeVo.Enums.ObjectStates.none Then
                    Me.mFamilyMember.State = AlmeVo.Enums.ObjectStates.isDirty
                End If
            End If

        End If
    End Sub

    Private Sub ResizePhoto(ByRef bmp As Bitmap)

        ' Fits the image into a 209 by 192 box keeping its aspect ratio; for 418x192, 2 > 1 so the
        ' width becomes 209 and the height 192/418*209 = 96.
        If bmp.Width / 209 > bmp.Height / 192 Then
            Me.pbPhoto.Width = 209
            Me.pbPhoto.Height = CInt(bmp.Height / bmp.Width * Me.pbPhoto.Width)
        Else
            Me.pbPhoto.Height = 192
            Me.pbPhoto.Width = CInt(bmp.Width / bmp.Height * Me.pbPhoto.Height)
        End If

    End Sub

    Private Sub cmnuPhoto_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuPhoto.Opening

        Me.LoadToolStripMenuItem.Enabled = False
        Me.RemoveToolStripMenuItem.Enabled = False

        If Me.mReadOnly Then
        Else
            Me.LoadToolStripMenuItem.Enabled = True
            ' Remove is offered only when a real photo is shown, not when the box is empty or
            ' showing the placeholder.
            If Me.pbPhoto.Image Is Nothing Then
                Me.RemoveToolStripMenuItem.Enabled = False
            ElseIf Me.pbPhoto.Image Is Me.imgNoPicture.Images(0) Or Me.bIsImageNotFound Then
                Me.RemoveToolStripMenuItem.Enabled = False
            Else
                Me.RemoveToolStripMenuItem.Enabled = True
            End If
        End If
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click

        If MsgBox("Are you sure you want to remove this photo?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Remove Photo") = MsgBoxResult.Yes Then
            bPhotoChanged = True
            ' The placeholder is shown at its own size, and setting bIsImageNotFound makes Save
            ' clear the record's photo.
            Me.pbPhoto.Image = Me.imgNoPicture.Images(0)
            Me.pbPhoto.Width = Me.imgNoPicture.Images(0).Width
            Me.pbPhoto.Height = Me.imgNoPicture.Images(0).Height
            Me.pbPhoto.Refresh()
            bIsImageNotFound = True
            Me.btnSave.Enabled = True
        End If

    End Sub
End Class
