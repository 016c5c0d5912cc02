'==============================================================================================================
' This is the Custom Radio Button (Telerik one has weird size issues)
'==============================================================================================================
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class BMRadioButton
    Inherits RadioButton

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    ' Our local Backcolor and Forecolor vars - If we use these then the RadioButton is unforgivingly active - 
    ' I'll use my vars here, just in case... 
    Private mBackcolor As Color = Color.White
    Private mForecolor As Color = Color.Black

    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal fValue As System.Drawing.Color)
            ' The value is stored only. The getter and OnPaint use the base colours, so
            ' assignments here do not change what is drawn.
            mBackcolor = fValue

        End Set
    End Property

    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As Color)
            mForecolor = value
        End Set
    End Property

    ''' <summary>
    ''' This draws over the base rendering. The outer circle is filled with the form's BackColor so
    ''' the base glyph beneath is covered.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)
        Dim g As Graphics = pevent.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias

        ' The outer diameter is the height minus 5. Height 17 gives a 12x12 circle centred at (6,
        ' 7.7). The inner circle is fixed and centred at (6, 7.85), so it lines up only near that
        ' height.
        Dim outerCircleMargin As System.Int32 = 5

        ' 7 x 7 inner circle
        Dim innerCircle As New RectangleF(2.5F, 4.35F, 7.0F, 7.0F)

        ' outer circle, sized by the control height
        Dim outerCircle As New RectangleF(0.0F, 1.7F, Me.ClientRectangle.Height - outerCircleMargin, Me.ClientRectangle.Height - outerCircleMargin)

        ' for drawing  
        Dim thePen As New System.Drawing.Pen(Me.ForeColor, 1)

        ' obtain backcolor for fill in the inside of the circle
        Dim theForm As Form = Me.FindForm
        Dim backColor As Color = If(theForm IsNot Nothing, theForm.BackColor, If(Me.Parent IsNot Nothing, Me.Parent.BackColor, SystemColors.Control))
        Dim backBrush As New System.Drawing.SolidBrush(backColor)
        Dim foreBrush As New System.Drawing.SolidBrush(Me.ForeColor)

        ' draw outer circle with background color (not transparent)
        If Me.Checked Then
            ' draw outer ring and fill with backcolor to outer circle
            g.FillEllipse(backBrush, outerCircle)

            ' draw inner filled circle 
            g.FillEllipse(foreBrush, innerCircle)

            ' draw circle line around inner circle
            g.DrawEllipse(thePen, innerCircle)

            ' draw circle line around outer circle
            g.DrawEllipse(thePen, outerCircle)
        Else
            g.FillEllipse(backBrush, outerCircle)

            ' draw circle line around outer circle
            g.DrawEllipse(thePen, outerCircle)

        End If

        thePen.Dispose()
        backBrush.Dispose()
        foreBrush.Dispose()
    End Sub

End Class
