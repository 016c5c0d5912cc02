' GridLookUpEdit with a combo-box-style surface. SelectedIndexChanged is raised on every
' EditValueChanged. SelectedItem and Selectedindex translate between EditValue and the elements of
' Properties.DataSource by scanning the list and comparing each known element type's key field
' (ClientID, ID or Id) with EditValue. Items reads and writes DataSource as a List(Of Object).
' Errors while scanning are swallowed, so lookups fall back to Nothing or -1.
Imports LoggingService

Public Class InvoiceEntryGridLookup
    Inherits DevExpress.XtraEditors.GridLookUpEdit

    ''' <summary>
    ''' Raised with the same sender and args after each EditValueChanged.
    ''' </summary>
    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub InvoiceEntryGridLookup_EditValueChanged(sender As Object, e As EventArgs) Handles Me.EditValueChanged
        MethodTimeLogger.Enter(
        AP.New_Invoice_Entry, True, sender, e
    )
        Dim StopWatch = System.Diagnostics.Stopwatch.StartNew
        Try
            RaiseEvent SelectedIndexChanged(sender, e)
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
    ''' Returns the first element whose key equals EditValue; elements of other types are skipped,
    ''' and a null DataSource, no match or any exception all give Nothing.
    ''' </summary>
    Public Property SelectedItem() As Object
        Get
            Try
                If Properties.DataSource Is Nothing Then Return Nothing
                For Each L In Properties.DataSource 'If control is retrieving data automatically
                    If TypeOf L Is InvoiceClient Then
                        If DirectCast(L, InvoiceClient).ClientID = EditValue Then
                            Return L
                        End If
                    ElseIf TypeOf L Is GLAccountObj Then
                        If DirectCast(L, GLAccountObj).ID = EditValue Then
                            Return L
                        End If
                    ElseIf TypeOf L Is InvoicePayee Then
                        If DirectCast(L, InvoicePayee).ID = EditValue Then
                            Return L
                        End If
                    ElseIf TypeOf L Is APClasses.InvoiceEntry.Vendor Then
                        If DirectCast(L, APClasses.InvoiceEntry.Vendor).Id = EditValue Then
                            Return L
                        End If
                    ElseIf TypeOf L Is SharedObjects.ComboObj Then
                        If DirectCast(L, SharedObjects.ComboObj).ID = EditValue Then
                            Return L
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
            Return Nothing
        End Get
        Set(Value As Object)
            Try
                ' Nothing clears EditValue; otherwise Value is matched by reference (Is), so an
                ' equal but distinct object leaves EditValue unchanged.
                If Value Is Nothing Then EditValue = Nothing
                If Properties.DataSource IsNot Nothing Then
                    For Each L In Properties.DataSource 'If control is retrieving data automatically
                        If L Is Value Then
                            If TypeOf L Is InvoiceClient Then
                                EditValue = DirectCast(L, InvoiceClient).ClientID
                            ElseIf TypeOf L Is GLAccountObj Then
                                EditValue = DirectCast(L, GLAccountObj).ID
                            ElseIf TypeOf L Is InvoicePayee Then
                                EditValue = DirectCast(L, InvoicePayee).ID
                            ElseIf TypeOf L Is APClasses.InvoiceEntry.Vendor Then
                                EditValue = DirectCast(L, APClasses.InvoiceEntry.Vendor).Id
                            ElseIf TypeOf L Is SharedObjects.ComboObj Then
                                EditValue = DirectCast(L, SharedObjects.ComboObj).ID
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Position of the first element whose key equals EditValue; the counter counts every element,
    ''' including unrecognised types. A null DataSource gives 0, while no match or an exception
    ''' gives -1. Example: clients with IDs 5 and 7 and an EditValue of 7 return 1.
    ''' </summary>
    Public Property Selectedindex() As Integer
        Get
            Dim cntr As Integer = 0
            If Properties.DataSource Is Nothing Then
                Return 0
            Else
                Try
                    For Each L In Properties.DataSource 'If control is retrieving data automatically
                        If TypeOf L Is InvoiceClient Then
                            If DirectCast(L, InvoiceClient).ClientID = EditValue Then
                                Return cntr
                            End If
                        ElseIf TypeOf L Is InvoicePayee Then
                            If DirectCast(L, InvoicePayee).ID = EditValue Then
                                Return cntr
                            End If
                        ElseIf TypeOf L Is GLAccountObj Then
                            If DirectCast(L, GLAccountObj).ID = EditValue Then
                                Return cntr
                            End If
                        ElseIf TypeOf L Is APClasses.InvoiceEntry.Vendor Then
                            If DirectCast(L, APClasses.InvoiceEntry.Vendor).Id = EditValue Then
                                Return cntr
                            End If
                        ElseIf TypeOf L Is SharedObjects.ComboObj Then
                            If DirectCast(L, SharedObjects.ComboObj).ID = EditValue Then
                                Return cntr
                            End If
                        End If
                        cntr += 1
                    Next
                Catch ex As Exception

                End Try
            End If
            Return -1
        End Get
        Set(Value As Integer)
            ' Sets EditValue to the key of the element at position Value; an out-of-range index,
            ' -1 or an unrecognised element type leaves EditValue as it was.
            Dim cntr As Integer = 0
            If Properties.DataSource IsNot Nothing Then
                Try
                    For Each L In Properties.DataSource 'If control is retrieving data automatically
                        If cntr = Value Then
                            If TypeOf L Is InvoiceClient Then
                                EditValue = DirectCast(L, InvoiceClient).ClientID
                            ElseIf TypeOf L Is InvoicePayee Then
                                EditValue = DirectCast(L, InvoicePayee).ID
                            ElseIf TypeOf L Is GLAccountObj Then
                                EditValue = DirectCast(L, GLAccountObj).ID
                            ElseIf TypeOf L Is APClasses.InvoiceEntry.Vendor Then
                                EditValue = DirectCast(L, APClasses.InvoiceEntry.Vendor).Id
                            ElseIf TypeOf L Is SharedObjects.ComboObj Then
                                EditValue = DirectCast(L, SharedObjects.ComboObj).ID
                            End If
                        End If
                        cntr += 1
                    Next
                Catch ex As Exception

                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter only works when DataSource really holds a List(Of Object); any other list type
    ''' makes the conversion throw.
    ''' </summary>
    Public Property Items() As Generic.List(Of Object)
        Get
            Return Properties.DataSource
        End Get
        Set(Value As Generic.List(Of Object))
            Properties.DataSource = Value
        End Set
    End Property

End Class
