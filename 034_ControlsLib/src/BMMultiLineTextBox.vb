' A multi-line memo editor that shows a vertical scroll bar only while its text is taller than the
' control. On each text change it measures the wrapped text height through the editor's view info,
' turns that into full bounds with the border painter, and compares the result with the control
' height. AcceptsReturn and AcceptsTab write through to Properties.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils.Drawing

Public Class BMMultiLineTextBox
    Inherits MemoEdit

#Region "Events To Emulate"
    ' None
#End Region

    Private mSB As System.Windows.Forms.ScrollBars
    Private mML As Boolean
    Private mWW As Boolean

    Public Sub New()
        MyBase.New()
        mML = True
        mWW = False
        ' no scroll bars until the text needs them
        Me.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
    End Sub

    ''' <summary>
    ''' If GetViewInfo is not a MemoEditViewInfo, vi is Nothing and the resulting exception is
    ''' swallowed, so the scroll bars stay as they were.
    ''' </summary>
    Public Sub me_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Try
            Dim vi As MemoEditViewInfo = TryCast(Me.GetViewInfo(), MemoEditViewInfo)
            Dim r As System.Drawing.Rectangle
            Using gr As System.Drawing.Graphics = Me.CreateGraphics(), g As New GraphicsCache(gr)

                ' Height is calculated at the mask box width so the line wrapping matches the
                ' displayed text area.
                Dim cm As Integer = CType(vi, IHeightAdaptable).CalcHeight(g, vi.MaskBoxRect.Width)
                Dim ai As New ObjectInfoArgs()
                ai.Bounds = New System.Drawing.Rectangle(0, 0, vi.ClientRect.Width, cm)
                ' Growing client bounds to outer bounds adds the border, so the comparison below
                ' is like for like with Me.Height.
                r = vi.BorderPainter.CalcBoundsByClientRectangle(ai)

            End Using

            ' For example, text that needs 120 pixels in a 100-pixel control turns the vertical
            ' bar on, and editing back under 100 turns it off.
            If r.Height > Me.Height Then
                Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Else
                Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
            End If
        Catch ex As Exception
        End Try
    End Sub

#Region "Hide Some Props I Need"

    Public Shadows Property ScrollBars() As System.Windows.Forms.ScrollBars
        Get
            Return mSB
        End Get
        Set(ByVal Value As System.Windows.Forms.ScrollBars)
            mSB = Value
        End Set
    End Property

    ' Hide
    Public Shadows Property MultiLine() As Boolean
        Get
            Return mML
        End Get
        Set(ByVal Value As Boolean)
            mML = Value
        End Set
    End Property

    Public Shadows Property AcceptsReturn() As Boolean
        Get
            Return MyBase.AcceptsReturn
        End Get
        Set(ByVal Value As Boolean)
            ' The getter reads MyBase while the setter writes Properties.
            Properties.AcceptsReturn = Value
        End Set
    End Property

    Public Shadows Property AcceptsTab() As Boolean
        Get
            Return MyBase.AcceptsTab
        End Get
        Set(ByVal Value As Boolean)
            Properties.AcceptsTab = Value
        End Set
    End Property

    Public Overrides Property BackColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property

    Public Property WordWrap() As Boolean
        Get
            Return mWW
        End Get
        Set(ByVal fValue As Boolean)
            mWW = fValue
        End Set
    End Property

#End Region

End Class
