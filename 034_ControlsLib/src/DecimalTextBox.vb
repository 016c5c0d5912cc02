' Right-aligned text box that filters typed keys so its text stays a decimal number. It allows
' digits, at most one point, an optional minus at either end when AllowNegative is set, and no
' more than MaximumDecimalPlaces digits after the point. The filter runs in the KeyPress handler,
' so pasted or programmatically set text is not checked. DecimalText hands the trimmed text to
' xNullFunctions.decNull for its value.
Imports System.ComponentModel
Imports AlmeVo
Partial Public Class DecimalTextBox
    Inherits ControlsLib.DJTextBox
    ''' <summary>
    ''' Integer.MaxValue leaves the digits after the point unlimited until a caller sets a cap.
    ''' </summary>
    Private mMaxDecimals As Integer = Integer.MaxValue
    Private mAllowNegative As Boolean = False
    Public Sub New()
        MyBase.New()

        Me.TextAlign = HorizontalAlignment.Right

    End Sub
    Public Property MaximumDecimalPlaces() As Integer
        Get
            Return mMaxDecimals
        End Get
        Set(ByVal value As Integer)
            mMaxDecimals = value
        End Set
    End Property
    Public Property AllowNegative() As Boolean
        Get
            Return mAllowNegative
        End Get
        Set(ByVal value As Boolean)
            mAllowNegative = value
        End Set
    End Property
    Private Sub DecimalTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            ' Backspace always passes. A space passes only while text is selected, where it
            ' overwrites the selection.
            If e.KeyChar = ControlChars.Back OrElse (e.KeyChar = " "c And MyBase.SelectionLength > 0) Then
                Exit Sub
            ElseIf e.KeyChar = "."c Then
                If Not Me.Text.Contains(".") Then
                    Exit Sub
                Else
                    If MyBase.SelectionLength > 0 Then
                        If MyBase.SelectedText.Contains(".") Then
                            Exit Sub
                        Else
                            e.Handled = True
                        End If
                    End If
                End If
            ElseIf CStr(e.KeyChar) = "-" And Me.mAllowNegative And (MyBase.SelectionStart = 0 Or MyBase.SelectionStart + MyBase.SelectionLength = Me.Text.Length) Then
                ' A minus goes in only before or after the number, never inside it: CDec reads "12-" as
                ' -12, but "1-2" is no number.
                If Not Me.Text.Contains("-") Then
                    Exit Sub
                Else
                    If MyBase.SelectionLength > 0 Then
                        If MyBase.SelectedText.Contains("-") Then
                            Exit Sub
                        Else
                            e.Handled = True
                        End If
                    End If
                End If
            End If
            ' Every non-digit key that did not leave the handler above is rejected here.
            e.Handled = True
        End If
        ' Keys accepted above have already left through Exit Sub, so only digits reach this block
        ' still allowed and are checked against the decimal cap. If CDec cannot read the current
        ' text, such as an empty box, the exception is swallowed and the digit goes in.
        Try
            Dim d As Decimal = CDec(Me.Text)
            Dim decindex As Integer = -1
            Dim numdecimal As Integer
            Dim i As Integer
            For i = 0 To Me.Text.Length - 1
                If Me.Text(i) = "."c Then
                    decindex = i
                    Exit For
                End If
            Next
            ' Counts the characters after the first point. For "3.14", decindex is 1 and
            ' numdecimal is 4 - 1 - 1 = 2, so with a cap of 2 a digit typed after the point with
            ' nothing selected is blocked, while one typed before it still goes in.
            numdecimal = Me.Text.Length - decindex - 1
            If decindex > -1 Then
                If numdecimal >= mMaxDecimals Then
                    If MyBase.SelectionStart > decindex Then
                        If MyBase.SelectionLength = 0 Then
                            e.Handled = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DecimalTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged

    End Sub

    ''' <summary>
    ''' Trims first so spaces left by the space-over-selection path do not reach decNull.
    ''' </summary>
    Public ReadOnly Property DecimalText() As Decimal
        Get
            Return xNullFunctions.decNull(Me.Text.Trim)
        End Get
    End Property
End Class
