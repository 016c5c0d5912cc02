' Edits one Pet in a dialog: the constructor takes the caller's pet, or creates a new one when
' Nothing is passed, and applies read-only mode to the inputs. Load fills the type list, copies
' the pet's fields into the controls and shows its photo. Any edit enables Save, but only after
' loading has finished and when not read-only. Save writes the control values back into the same
' Pet object, marks it new or edited and returns OK. The caller then reads NewPet to pick up a pet
' that has not been saved yet.
Option Explicit On

Imports System.ComponentModel
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

Public Class frmPet
    Private mPet As Pet
    ''' <summary>
    ''' Stays True until Load has filled every control, so the change events raised while filling do
    ''' not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private mReadOnly As Boolean = False
    ''' <summary>
    ''' True while the picture box shows no real photo, whether none was loaded or the placeholder
    ''' is shown after removal; Save then stores Nothing instead of the displayed image.
    ''' </summary>
    Private bIsImageNotFound As Boolean = True
    Private bPhotoChanged As Boolean = False
    Public ReadOnly Property NewPet As Pet
        Get
            If mPet.PetID = 0 Then 'A pet that has not been saved yet is returned. Otherwise return nothing
                Return mPet
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caller's variable is never reassigned here, so when Nothing is passed the new Pet is
    ''' reachable only through NewPet.
    ''' </summary>
    Public Sub New(ByRef p As Pet, Optional bReadOnly As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.

        txtName.ReadOnly = bReadOnly
        txtNotes.ReadOnly = bReadOnly
        txtLicenseNumber.ReadOnly = bReadOnly
        txtBreed.ReadOnly = bReadOnly
        cboType.ReadOnly = bReadOnly
        cboSize.ReadOnly = bReadOnly

        mPet = p
        mReadOnly = bReadOnly
        If mPet Is Nothing Then ' Means a new pet is being created
            mPet = New Pet
        End If

    End Sub

    Private Sub frmPet_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LoadPetTypes()

        txtName.Text = mPet.Name
        txtNotes.Text = mPet.Notes

        txtLicenseNumber.Text = mPet.LicenseNumber
        txtBreed.Text = mPet.Breed

        ' Exact string match; if the pet's type is not in the list, nothing is selected.
        For Each s As String In cboType.Properties.Items
            If s = mPet.Type Then
                cboType.SelectedItem = s
                Exit For
            End If
        Next

        For Each s As String In cboSize.Properties.Items
            If s = mPet.Size Then
                cboSize.SelectedItem = s
                Exit For
            End If
        Next

        pbPhoto.Image = mPet.Photo
        If Not pbPhoto.Image Is Nothing Then
            ResizePhoto(pbPhoto.Image)
            bIsImageNotFound = False
        End If

        bIsLoading = False

    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged, txtNotes.TextChanged, txtLicenseNumber.TextChanged, txtBreed.TextChanged, cboType.SelectedIndexChanged, cboSize.SelectedIndexChanged
        If Not bIsLoading And Not mReadOnly Then
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click


        mPet.Name = txtName.Text
        mPet.Notes = txtNotes.Text
        mPet.LicenseNumber = txtLicenseNumber.Text
        mPet.Breed = txtBreed.Text
        ' SelectedItem is stored as-is, so an empty selection stores Nothing.
        mPet.Type = cboType.SelectedItem
        mPet.Size = cboSize.SelectedItem

        If bIsImageNotFound Then
            mPet.Photo = Nothing
        Else
            mPet.Photo = pbPhoto.Image
        End If

        ' A PetID of 0 means the pet has not been saved yet.
        If mPet.PetID = 0 Then
            mPet.State = Enums.ObjectStates.stNew
        Else
            mPet.State = Enums.ObjectStates.stEdited
        End If

        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadToolStripMenuItem.Click
        ofdSig.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)

        If ofdSig.ShowDialog = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(ofdSig.FileName) Then
                bPhotoChanged = True
                ' The old image is disposed after replacement, unless it is the pet's own Photo,
                ' which the Pet still references.
                Dim oldImage As Image = pbPhoto.Image
                Using bmpFile As New Bitmap(ofdSig.FileName)
                    ' Copying into a new Bitmap lets the Using block release the file.
                    pbPhoto.Image = New Bitmap(bmpFile)
                End Using
                If oldImage IsNot Nothing AndAlso oldImage IsNot mPet.Photo Then
                    oldImage.Dispose()
                End If

                ResizePhoto(pbPhoto.Image)

                bIsImageNotFound = False
                pbPhoto.Refresh()
            End If
            If Not bIsLoading Then
                btnSave.Enabled = True
                ' Only a clean pet is moved to edited, so a new pet keeps its stNew state.
                If mPet.State = Enums.ObjectStates.stClean Then
                    mPet.State = Enums.ObjectStates.stEdited
                End If
            End If
        End If

    End Sub

    Private Sub ResizePhoto(ByRef bmp As Bitmap)
        ' Fits the box inside 209x192 while keeping the aspect ratio; 418x192 gives ratios 2 and
        ' 1, so 209 wide by 96 high, and 100x400 gives 192 high by 48 wide.
        If (bmp.Width / 209) > (bmp.Height / 192) Then
            pbPhoto.Width = 209
            pbPhoto.Height = (CType(bmp.Height, Double) / CType(bmp.Width, Double)) * pbPhoto.Width
        Else
            pbPhoto.Height = 192
            pbPhoto.Width = (CType(bmp.Width, Double) / CType(bmp.Height, Double)) * pbPhoto.Height
        End If
    End Sub

    Private Sub cmnuPhoto_Opening(sender As Object, e As CancelEventArgs) Handles cmnuPhoto.Opening
        ' Both items start disabled, so in read-only mode the menu offers nothing.
        LoadToolStripMenuItem.Enabled = False
        RemoveToolStripMenuItem.Enabled = False
        If mReadOnly Then Return
        LoadToolStripMenuItem.Enabled = True
        If pbPhoto.Image Is Nothing Then
            RemoveToolStripMenuItem.Enabled = False
        Else
            ' Remove is offered only when a real photo is shown, never for the placeholder.
            If pbPhoto.Image Is imgNoPicture.Images(0) Or bIsImageNotFound Then
                RemoveToolStripMenuItem.Enabled = False
            Else
                RemoveToolStripMenuItem.Enabled = True
            End If
        End If
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem.Click
        If MsgBox("Are you sure you want to remove this photo?", vbQuestion + vbYesNo, "Remove Photo") = vbYes Then
            bPhotoChanged = True
            pbPhoto.Image = imgNoPicture.Images(0)
            ' The placeholder is shown at its own size rather than resized by ResizePhoto.
            pbPhoto.Width = imgNoPicture.Images(0).Width
            pbPhoto.Height = imgNoPicture.Images(0).Height
            pbPhoto.Refresh()
            bIsImageNotFound = True
            btnSave.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the list from the distinct types of non-deleted pets, then ensures Cat and Dog are
    ''' present and appends "&lt;New Pet Type&gt;". If the query fails, only these fixed entries
    ''' remain. Cat and Dog are added after the sorted rows, so they may break the ordering.
    ''' </summary>
    Private Sub LoadPetTypes()
        Dim ds As New DataSet()
        Dim sMssg As String = ""
        Dim sSQL As String = ""
        cboType.Properties.Items.clear()

        sSQL = "SELECT DISTINCT [Type] FROM Pets WHERE IsDeleted = 0 ORDER BY [Type]"
        If Globals.DT.SelectFill(sSQL, "PT", ds, sMssg) Then
            For Each dr As DataRow In ds.Tables("PT").Rows
                cboType.Properties.Items.Add(xNullFunctions.sNull(dr("Type")))
            Next
        End If
        If Not cboType.Properties.Items.Contains("Cat") Then
            cboType.Properties.Items.Add("Cat")
        End If
        If Not cboType.Properties.Items.Contains("Dog") Then
            cboType.Properties.Items.Add("Dog")
        End If
        cboType.Properties.Items.Add("<New Pet Type>")
        ' A saved pet whose type is absent from the list gets it added, so the Load loop can
        ' select it.
        If Not mPet Is Nothing AndAlso mPet.PetID > 0 And Not cboType.Properties.Items.Contains(mPet.Type) And Not mPet.Type Is Nothing Then
            cboType.Properties.Items.Add(mPet.Type)
        End If
    End Sub
End Class
