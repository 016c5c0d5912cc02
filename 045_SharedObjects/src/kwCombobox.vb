' Combo box that selects items by case-insensitive substring search as keys are typed. Typed
' characters accumulate into a search string, and each key press selects the first item whose text
' contains it. With MustMatch on, a key that matches nothing clears both text and search. Leaving
' the control resets the search, Down opens the list, and SelectedItem reports an empty-string
' item as Nothing.
Imports ControlsLib
Public Class kwCombobox
    Inherits BMComboBox
    ''' <summary>
    ''' Search text built across key presses. It is seeded from the selected or current text when
    ''' empty and cleared on Leave.
    ''' </summary>
    Private theString As String = ""
    Private mMustMatch As Boolean = True
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property SelectedItem() As Object
        Get
            ' An item that is the empty string reads as Nothing, so callers see a blank entry as
            ' no selection.
            If MyBase.SelectedItem IsNot Nothing AndAlso TypeOf MyBase.SelectedItem Is String AndAlso MyBase.SelectedItem.ToString() = "" Then
                Return Nothing
            Else
                Return MyBase.SelectedItem
            End If
        End Get
        Set(ByVal value As Object)
            MyBase.SelectedItem = value

        End Set
    End Property
    Public Property MustMatch() As Boolean
        Get
            Return mMustMatch
        End Get
        Set(ByVal value As Boolean)
            mMustMatch = value
        End Set
    End Property
    Private Sub cb_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyValue = Keys.Down And Not DroppedDown Then
            DroppedDown = True
            e.Handled = True
        End If
    End Sub
    Public Delegate Sub DEL_SetkwComboBoxSelectedIndex(ccmb As kwCombobox, Index As Integer)
    Private Sub SetKWComboSelectedIndex_THREADSAFE(ByVal cmb As kwCombobox, Index As Integer)
        If cmb.InvokeRequired Then
            Dim d As DEL_SetkwComboBoxSelectedIndex = New DEL_SetkwComboBoxSelectedIndex(AddressOf SetKWComboSelectedIndex_THREADSAFE)
            Me.Invoke(d, New Object() {cmb, Index})
        Else
            cmb.SelectedIndex = Index
        End If
    End Sub
    Private Sub cb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim bFound As Boolean = False
        If theString = "" Then
            If SelectedText <> "" Then
                theString = SelectedText
            ElseIf Text <> "" Then
                theString = Text
            End If
        End If
        ' Backspace trims one character unless the whole text is selected; in that case it is
        ' appended like any other key.
        If Asc(e.KeyChar) = Keys.Back And SelectedText <> Text Then
            If theString.Length > 0 Then theString = theString.Substring(0, theString.Length - 1)
        Else
            theString &= e.KeyChar.ToString()
        End If

        If theString <> "" Then
            For i As Integer = 0 To Items.Count - 1
                ' First match wins: with items "Apple" and "Pineapple", typing "a" selects
                ' "Apple", while "pi" selects "Pineapple".
                If Items(i).ToString().ToLower().Contains(theString.ToLower()) = True Then
                    SetKWComboSelectedIndex_THREADSAFE(Me, i)
                    Text = Items(i).ToString()
                    If Items(i).ToString().ToLower().IndexOf(theString.ToLower()) <> -1 Then
                        SelectedIndex = i

                    End If
                    bFound = True
                    e.Handled = True
                    Exit For
                End If
            Next
        ElseIf Text <> "" And mMustMatch Then
            Text = ""
        End If

        If Not bFound Then
            SelectedIndex = -1
            ' Without a match, MustMatch on discards the key and resets both search and text.
            If mMustMatch Then
                theString = ""
                Text = ""
                e.Handled = True
            Else
                ' With MustMatch off, the text plus the key is kept as free text for the next key
                ' press. A Backspace keeps the shortened search instead.
                If Asc(e.KeyChar) <> Keys.Back Then theString = Text & e.KeyChar.ToString()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Compares each item's ToString exactly and case-sensitively, returning the first matching
    ''' index or -1.
    ''' </summary>
    Public Function FindStringExact(ByVal str As String) As Integer
        For Each obj As Object In Items
            If obj.ToString() = str Then
                Return Items.IndexOf(obj)
            End If
        Next
        Return -1
    End Function

    Private Sub cb_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        theString = ""
    End Sub

End Class
