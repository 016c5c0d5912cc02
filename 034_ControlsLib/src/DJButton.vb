' Lets a DevExpress SimpleButton be driven through the property names of a standard WinForms
' Button, so forms written for that button can use this one. TextImageRelation, ImageAlign and
' TextAlign translate between WinForms enums and the DevExpress ImageToTextAlignment,
' ImageLocation and Appearance.TextOptions.HAlignment settings. TextAlignment forwards to
' TextAlign, so the two names share one stored value. ImageKey and ContentAlignment only store
' what they are given, and the ISupportInitialize members let designer code call BeginInit and
' EndInit.
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Drawing

Public Class DJButton
    Inherits SimpleButton
    Implements ISupportInitialize


    ''' <summary>
    ''' Keeps the exact value given to TextAlign, because HAlignment holds only the horizontal part:
    ''' setting TopRight stores TopRight here while HAlignment becomes Default.
    ''' </summary>
    Private mTextAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private mImageKey As String = ""

    Public Sub New()

        MyBase.New()

        ' The new button starts 27 pixels high, and any Height set later by the designer or the
        ' caller replaces this.
        Me.Height = 27
    End Sub

    ''' <summary>
    ''' Five WinForms relations map one-to-one onto DevExpress image-to-text alignments, with
    ''' Overlay matching None. Reading any other alignment yields ImageBeforeText. Setting a value
    ''' outside the five leaves ImageToTextAlignment unchanged, because the setter has no Case Else.
    ''' </summary>
    Public Property TextImageRelation() As System.Windows.Forms.TextImageRelation
        Get
            Select Case Me.ImageToTextAlignment
                Case DevExpress.XtraEditors.ImageAlignToText.TopCenter
                    Return System.Windows.Forms.TextImageRelation.ImageAboveText
                Case DevExpress.XtraEditors.ImageAlignToText.LeftCenter
                    Return System.Windows.Forms.TextImageRelation.ImageBeforeText
                Case DevExpress.XtraEditors.ImageAlignToText.None
                    Return System.Windows.Forms.TextImageRelation.Overlay
                Case DevExpress.XtraEditors.ImageAlignToText.BottomCenter
                    Return System.Windows.Forms.TextImageRelation.TextAboveImage
                Case DevExpress.XtraEditors.ImageAlignToText.RightCenter
                    Return System.Windows.Forms.TextImageRelation.TextBeforeImage
                Case Else
                    Return System.Windows.Forms.TextImageRelation.ImageBeforeText
            End Select
        End Get
        Set(ByVal Value As System.Windows.Forms.TextImageRelation)
            Select Case Value
                Case System.Windows.Forms.TextImageRelation.ImageAboveText
                    Me.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
                Case System.Windows.Forms.TextImageRelation.ImageBeforeText
                    Me.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
                Case System.Windows.Forms.TextImageRelation.Overlay
                    Me.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.None
                Case System.Windows.Forms.TextImageRelation.TextAboveImage
                    Me.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.BottomCenter
                Case System.Windows.Forms.TextImageRelation.TextBeforeImage
                    Me.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
            End Select
        End Set
    End Property


    ''' <summary>
    ''' The nine ContentAlignment values map by name onto ImageLocation. Reading a location outside
    ''' those nine, such as Default, yields MiddleLeft. An unlisted value in the setter gives
    ''' MiddleCenter, so the two fallbacks differ.
    ''' </summary>
    Public Property ImageAlign() As System.Drawing.ContentAlignment
        Get
            Select Case Me.ImageLocation
                Case DevExpress.XtraEditors.ImageLocation.BottomCenter
                    Return System.Drawing.ContentAlignment.BottomCenter
                Case DevExpress.XtraEditors.ImageLocation.BottomLeft
                    Return System.Drawing.ContentAlignment.BottomLeft
                Case DevExpress.XtraEditors.ImageLocation.BottomRight
                    Return System.Drawing.ContentAlignment.BottomRight
                Case DevExpress.XtraEditors.ImageLocation.MiddleCenter
                    Return System.Drawing.ContentAlignment.MiddleCenter
                Case DevExpress.XtraEditors.ImageLocation.MiddleLeft
                    Return System.Drawing.ContentAlignment.MiddleLeft
                Case DevExpress.XtraEditors.ImageLocation.MiddleRight
                    Return System.Drawing.ContentAlignment.MiddleRight
                Case DevExpress.XtraEditors.ImageLocation.TopCenter
                    Return System.Drawing.ContentAlignment.TopCenter
                Case DevExpress.XtraEditors.ImageLocation.TopLeft
                    Return System.Drawing.ContentAlignment.TopLeft
                Case DevExpress.XtraEditors.ImageLocation.TopRight
                    Return System.Drawing.ContentAlignment.TopRight
                Case Else
                    Return System.Drawing.ContentAlignment.MiddleLeft
            End Select
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)

            Select Case Value
                Case System.Drawing.ContentAlignment.BottomCenter
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomCenter
                Case System.Drawing.ContentAlignment.BottomLeft
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomLeft
                Case System.Drawing.ContentAlignment.BottomRight
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomRight
                Case System.Drawing.ContentAlignment.MiddleCenter
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
                Case System.Drawing.ContentAlignment.MiddleLeft
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
                Case System.Drawing.ContentAlignment.MiddleRight
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
                Case System.Drawing.ContentAlignment.TopCenter
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
                Case System.Drawing.ContentAlignment.TopLeft
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopLeft
                Case System.Drawing.ContentAlignment.TopRight
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopRight
                Case Else
                    Me.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
            End Select
        End Set
    End Property

    Public Property UseVisualStyleBackColor() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Public Property [TextAlign]() As System.Drawing.ContentAlignment
        Get
            Return mTextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            ' Only the middle row reaches HAlignment: MiddleCenter gives Center and MiddleRight
            ' gives Far. Every other value, TopRight included, gives Default, and vertical
            ' placement is never applied.
            Select Case Value
                Case System.Drawing.ContentAlignment.MiddleCenter
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                Case System.Drawing.ContentAlignment.MiddleLeft
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
                Case System.Drawing.ContentAlignment.MiddleRight
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                Case Else
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
            End Select
            ' Stored after HAlignment is set, so the getter returns the caller's value rather than
            ' one rebuilt from HAlignment.
            mTextAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' Each show or hide turns off UseForeColor, so a ForeColor set in Appearance stops being
    ''' applied once visibility changes and the default text color is used instead.
    ''' </summary>
    Private Sub TGCheckBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.VisibleChanged
        Me.Appearance.Options.UseForeColor = False
    End Sub

    ''' <summary>
    ''' Hides the inherited TextAlignment and routes through TextAlign, so both names read and write
    ''' mTextAlign and HAlignment alike.
    ''' </summary>
    Public Shadows Property TextAlignment() As System.Drawing.ContentAlignment
        Get
            Return Me.TextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            Me.TextAlign = Value
        End Set
    End Property
    ''' <summary>
    ''' The key is only stored; nothing in this class uses it to pick an image.
    ''' </summary>
    Public Property [ImageKey]() As String
        Get
            Return Me.mImageKey
        End Get
        Set(ByVal Value As String)
            mImageKey = Value
        End Set
    End Property
    Public Property [FlatStyle] As System.Windows.Forms.FlatStyle
        Get

        End Get
        Set(ByVal Value As System.Windows.Forms.FlatStyle)

        End Set
    End Property

    Public ReadOnly Property [FlatAppearance] As System.Windows.Forms.FlatButtonAppearance
        Get
            Dim mButton As New System.Windows.Forms.Button
            Return mButton.FlatAppearance
        End Get

    End Property

    ''' <summary>
    ''' Separate from mTextAlign and from the image settings; ContentAlignment keeps its value
    ''' without applying it to the appearance.
    ''' </summary>
    Private mContentAlignment As System.Drawing.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Public Property [ContentAlignment] As System.Drawing.ContentAlignment
        Get
            Return mContentAlignment
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            Try
                mContentAlignment = value
            Catch ex As Exception
                mContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Both do nothing; implementing ISupportInitialize lets designer code that calls BeginInit and
    ''' EndInit on the button run without effect.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

    End Sub
End Class
