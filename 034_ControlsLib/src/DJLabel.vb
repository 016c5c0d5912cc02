''' <summary>
''' A DevExpress label exposing WinForms-style ForeColor and TextAlign. ForeColor returns the
''' parent's ForeColor whenever a parent exists, so a set value shows only while the label has no
''' parent. TextAlign keeps any ContentAlignment it is given, but sets horizontal alignment only:
''' Center for MiddleCenter, Far for MiddleRight, and Default for MiddleLeft and every other value.
''' </summary>
Public Class DJLabel
    Inherits DevExpress.XtraEditors.LabelControl

    Private mFC As Color = Color.Black
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            If MyBase.Parent IsNot Nothing Then
                Return MyBase.Parent.ForeColor
            Else
                Return mFC
            End If
        End Get
        Set(ByVal value As System.Drawing.Color)
            mFC = value
        End Set
    End Property

    Private mTextAlign As System.Drawing.ContentAlignment = ContentAlignment.MiddleLeft
    Public Shadows Property TextAlign() As System.Drawing.ContentAlignment
        Get
            Return mTextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            Select Case value
                Case ContentAlignment.MiddleCenter
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                Case ContentAlignment.MiddleLeft
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
                Case ContentAlignment.MiddleRight
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                Case Else
                    MyBase.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
            End Select
            mTextAlign = value
        End Set
    End Property

End Class 'DJLabel
