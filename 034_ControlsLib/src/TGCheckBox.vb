' Wraps a DevExpress check editor so that it exposes property names a standard Windows Forms check
' box has, translating some of them into editor settings and only storing the rest. The
' constructor pins both the glyph and the caption to the top edge, and TextAlign and CheckAlign
' can change those alignments afterwards. AutoSize drives SetAutoSize, which either widens the
' control to fit its caption or restores a remembered size. ForeColor keeps its own value but
' reports the parent's color whenever the control has a parent.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls

Public Class TGCheckBox
    Inherits DevExpress.XtraEditors.CheckEdit
    Implements ISupportInitialize

    ''' <summary>
    ''' Stored and returned by AutoCheck only; nothing in this class reads it.
    ''' </summary>
    Private mAutoCheck As Boolean = False
    Private mFC As Color = Color.Black
    Private mCheckAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private mTextAlign As ContentAlignment = ContentAlignment.TopLeft
    ''' <summary>
    ''' Backs AutoSize, and SetAutoSize branches on it.
    ''' </summary>
    Private mAutoSize As Boolean = False
    ''' <summary>
    ''' Size restored by SetAutoSize when automatic sizing is off; each dimension is applied only
    ''' when it is greater than zero.
    ''' </summary>
    Private mDefaultSize As SizeF = New SizeF

    Public Sub New()
        Try
            ' Runs through the overridden setter, so mFC also becomes Color.Empty; any exception
            ' the base setter raises during construction is discarded.
            Me.ForeColor = Color.Empty
        Catch ex As Exception

        End Try
        Me.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    End Sub
    Public Property AutoCheck As Boolean
        Set(value As Boolean)
            mAutoCheck = value
        End Set
        Get
            Return mAutoCheck
        End Get
    End Property
    Public Overrides Property ForeColor As Color
        Set(value As Color)
            mFC = value
            MyBase.ForeColor = value
        End Set
        Get
            ' A parented control reports the parent's color rather than the stored one, so mFC is
            ' returned only while the control has no parent.
            If Me.Parent IsNot Nothing Then
                Return Me.Parent.ForeColor
            Else
                Return mFC
            End If
        End Get
    End Property

    Public Property CheckAlign As System.Drawing.ContentAlignment
        Set(value As System.Drawing.ContentAlignment)
            ' Only TopLeft changes the editor; every other value is just stored, and no value
            ' moves the glyph away from the top.
            If value = System.Drawing.ContentAlignment.TopLeft Then
                Me.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
            End If
            mCheckAlign = value
        End Set
        Get
            Return mCheckAlign
        End Get
    End Property
    Public Property TextAlign As System.Drawing.ContentAlignment
        Set(value As System.Drawing.ContentAlignment)
            mTextAlign = value
            ' Only the three bottom alignments move the caption down; every top and middle value
            ' sets it to the top, and no case changes horizontal placement.
            Select Case value
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    Me.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight
                    Me.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
                Case ContentAlignment.MiddleCenter
                    Me.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    Me.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
            End Select
        End Set
        Get
            Return mTextAlign
        End Get
    End Property
    Public Property UseVisualStyleBackColor As Boolean
        Set(value As Boolean)
        End Set
        Get

        End Get
    End Property
    Public Overrides Property AutoSize As Boolean
        Set(value As Boolean)
            mAutoSize = value
            ' Turning automatic sizing off disables the editor's automatic height and enables word
            ' wrap, so a long caption wraps inside the fixed bounds; turning it on does not undo
            ' these settings.
            If Not mAutoSize Then
                Me.Properties.AutoHeight = False
                Me.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            End If
            SetAutoSize()
        End Set
        Get
            Return mAutoSize
        End Get
    End Property
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit

    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit

    End Sub
    Private Sub SetAutoSize()
        Try
            If mAutoSize Then
                Using g As Graphics = Me.CreateGraphics()
                    ' Measures the caption with a layout width of 1000, then adds 20 and rounds
                    ' up: a caption measuring 63.4 wide gives a width of 84. Height is left
                    ' unchanged, and any exception here is discarded.
                    Dim size As SizeF = g.MeasureString(Me.Text, Me.Font, 1000)
                    Me.Width = Math.Ceiling(size.Width + 20)
                End Using
            Else
                If Not mDefaultSize = Nothing Then
                    If mDefaultSize.Height > 0 Then
                        Me.Height = Math.Ceiling(mDefaultSize.Height)
                    End If
                    If mDefaultSize.Width > 0 Then
                        Me.Width = Math.Ceiling(mDefaultSize.Width)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub TGCheckBox_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Each visibility change turns off the appearance's own fore color, so a color stored in
        ' Properties.Appearance is no longer applied.
        Me.Properties.Appearance.Options.UseForeColor = False
    End Sub
End Class
