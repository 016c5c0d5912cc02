' Shows a row of picture thumbnails inside the pnlBack and pnlMain panels, with a selection
' highlight, a right-click menu on each picture and a separate window for viewing and rotating one
' image. Each Picture wraps a PictureBox and the picture's record fields, and raises events from
' its mouse and menu. The gallery subscribes to those events in AddPicture and re-raises the edit,
' delete, notes and add requests to its host, checking CanEditDeletePic before edit and delete.
' DisplayPictures lays the boxes out left to right at one height taken from GetPanelHeight, and it
' runs again on every resize. Removal unsubscribes the handlers, clears the highlight and shrinks
' pnlMain, so the layout comes back only when DisplayPictures runs again. frmFullPicture shows one
' image at its pixel size and rotates or flips that image in place.
Imports AlmeVo

Public Class kwImageGallery

    ''' <summary>
    ''' One gallery entry: a PictureBox plus the picture's record fields. Whenever loading fails or
    ''' no image is given, the embedded not-found bitmap is shown in the box instead.
    ''' </summary>
    Public Class Picture
        ''' <summary>
        ''' Only the DataRow constructor fills this, from the size of whatever image ended up in the
        ''' box; the other constructors leave it as an empty rectangle.
        ''' </summary>
        Private mFullSize As Rectangle
        Private mCaption As String
        Private mDate As Date
        Private mAuthor As String
        Private mPath As String
        Private mNotes As String
        ''' <summary>
        ''' Separate from mID: the DataRow constructor puts the row's PictureID column into mID, and
        ''' this field changes only through the PictureID property.
        ''' </summary>
        Private mPictureID As Integer
        ''' <summary>
        ''' True only after Path or the Image setter has put a real bitmap in the box. LaunchPicture
        ''' checks it before trying to open the file.
        ''' </summary>
        Private isGoodPic As Boolean
        Private mIG As kwImageGallery
        Private tTip As New ToolTip
        Private mID As Integer
        Private mIsSelected As Boolean
        Private mCanEditDeletePic As Boolean = True
        ''' <summary>
        ''' Every Picture loads its own copy of the not-found image from the assembly's embedded
        ''' resource when it is constructed.
        ''' </summary>
        Private NoPicture As New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Common_Objects.ImageNotFound.gif")) 'No picture stream

        ''' <summary>
        ''' The order of the items added in InitializeComponent matters, because cmenu_Popup enables
        ''' and disables them by index 0 to 2.
        ''' </summary>
        Friend WithEvents cmenu As New ContextMenu
        Friend WithEvents PicBox As PictureBox

        ''' <summary>
        ''' The delegates are built once as fields so that InitializeComponent can pass them to the
        ''' menu items it adds.
        ''' </summary>
        Private cmnuEditCaption As New EventHandler(AddressOf Me.cmnuEditCaption_Click)
        Private cmnuDelete As New EventHandler(AddressOf Me.cmnuDelete_Click)
        Private cmnuViewNotes As New EventHandler(AddressOf Me.cmnuViewNotes_Click)
        Private cmnuAddPicture As New EventHandler(AddressOf Me.cmnuAddPicture_Click)
        Private cmnuViewPicture As New EventHandler(AddressOf Me.cmnuViewPicture_Click)

        ''' <summary>
        ''' Creates a picture with no owning gallery. Until DisplayPictures sets ImageGallery, the
        ''' hover tooltip and the redisplay after a launch do nothing.
        ''' </summary>
        Public Sub New(Optional ByVal cedp As Boolean = True)
            mCanEditDeletePic = cedp
            InitializeComponent()
            mIG = Nothing
        End Sub

        Public Sub New(ByRef p As kwImageGallery, Optional ByVal cedp As Boolean = True)
            mCanEditDeletePic = cedp
            InitializeComponent()
            mIG = p
        End Sub

        ''' <summary>
        ''' This sets PicBox.Image directly and not through the Image property, so isGoodPic keeps
        ''' its default False and a double-click will not open anything.
        ''' </summary>
        Public Sub New(ByVal bImage As Bitmap, ByRef p As kwImageGallery, Optional ByVal cedp As Boolean = True)
            mCanEditDeletePic = cedp
            InitializeComponent()
            PicBox.Image = bImage
            mIG = p
        End Sub

        ''' <summary>
        ''' The row must have PictureID, Path, Caption, Notes, PicDate and Author columns, because
        ''' DataRow indexing by name throws on a missing column. Setting Path here is what loads the
        ''' image.
        ''' </summary>
        Public Sub New(ByVal dr As DataRow, Optional ByVal cedp As Boolean = True)
            mCanEditDeletePic = cedp
            InitializeComponent()
            mID = xNullFunctions.iNull(dr("PictureID"), 0, True)
            Path = xNullFunctions.sNull(dr("Path"), 0, True)
            mCaption = xNullFunctions.sNull(dr("Caption"), 0, True)
            mNotes = xNullFunctions.sNull(dr("Notes"), 0, True)
            mDate = xNullFunctions.dNull(dr("PicDate"), 0, True)
            mAuthor = xNullFunctions.sNull(dr("Author"), 0, True)


            ' The Path setter always leaves a bitmap in the box (the loaded copy or the not-found
            ' image), so FullSize gets that bitmap's size.
            If Image Is Nothing Then

            Else
                mFullSize = New Rectangle(0, 0, Image.Width, Image.Height)
            End If
        End Sub

        Private Sub InitializeComponent()
            Me.PicBox = New PictureBox
            '
            'PicBox
            '
            Me.PicBox.Size = New System.Drawing.Size(100, 75)
            Me.PicBox.SizeMode = PictureBoxSizeMode.StretchImage
            Me.PicBox.BorderStyle = BorderStyle.FixedSingle

            Me.cmenu.MenuItems.Add("Add New Picture", cmnuAddPicture)
            Me.cmenu.MenuItems.Add("Edit Caption", cmnuEditCaption)
            Me.cmenu.MenuItems.Add("Remove Picture", cmnuDelete)
            Me.cmenu.MenuItems.Add("-")
            Me.cmenu.MenuItems.Add("View Picture", cmnuViewPicture)
            '
            'ContextMenu
            '

            Me.PicBox.ContextMenu = Me.cmenu

        End Sub

        Public Property ID() As Integer
            Get
                Return Me.mID
            End Get
            Set(ByVal Value As Integer)
                Me.mID = Value
            End Set
        End Property

        Public Property Image() As Bitmap
            Get
                Return CType(Me.PicBox.Image, Bitmap)
            End Get
            Set(ByVal Value As Bitmap)
                ' Passing Nothing shows the not-found image and marks the picture as not
                ' launchable; any real bitmap is shown and marked launchable.
                If Value Is Nothing Then
                    Me.PicBox.Image = NoPicture
                    isGoodPic = False
                Else
                    Me.PicBox.Image = Value
                    Me.PicBox.Refresh()
                    isGoodPic = True
                End If
            End Set
        End Property
        Public Property Path() As String
            Get
                Path = mPath
            End Get
            Set(ByVal Value As String)
                mPath = Value
                ' A missing file, or a file that can't be read as a bitmap, falls back to the
                ' not-found image. mPath keeps the given value either way.
                If System.IO.File.Exists(mPath) Then
                    Try
                        ' A Bitmap made from a file keeps that file locked while the Bitmap
                        ' exists, so a copy is shown and the file's Bitmap is released at once.
                        Using bmpFile As New Bitmap(mPath)
                            PicBox.Image = New Bitmap(bmpFile)
                        End Using
                        isGoodPic = True
                    Catch ex As Exception
                        PicBox.Image = NoPicture
                        isGoodPic = False
                    End Try
                Else
                    PicBox.Image = NoPicture
                    isGoodPic = False
                End If
            End Set
        End Property

        Public Property FullSize() As Rectangle
            Get
                FullSize = mFullSize
            End Get
            Set(ByVal Value As Rectangle)
                mFullSize = Value
            End Set
        End Property

        Public Property Caption() As String
            Get
                Caption = mCaption
            End Get
            Set(ByVal Value As String)
                mCaption = Value
            End Set
        End Property

        Public Property [Date]() As Date
            Get
                [Date] = mDate
            End Get
            Set(ByVal Value As Date)
                mDate = Value
            End Set
        End Property

        Public Property Author() As String
            Get
                Author = mAuthor
            End Get
            Set(ByVal Value As String)
                mAuthor = Value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Notes = mNotes
            End Get
            Set(ByVal Value As String)
                mNotes = Value
            End Set
        End Property

        Public Property PictureID() As Integer
            Get
                PictureID = mPictureID
            End Get
            Set(ByVal Value As Integer)
                mPictureID = Value
            End Set
        End Property

        Public Property IsSelected() As Boolean
            Get
                Return Me.mIsSelected
            End Get
            Set(ByVal Value As Boolean)
                Me.mIsSelected = Value
            End Set
        End Property

        Public Property ImageGallery() As kwImageGallery
            Get
                ImageGallery = mIG
            End Get
            Set(ByVal Value As kwImageGallery)
                mIG = Value
            End Set
        End Property

        ''' <summary>
        ''' The gallery subscribes to all of these in AddPicture and unsubscribes in RemovePicture
        ''' and RemoveAllPictures.
        ''' </summary>
        Public Event PictureSelected(ByVal PictureObject As kwImageGallery.Picture)
        Public Event DeletePicture(ByVal PictureObject As kwImageGallery.Picture)
        Public Event ViewPictureNotes(ByVal PictureObject As kwImageGallery.Picture)
        Public Event EditCaption(ByRef PictureObject As kwImageGallery.Picture)
        Public Event AddPicture()

        ''' <summary>
        ''' Runs on a double-click and from the View Picture menu item. It hands the file path to
        ''' explorer.exe, which opens the file with its default program. Afterwards it asks the
        ''' owning gallery, if there is one, to lay out all the pictures again.
        ''' </summary>
        Private Sub LaunchPicture(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicBox.DoubleClick
            If isGoodPic Then
                If System.IO.File.Exists(mPath) Then
                    ' The path is wrapped in double quotes so that a path with spaces reaches
                    ' explorer.exe as one argument. The call does not wait for the launched
                    ' program.
                    Shell("explorer.exe " & """" & Path & """", AppWinStyle.NormalFocus, False)
                Else
                    MsgBox("This picture (" & mCaption & ") does not exist or the path is incorrect. Try contacting the person who originally added the picture, for assistance.", MsgBoxStyle.Exclamation, "Picture Not Found")
                End If

                If mIG Is Nothing = False Then
                    mIG.DisplayPictures()
                End If
            End If
        End Sub

        Private Sub PicBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicBox.MouseDown
            Me.IsSelected = True
            RaiseEvent PictureSelected(Me)
        End Sub

        ''' <summary>
        ''' The caption tooltip is set only once the picture belongs to a gallery, which
        ''' DisplayPictures arranges.
        ''' </summary>
        Private Sub PicBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicBox.MouseHover
            If Me.mIG Is Nothing = False Then
                tTip.SetToolTip(PicBox, mCaption)
            End If
        End Sub

        ''' <summary>
        ''' Indexes 0 to 2 are Add New Picture, Edit Caption and Remove Picture. View Picture at
        ''' index 4 stays enabled in both cases.
        ''' </summary>
        Private Sub cmenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenu.Popup
            If mCanEditDeletePic = True Then
                cmenu.MenuItems(0).Enabled = True
                cmenu.MenuItems(1).Enabled = True
                cmenu.MenuItems(2).Enabled = True
            Else
                cmenu.MenuItems(0).Enabled = False
                cmenu.MenuItems(1).Enabled = False
                cmenu.MenuItems(2).Enabled = False
            End If

        End Sub

        ''' <summary>
        ''' The permission is checked here and again in the gallery's handler, so either flag being
        ''' False blocks the request.
        ''' </summary>
        Private Sub cmnuEditCaption_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            If mCanEditDeletePic = True Then
                RaiseEvent EditCaption(Me)
            End If
        End Sub

        Private Sub cmnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            If mCanEditDeletePic = True Then
                RaiseEvent DeletePicture(Me)
            End If
        End Sub

        Private Sub cmnuViewNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            RaiseEvent ViewPictureNotes(Me)
        End Sub

        Private Sub cmnuAddPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            If mCanEditDeletePic = True Then
                RaiseEvent AddPicture()
            End If
        End Sub

        Private Sub cmnuViewPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.LaunchPicture(sender, e)
        End Sub

    End Class

    Public Event EditPictureCaption(ByRef PictureObject As kwImageGallery.Picture)
    Public Event ViewPictureNotes(ByVal PictureObject As kwImageGallery.Picture)
    Public Event DeletePicture(ByVal PictureObject As kwImageGallery.Picture)
    Public Event AddNewPicture()

    ''' <summary>
    ''' Holds Picture objects in display order; DisplayPictures lays them out left to right in this
    ''' order.
    ''' </summary>
    Private mPictures As New ArrayList
    ''' <summary>
    ''' The area of the blue highlight behind the selected box. An empty rectangle means no
    ''' highlight.
    ''' </summary>
    Private selPictureRect As New Rectangle

    Private bResizing As Boolean = False
    ''' <summary>
    ''' A list assigned through this setter is used as it is: its pictures get no event handlers
    ''' unless they also go through AddPicture.
    ''' </summary>
    Public Property Pictures() As ArrayList
        Get
            Return mPictures
        End Get
        Set(ByVal Value As ArrayList)
            mPictures = Value
        End Set
    End Property

    Private mCanEditDeletePic As Boolean = True
    Public Property CanEditDeletePic() As Boolean
        Get
            Return mCanEditDeletePic
        End Get
        Set(ByVal Value As Boolean)
            mCanEditDeletePic = Value
        End Set
    End Property

    ''' <summary>
    ''' Wires the picture's events to the gallery before adding it to the list. The picture does not
    ''' appear until DisplayPictures parents its box to pnlMain.
    ''' </summary>
    Public Sub AddPicture(ByVal pic As Picture)
        AddHandler pic.PictureSelected, AddressOf Me.PictureWasSelected
        AddHandler pic.ViewPictureNotes, AddressOf Me.ViewNotes
        AddHandler pic.EditCaption, AddressOf Me.EditPicture
        AddHandler pic.DeletePicture, AddressOf Me.DeleteThisPicture
        AddHandler pic.AddPicture, AddressOf Me.AddNewPic
        mPictures.Add(pic)
    End Sub

    ''' <summary>
    ''' Detaches the picture completely: it leaves the list and the panel, and its handlers are
    ''' unsubscribed so its menu no longer reaches this gallery.
    ''' </summary>
    Public Sub RemovePicture(ByRef pic As Picture)
        mPictures.Remove(pic)
        pic.IsSelected = False
        Me.pnlMain.Controls.Remove(pic.PicBox)
        RemoveHandler pic.PictureSelected, AddressOf Me.PictureWasSelected
        RemoveHandler pic.EditCaption, AddressOf Me.EditPicture
        RemoveHandler pic.ViewPictureNotes, AddressOf Me.ViewNotes
        RemoveHandler pic.DeletePicture, AddressOf Me.DeleteThisPicture
        RemoveHandler pic.AddPicture, AddressOf Me.AddNewPic

        ' Nothing for a Rectangle is Rectangle.Empty, which pnlMain_Paint treats as no highlight.
        selPictureRect = Nothing
        pnlMain.Size = New Size(1, 1)
        pnlBack.Refresh()
    End Sub

    Public Sub RemoveAllPictures()
        ' The list is cleared only after this loop, because the loop reads it by index.
        For i As Integer = 0 To mPictures.Count - 1
            Dim tPic As Picture = mPictures.Item(i)
            tPic.IsSelected = False

            RemoveHandler tPic.PictureSelected, AddressOf Me.PictureWasSelected
            RemoveHandler tPic.EditCaption, AddressOf Me.EditPicture
            RemoveHandler tPic.ViewPictureNotes, AddressOf Me.ViewNotes
            RemoveHandler tPic.DeletePicture, AddressOf Me.DeleteThisPicture
            RemoveHandler tPic.AddPicture, AddressOf Me.AddNewPic
        Next

        mPictures.Clear()

        selPictureRect = Nothing
        ' This removes every picture box at once, which also covers boxes whose pictures never
        ' went through RemovePicture.
        pnlMain.Controls.Clear()
        pnlMain.Size = New Size(1, 1)
        pnlBack.Refresh()
    End Sub

    Private Sub PictureWasSelected(ByVal pic As Picture)
        ' The rectangle is 2 pixels larger on every side than the box. For example, a box at (4,4)
        ' sized 123x92 gives (2,2,127,96). pnlMain paints it blue behind the child box, so a
        ' 2-pixel blue frame shows around the box.
        selPictureRect = New Rectangle(pic.PicBox.Left - 2, pic.PicBox.Top - 2, pic.PicBox.Width + 4, pic.PicBox.Height + 4)
        pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Passes the request on to the host only while CanEditDeletePic is True.
    ''' </summary>
    Private Sub EditPicture(ByRef pic As Picture)
        If mCanEditDeletePic = True Then
        Else
            Exit Sub
        End If
        RaiseEvent EditPictureCaption(pic)
    End Sub

    Private Sub ViewNotes(ByVal pic As Picture)
        RaiseEvent ViewPictureNotes(pic)
    End Sub

    Private Sub DeleteThisPicture(ByVal pic As Picture)
        If mCanEditDeletePic = True Then
        Else
            Exit Sub
        End If
        RaiseEvent DeletePicture(pic)
    End Sub

    ''' <summary>
    ''' Unlike edit and delete, adding is not checked against this gallery's CanEditDeletePic; only
    ''' the picture's own flag gates it.
    ''' </summary>
    Private Sub AddNewPic()
        RaiseEvent AddNewPicture()
    End Sub

    ''' <summary>
    ''' All boxes share one height, pnlMain's height minus 8, and each box's width follows its
    ''' image's aspect ratio. pnlMain's width grows to fit the row, and each picture is linked back
    ''' to this gallery as it is placed.
    ''' </summary>
    Public Sub DisplayPictures()
        Dim startTop As Integer
        Dim startLeft As Integer
        Dim picCount As Integer
        Dim maxHeight As Integer
        Dim tPic As Picture

        Dim counter As Integer = 0
        startTop = 0
        startLeft = 4
        picCount = 0
        pnlMain.Height = GetPanelHeight()
        For Each tPic In mPictures
            tPic.PicBox.Parent = pnlMain

            'resize and reposition the picture.
            tPic.PicBox.Height = pnlMain.Height - 8
            ' Example: pnlMain height 100 gives a box height of 92, and a 400x300 image gives
            ' 400/300*92 = 122.67, which rounds to a width of 123 on assignment.
            tPic.PicBox.Width = (tPic.Image.Width / tPic.Image.Height) * tPic.PicBox.Height
            maxHeight = tPic.PicBox.Width + 4

            tPic.PicBox.Top = startTop + 4
            tPic.PicBox.Left = startLeft

            ' After the first box, at left 4 with width 123, the panel is 131 wide and the next
            ' box starts at 131, which leaves a 4-pixel gap.
            pnlMain.Width = tPic.PicBox.Left + tPic.PicBox.Width + 4

            tPic.ImageGallery = Me

            startLeft = pnlMain.Width
            counter += 1
        Next

        ' Processes pending window messages before the panel is moved and repainted.
        Application.DoEvents()
        pnlMain.Left = 0
        pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Tries a row of boxes 10 pixels shorter than pnlBack, sized 4:3 for landscape images and 3:4
    ''' for portrait images. If the row would run past pnlBack's width, it returns pnlBack's height
    ''' minus 20; otherwise it returns pnlBack's height minus 2.
    ''' </summary>
    Private Function GetPanelHeight() As Integer
        Dim width As Integer
        Dim height As Integer
        Dim tPic As Picture

        Dim maxHeight As Integer = pnlMain.Height - 3
        Dim startLeft As Integer = 4
        Dim startTop As Integer = 4

        width = 0
        height = 0

        Try
            For Each tPic In mPictures
                Dim bh As Integer = pnlBack.Height - 10
                If tPic.Image.Height > tPic.Image.Width Then
                    ' Example: pnlBack 300x110 gives bh 100 and a landscape width of 133. Boxes
                    ' then end at 141 and 278, and the third would reach 415, which is past 300,
                    ' so the result is 90.
                    width = 3 * bh / 4

                Else
                    width = 4 * bh / 3

                End If

                'figure out where to draw.
                If startLeft + width + 4 > pnlBack.Width Then
                    GetPanelHeight = Me.pnlBack.Height - 20
                    Exit Function
                Else
                    startLeft = startLeft + width + 4
                End If
            Next
        Catch ex As Exception

        End Try

        GetPanelHeight = pnlBack.Height - 2
    End Function

    Public Sub Clear()
        RemoveAllPictures()
    End Sub

    ''' <summary>
    ''' The height set here is replaced at once by GetPanelHeight inside DisplayPictures.
    ''' </summary>
    Private Sub kwImageGallery_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Display the pictures.
        pnlMain.Height = pnlBack.Height
        DisplayPictures()
    End Sub

    ''' <summary>
    ''' The highlight is painted before anything else; with no pictures, the hint text is centered
    ''' on pnlBack's width.
    ''' </summary>
    Private Sub pnlMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        Dim fontDraw As New Font("Arial", 12, FontStyle.Regular)

        If Me.selPictureRect = Nothing Then
        Else
            e.Graphics.FillRectangle(Brushes.Blue, Me.selPictureRect)
        End If

        If mPictures.Count = 0 Then
            ' With no pictures, pnlMain is stretched to nearly fill pnlBack so the hint has room.
            ' RemovePicture and RemoveAllPictures had shrunk it to 1x1.
            pnlMain.Size = New Size((pnlBack.Width) - 24, pnlBack.Height - 4)
            e.Graphics.DrawString("right-click to add images", fontDraw, Brushes.DarkRed, (Me.pnlBack.Width - e.Graphics.MeasureString("right-click to add images", fontDraw, 0).Width) / 2, (Me.pnlBack.Height / 2) - 9)
        End If
        fontDraw.Dispose()
    End Sub


    ''' <summary>
    ''' Raises the request directly, without checking CanEditDeletePic.
    ''' </summary>
    Private Sub AddNewPictureToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddNewPictureToolStripMenuItem.Click
        Me.pnlBack.Refresh()
        RaiseEvent AddNewPicture()
    End Sub

    ''' <summary>
    ''' Draws the same hint on the back panel, placed vertically by pnlMain's height and not
    ''' pnlBack's.
    ''' </summary>
    Private Sub pnlBack_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBack.Paint
        Dim fontDraw As New Font("Arial", 12, FontStyle.Regular)

        If mPictures.Count = 0 Then
            e.Graphics.DrawString("right-click to add images", fontDraw, Brushes.DarkRed, (Me.pnlBack.Width - e.Graphics.MeasureString("right-click to add images", fontDraw, 0).Width) / 2, (Me.pnlMain.Height / 2) - 9)
        End If
        fontDraw.Dispose()
    End Sub

    ''' <summary>
    ''' Shows one image at its own pixel size in a fixed-size window. Choosing from the drop-down
    ''' rotates or flips that same Image object.
    ''' </summary>
    Public Class frmFullPicture
        Inherits Form

        Private components As System.ComponentModel.IContainer

        Private tPic As Image

        ''' <summary>
        ''' The list of screens is read once, when the form is created.
        ''' </summary>
        Private myScreens As Screen() = Screen.AllScreens

        ''' <summary>
        ''' Keeps a reference to the given Image. Because RotateFlip changes that object in place,
        ''' anyone else holding it sees each rotation.
        ''' </summary>
        Sub New(bmp As Image)
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            tPic = bmp
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Friend WithEvents pbMain As System.Windows.Forms.PictureBox
        Friend WithEvents btnClose As ControlsLib.DJButton
        Friend WithEvents cboRotate As ControlsLib.BMComboBox

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.pbMain = New System.Windows.Forms.PictureBox()
            Me.btnClose = New ControlsLib.DJButton()
            Me.cboRotate = New ControlsLib.BMComboBox()
            Me.SuspendLayout()
            '
            'pbMain
            '
            Me.pbMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pbMain.Location = New System.Drawing.Point(4, 4)
            Me.pbMain.Name = "pbMain"
            Me.pbMain.Size = New System.Drawing.Size(284, 240)
            Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.pbMain.TabIndex = 0
            Me.pbMain.TabStop = False
            '
            'btnClose
            '
            Me.btnClose.Location = New System.Drawing.Point(236, 248)
            Me.btnClose.Name = "btnClose"
            Me.btnClose.Size = New System.Drawing.Size(52, 20)
            Me.btnClose.TabIndex = 1
            Me.btnClose.Text = "Close"
            '
            'cboRotate
            '
            Me.cboRotate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboRotate.Items.AddRange(New Object() {"< Rotate or Flip Image >", "Rotate 90° Clockwise", "Rotate 90° Counter-Clockwise", "Rotate 180°", "Flip Horizontally", "Flip Vertically"})
            Me.cboRotate.Location = New System.Drawing.Point(60, 248)
            Me.cboRotate.Name = "cboRotate"
            Me.cboRotate.Size = New System.Drawing.Size(172, 21)
            Me.cboRotate.TabIndex = 3
            '
            'frmFullPicture
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(292, 273)
            Me.ControlBox = False
            Me.Controls.Add(Me.cboRotate)
            Me.Controls.Add(Me.btnClose)
            Me.Controls.Add(Me.pbMain)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmFullPicture"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.ResumeLayout(False)

        End Sub

        ''' <summary>
        ''' Sizes the picture box to the image's pixel size and the form to the box plus 8 pixels
        ''' across and 36 down, which leaves room for the button row.
        ''' </summary>
        Private Sub frmFullPicture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            pbMain.Width = tPic.Width
            pbMain.Height = tPic.Height
            Me.Width = pbMain.Width + 8
            Me.Height = pbMain.Height + 36

            'Ensure form appears on primary screen
            Me.Left = (myScreens(0).WorkingArea.Width - Me.Width) / 2
            ' Both offsets use only the working area's size, not its location, so the form is
            ' centered on a rectangle that starts at the point (0,0).
            Me.Top = (myScreens(0).WorkingArea.Height - Me.Height) / 2

            ' If this raises SelectedIndexChanged, index 0 takes the Case Else path, which leaves
            ' the image unchanged.
            cboRotate.SelectedIndex = 0

            pbMain.Image = tPic
        End Sub

        ''' <summary>
        ''' Keeps the picture box's size from Load, so a rotated image is stretched into the
        ''' original box. Landscape images sit at (4,4); portrait images are centered horizontally
        ''' on the form.
        ''' </summary>
        Private Sub LoadPicture(ByRef iPic As Image)
            If iPic.PhysicalDimension.Width > iPic.PhysicalDimension.Height Then
                pbMain.Top = 4
                pbMain.Left = 4
            Else
                pbMain.Top = 4
                pbMain.Left = (Me.Width - pbMain.Width) / 2
            End If

            pbMain.Image = iPic
        End Sub

        ''' <summary>
        ''' Keeps the Close button and the drop-down a fixed distance from the form's right and
        ''' bottom edges.
        ''' </summary>
        Private Sub frmFullPicture_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
            btnClose.Left = Me.Width - 58
            btnClose.Top = Me.Height - 26

            cboRotate.Left = Me.Width - 234
            cboRotate.Top = Me.Height - 26
        End Sub

        Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
            Me.Close()
        End Sub

        Private Sub btnRotate_Click(ByVal sender As Object, ByVal e As EventArgs)
            tPic.RotateFlip(RotateFlipType.Rotate90FlipNone)
        End Sub

        ''' <summary>
        ''' Each choice applies on top of the current orientation. Picking the same entry twice in a
        ''' row does nothing, because the index does not change.
        ''' </summary>
        Private Sub cboRotate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotate.SelectedIndexChanged
            Select Case cboRotate.SelectedIndex
                Case 1 'rotate 90° Clockwise
                    tPic.RotateFlip(RotateFlipType.Rotate90FlipNone)

                Case 2 'rotate 90° Counter-Clockwise
                    tPic.RotateFlip(RotateFlipType.Rotate270FlipNone)

                Case 3 'rotate 180°
                    tPic.RotateFlip(RotateFlipType.Rotate180FlipNone)

                Case 4 'flip horizontally
                    tPic.RotateFlip(RotateFlipType.RotateNoneFlipX)

                Case 5 'flip vertically
                    ' Rotate180FlipX gives the same result as a vertical flip (RotateNoneFlipY).
                    tPic.RotateFlip(RotateFlipType.Rotate180FlipX)

                Case Else
                    tPic.RotateFlip(RotateFlipType.RotateNoneFlipNone)

            End Select

            ' The Image object itself has changed, so it is assigned to the box again to show the
            ' new orientation.
            LoadPicture(tPic)
        End Sub
    End Class
End Class
