' Incremental-search combo box: each keypress adds to a typing buffer, the first item whose text
' contains the buffer (case-insensitive) is selected, and the matched part is highlighted. With
' MustMatch on, input that matches nothing is thrown away and the search restarts from the last
' key; with it off, the typed text stays in the box. Down opens the list, and leaving the control
' clears the buffer so the next visit starts again from the current text. Each handler is timed
' through MethodTimeLogger, which logs any exception before rethrowing it.
Imports LoggingService

Public Class InvoiceEntryComboBox
    Inherits ControlsLib.BMComboBox

    ''' <summary>
    ''' Typing buffer shared by KeyPress and Leave; while it is empty, the next keypress first seeds
    ''' it from the selected text, or failing that from the whole text.
    ''' </summary>
    Dim theString As String = ""
    ''' <summary>
    ''' Signature used to marshal a SelectedIndex assignment back onto the control's thread.
    ''' </summary>
    Public Delegate Sub DEL_SetInvoiceEntryComboBoxSelectedIndex(ByVal ccmb As InvoiceEntryComboBox, ByVal Index As Integer)

    ''' <summary>
    ''' On by default, so by default only text that matches an item can stay in the box.
    ''' </summary>
    Private mMustMatch As Boolean = True

    Property MustMatch() As Boolean
        Get
            Return mMustMatch
        End Get
        Set(Value As Boolean)
            mMustMatch = Value
        End Set
    End Property

    Private Sub cb_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        MethodTimeLogger.Enter(
        AP.New_Invoice_Entry, True
    )
        Dim StopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            ' Down opens the list only when it is closed; marking the key handled stops the
            ' control from processing it any further.
            If e.KeyValue = Keys.Down And DroppedDown = False Then
                DroppedDown = True
                e.Handled = True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(
        AP.New_Invoice_Entry, ex
    )
            Throw
        Finally
            StopWatch.Stop()
            MethodTimeLogger.Log(
        AP.New_Invoice_Entry,
        StopWatch.ElapsedMilliseconds
    )
        End Try
    End Sub

    Private Sub SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE(cmb As InvoiceEntryComboBox, Index As Integer)
        MethodTimeLogger.Enter(
      AP.New_Invoice_Entry, True, cmb, Index
  )
        Dim StopWatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Off the UI thread, the method calls itself again through the delegate on this
            ' control's thread; in this file it is only ever called with Me.
            If cmb.InvokeRequired Then
                Dim stcb As New DEL_SetInvoiceEntryComboBoxSelectedIndex(AddressOf SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE)
                Me.Invoke(stcb, New Object() {cmb, Index})
            Else
                cmb.SelectedIndex = Index
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(
         AP.New_Invoice_Entry, ex
     )
            Throw
        Finally
            StopWatch.Stop()
            MethodTimeLogger.Log(
         AP.New_Invoice_Entry,
         StopWatch.ElapsedMilliseconds
     )
        End Try
    End Sub

    Private Sub cb_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        MethodTimeLogger.Enter(
        AP.New_Invoice_Entry, True, sender, e
    )
        Dim StopWatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim DidFindCharacter As Boolean = False

            If theString = "" Then
                If SelectedText <> "" Then
                    theString = Me.SelectedText
                ElseIf Text <> "" Then
                    theString = Me.Text
                End If
            End If

            ' Backspace trims one buffered character unless the whole text is selected; otherwise
            ' the key's character is appended.
            If Asc(e.KeyChar) = Keys.Back And SelectedText <> Text Then
                If theString.Length > 0 Then
                    theString = theString.Substring(0, theString.Length - 1)
                End If
            Else
                theString &= e.KeyChar.ToString
            End If
            If theString <> "" Then
                ' Matching is "contains", not prefix, and the first hit wins, e.g. items "Acme
                ' Corp" and "Beta Acme" with buffer "cm" select index 0, and the text is
                ' highlighted from position 1 for 2 characters.
                For cntr As Integer = 0 To Items.Count - 1
                    If Items.Item(cntr).ToString.ToLower.Contains(theString.ToLower) Then
                        SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE(Me, cntr)
                        Text = Items.Item(cntr).ToString
                        If Items.Item(cntr).ToString.ToLower.IndexOf(theString.ToLower) <> -1 Then
                            Me.Select(Items.Item(cntr).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                        End If

                        DidFindCharacter = True
                        ' Marked handled so the typed character is not also inserted by the
                        ' default handling.
                        e.Handled = True
                        Exit For
                    End If
                Next
            Else
                ' An empty buffer, e.g. after backspacing away the last character, blanks the text
                ' when MustMatch is on.
                If Text <> "" And mMustMatch = True Then
                    Text = ""
                End If
            End If

            ' No item matched: the selection is cleared, and the outcome depends on MustMatch and
            ' on whether the key was Backspace.
            If Not DidFindCharacter Then
                SelectedIndex = -1

                If mMustMatch = True AndAlso Asc(e.KeyChar) = Keys.Back Then
                    theString = ""
                    Text = ""
                    e.Handled = True
                ElseIf mMustMatch = True Then
                    ' The buffer restarts from this key alone, and the search is run again with
                    ' just that character.
                    theString = e.KeyChar & ""
                    Text = theString
                    e.Handled = True

                    For cntr As Integer = 0 To Items.Count - 1
                        If Items.Item(cntr).ToString.ToLower.Contains(theString.ToLower) Then
                            SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE(Me, cntr)
                            Text = Items.Item(cntr).ToString
                            If Items.Item(cntr).ToString.ToLower.IndexOf(theString.ToLower) <> -1 Then
                                Me.Select(Items.Item(cntr).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                            End If

                            DidFindCharacter = True
                            e.Handled = True
                            Exit For
                        End If
                    Next

                    If Not DidFindCharacter Then
                        SelectedIndex = -1
                        If mMustMatch = True Then
                            theString = e.KeyChar & ""
                            Text = theString
                        Else
                            theString = Text
                        End If
                    End If
                Else
                    ' With MustMatch off, e.Handled stays False, so the control applies the key
                    ' itself and the buffer mirrors the text plus the key.
                    If Asc(e.KeyChar) = Keys.Back Then
                        theString = Text
                    Else
                        theString = Text & e.KeyChar
                    End If
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(
        AP.New_Invoice_Entry, ex
    )
            Throw
        Finally
            StopWatch.Stop()
            MethodTimeLogger.Log(
        AP.New_Invoice_Entry,
        StopWatch.ElapsedMilliseconds
    )
        End Try
    End Sub

    ''' <summary>
    ''' Hides any selected item that is a plain String, so only object items count as a selection;
    ''' callers holding a base-type reference still get the base property.
    ''' </summary>
    Public Shadows Property SelectedItem() As Object
        Get
            If MyBase.SelectedItem IsNot Nothing AndAlso TypeOf MyBase.SelectedItem Is String Then
                Return Nothing
            Else
                Return MyBase.SelectedItem
            End If
        End Get
        Set(Value As Object)
            MyBase.SelectedItem = Value
        End Set
    End Property

    Private Sub cb_Leave(sender As Object, e As System.EventArgs) Handles Me.Leave
        MethodTimeLogger.Enter(
        AP.New_Invoice_Entry, True, sender, e
    )
        Dim StopWatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Clearing here makes the next keypress reseed the buffer from the current text.
            theString = ""
        Catch ex As Exception
            MethodTimeLogger.Fault(
        AP.New_Invoice_Entry, ex
    )
            Throw
        Finally
            StopWatch.Stop()
            MethodTimeLogger.Log(
        AP.New_Invoice_Entry,
        StopWatch.ElapsedMilliseconds
    )
        End Try
    End Sub

End Class
