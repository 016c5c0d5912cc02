' A DataGridView checkbox cell that paints its own checkbox glyph with a text label to its right,
' instead of the standard centered checkbox. Paint first lets the base class draw, then fills the
' cell interior with a background color, draws the glyph at a fixed offset and writes the text
' after the content bounds. Enabled drives both ReadOnly and the gray, disabled look of the
' painted glyph and text. Width measures the text with the DataGrid property's default font, so
' DataGrid must be set before Width is read whenever Text is not Nothing.
Imports System.Windows.Forms.VisualStyles
Imports AlmeVo

''' <summary>
''' Row Label Checkbox legacy display
''' </summary>
Public Class DataGridViewCheckAndTextCell
    Inherits DataGridViewCheckBoxCell

    Private mEnabled As Boolean = True
    Private mText As String
    Private mColor As Color
    Private mFont As Font
    Private mIsAlt As Boolean
    Private mDG As DataGridView

    Public Sub New()
    End Sub
    Public Sub New(ByVal val As Boolean, ByVal txt As String)
        Me.Value = val
        mText = txt

    End Sub

    ''' <summary>
    ''' Sets Read only on Cell if enabled = False
    ''' </summary>
    ''' <value>Boolean</value>
    Public Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal Value As Boolean)
            mEnabled = Value
            ' Keeping ReadOnly in step means a disabled cell can't be toggled by the user, and
            ' Paint then draws the disabled checkbox states and gray text.
            Me.ReadOnly = Not Enabled
        End Set
    End Property

    ''' <summary>
    ''' Text when displayed, does not effect value
    ''' </summary>
    ''' <value>String</value>
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value

        End Set
    End Property

    ''' <summary>
    ''' Color of the text
    ''' </summary>
    ''' <value>Color</value>
    Public Property Color() As Color
        Get
            Return mColor
        End Get
        Set(ByVal Value As Color)
            mColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Font for the text
    ''' </summary>
    ''' <value>Font</value>
    Public Property Font() As Font
        Get
            Return mFont
        End Get
        Set(ByVal Value As Font)
            mFont = Value
        End Set
    End Property

    ''' <summary>
    ''' Is Column Alternate Rows Default color
    ''' </summary>
    ''' <value>Boolean</value>
    Public Property IsAlternateRow() As Boolean
        Get
            Return mIsAlt
        End Get
        Set(ByVal Value As Boolean)
            mIsAlt = Value
        End Set

    End Property

    ''' <summary>
    ''' Pointer to the datagrid the cell we be placed into
    ''' </summary>
    ''' <value>DataGrid</value>
    Public Property DataGrid() As DataGridView
        Get
            Return mDG
        End Get
        Set(ByVal Value As DataGridView)
            mDG = Value
        End Set

    End Property

    ''' <summary>
    ''' Width of the checkbox and text
    ''' </summary>
    Public Shadows ReadOnly Property Width() As Integer
        Get
            Dim lCix As Integer = 5
            ' A throwaway Panel supplies a Graphics for measuring outside a paint pass; both are
            ' disposed by the Using blocks.
            Using tempPnl As New Panel
                Using tempGraphic As Graphics = tempPnl.CreateGraphics
                    ' Example: text measuring 40.3 px gives CInt(22 + 40.3 + 5) = 67; with Text
                    ' Nothing the result stays 5. mDG must be set here, or reading
                    ' DefaultCellStyle throws.
                    If mText IsNot Nothing Then lCix = CInt(22 + tempGraphic.MeasureString(mText, mDG.DefaultCellStyle.Font).Width + 5)
                End Using
            End Using
            Return lCix
        End Get
    End Property

    ''' <summary>
    ''' Draws checkbox and text into the datagrid
    ''' </summary>
    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
     ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, _
     ByVal rowIndex As Integer, ByVal elementState As System.Windows.Forms.DataGridViewElementStates, _
     ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, _
     ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, _
     ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, _
     ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
        ' this is to give the default dataGridView behavior

        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, _
                     cellStyle, advancedBorderStyle, paintParts)

        ' The font is taken from the cell style only on the first paint and then kept, so later
        ' style font changes don't reach this cell unless Font is reset to Nothing.
        If mFont Is Nothing Then mFont = cellStyle.Font
        Dim drawColor As Color = mColor
        ' A disabled cell always draws gray text, even if Color was set. An empty Color is
        ' replaced by the style's ForeColor and stored, so later paints reuse it.
        If mEnabled = False Then
            drawColor = Color.Gray
        ElseIf mColor.Equals(Color.Empty) = True Then
            mColor = cellStyle.ForeColor
            drawColor = mColor
        End If
        Dim rState As CheckBoxState
        Dim tBool As Boolean
        ' With Value Nothing, tBool stays False and the cell paints unchecked.
        If Me.Value IsNot Nothing Then
            tBool = CBool(xNullFunctions.bNull(Me.Value, 0, True))
        End If
        ' The enabled flag and checked value together pick one of four renderer states.
        If mEnabled = True And tBool = True Then
            rState = CheckBoxState.CheckedNormal
        ElseIf mEnabled = True And tBool = False Then
            rState = CheckBoxState.UncheckedNormal
        ElseIf mEnabled = False And tBool = True Then
            rState = CheckBoxState.CheckedDisabled
        Else
            rState = CheckBoxState.UncheckedDisabled
        End If
        ' The glyph sits at a fixed 2,3 pixel offset from the cell corner, whatever the content
        ' bounds are.
        Dim ptThumbTopLeft As New Point(cellBounds.X + 2, cellBounds.Y + 3)
        Dim lCheckRect As Rectangle = MyBase.GetContentBounds(rowIndex)
        Dim ptText As New Point()
        Dim bgColor As Color
        ' Style.BackColor is the cell's own style; the grid's alternating-row color replaces it
        ' only when IsAlternateRow is set and DataGrid is not Nothing.
        bgColor = Me.Style.BackColor
        If mIsAlt = True And mDG IsNot Nothing Then
            bgColor = mDG.AlternatingRowsDefaultCellStyle.BackColor

        End If

        Using bgBrush As New SolidBrush(bgColor)
            ' The one-pixel inset on each side leaves the grid lines visible while covering what
            ' the base class painted inside the cell.
            graphics.FillRectangle(bgBrush, cellBounds.X + 1, cellBounds.Y + 1, cellBounds.Width - 2, cellBounds.Height - 2)
        End Using
        CheckBoxRenderer.DrawCheckBox(graphics, ptThumbTopLeft, rState)


        ptText.Y = cellBounds.Y + 3
        ' GetContentBounds is relative to the cell, so its Right is added to the cell's X.
        ' Example: cell X 100 and content Right 20 put the text at X 122.
        ptText.X = cellBounds.X + lCheckRect.Right + 2

        Using textBrush As New SolidBrush(drawColor)
            graphics.DrawString(mText, mFont, textBrush, ptText)
        End Using
    End Sub

End Class
