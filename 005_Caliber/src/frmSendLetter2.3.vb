' Helpers for the send-letter form that build grid rows for recipients, read email addresses and
' template names through DT, open a document for viewing and saving, and store user preferences on
' disk. Every method follows the same pattern: it logs entry, starts a stopwatch, logs a fault and
' rethrows on exception, and logs the elapsed time in Finally. GetDGVRArray reads the columns of
' dgMain. The settings methods share mColSett, ColumnPrefixes and the mbLoadingSettings flag with
' the rest of the form. Column settings go to slsettings.ini and prefixes go to colpref.bin, both
' under gUserSettingsPath and written with BinaryFormatter.
Imports AlmeVo.Enums
Imports Caliber.Common_Objects
Imports AlmeVo
Imports CommonClasses

Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables and objects and properties"

    ' Do NOT define new variables here unless they'll be used in all portions of this partial.


#End Region

#Region "Private subs and functions"

    ''' <summary>
    ''' Builds one value per column of dgMain, in the grid's own column order, so element i of the
    ''' result belongs to column i. Columns are matched by Name against the designer column fields
    ''' rather than by index, so reordering or adding columns needs no change here. Unknown columns
    ''' get "" so the array length still matches the column count.
    ''' </summary>
    Private Function GetDGVRArray(lr As SendLetterRecipient) As Object()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        ' Returns an object that can be used as the cell values in the Data Grid View.

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            Dim al As New ArrayList
            Dim columnName As String
            ' Fill all the objects.
            For Each col As DataGridViewColumn In dgMain.Columns
                ' The name is read once per column and then compared down the ElseIf chain, where
                ' the first match wins.
                columnName = col.Name
                If columnName = colSelect.Name Then
                    ' New rows always start selected.
                    al.Add(True)
                ElseIf columnName = colName.Name Then
                    al.Add(lr.DisplayName)
                ElseIf columnName = colFirstName.Name Then
                    al.Add(lr.FirstName)
                ElseIf columnName = colLastName.Name Then
                    al.Add(lr.LastName)
                ElseIf columnName = colDeliverBy.Name Then
                    ' Delivery method always starts as "MAIL" whatever email addresses the
                    ' recipient has.
                    al.Add("MAIL")
                ElseIf columnName = colAddress.Name Then
                    al.Add(lr.MailingAddress.OneLine)
                ElseIf columnName = colEmail.Name Then
                    al.Add(lr.EmailString)
                ElseIf columnName = colType.Name Then
                    ' Maps the recipient's reference type to a display label for the three types
                    ' shown.
                    Select Case lr.RefType
                        Case ObjectTypes.ClientCoreContact
                            al.Add("Contact")
                        Case ObjectTypes.ClientCoreClientContact
                            al.Add("Client Contact")
                        Case ObjectTypes.Vendor
                            al.Add("Vendor")
                    End Select
                ElseIf columnName = colUnitAddress.Name Then
                    ' A recipient without a unit address still gets an empty cell here and in the
                    ' unit number column.
                    If lr.UnitAddress IsNot Nothing Then al.Add(lr.UnitAddress.OneLine) Else al.Add("")
                ElseIf columnName = colLotNumber.Name Then
                    al.Add(lr.LotNumber)
                ElseIf columnName = colUnitNumber.Name Then
                    If lr.UnitAddress IsNot Nothing Then al.Add(lr.UnitAddress.UnitNumber) Else al.Add("")
                ElseIf columnName = colClient.Name Then
                    al.Add(lr.ClientName)
                ElseIf columnName = colBalance.Name Then
                    al.Add(FormatCurrency(lr.CurrentBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                ElseIf columnName = colContactType.Name Then
                    ' Owner and occupant flags are combined first, so a recipient who is both
                    ' shows "Owner/Occupant". "3rd Party" is only reached when neither flag is
                    ' set. For example, IsOwner True and IsOccupant False gives "Owner" even if
                    ' IsThirdParty is also True.
                    If lr.IsOwner And lr.IsOccupant Then
                        al.Add("Owner/Occupant")
                    ElseIf lr.IsOwner And Not lr.IsOccupant Then
                        al.Add("Owner")
                    ElseIf Not lr.IsOwner And lr.IsOccupant Then
                        al.Add("Occupant")
                    ElseIf lr.IsThirdParty Then
                        al.Add("3rd Party")
                    Else
                        al.Add("")
                    End If
                ElseIf columnName = colAccountNumber.Name Then
                    al.Add(lr.AccountNumber)
                Else
                    ' Placeholder for any column not listed above.
                    al.Add("")
                End If
            Next
            ' convert the arraylist into an object array.
            Return CType(al.ToArray(GetType(Object)), Object())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function


    ''' <summary>
    ''' Runs the stored procedure for the recipient's type and ID and turns each returned row into
    ''' an EmailAddress. The result keeps only the first entry for each distinct Email value.
    ''' </summary>
    Private Function GetEmailAddressesForRecipient(RecipientID As Int32, RecipientType As Int32, TemplateID As Int32) As List(Of EmailAddress)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)

        ' returns a list of email addresses.

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            Dim ds As New DataSet
            Dim eMsg As String = ""

            Dim ret As New List(Of EmailAddress)
            Dim sql As String = ""

            sql = "EXEC GetEmailAddressesForRefTypeAndRefID " & xNullFunctions.iNull(RecipientType, 1, True) & ", " & xNullFunctions.iNull(RecipientID, 1, True)

            ' When the fill does not report success, no rows are read and an empty list is
            ' returned.
            If DT.SelectFill(sql, "EA", ds, eMsg) = True Then
                For Each DR As DataRow In ds.Tables("EA").Rows
                    Dim ea As New EmailAddress(DR)

                    ' Linear scan of what has been kept so far. If rows come back as a, b, a, the
                    ' result is a, b.
                    Dim dupe As Boolean = False
                    ' check for duplicates - if exists, don't add
                    For Each xEA As EmailAddress In ret
                        If xEA.Email = ea.Email Then
                            dupe = True
                            Exit For
                        End If
                    Next

                    If Not dupe Then ret.Add(ea)
                Next
            End If

            Return ret
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function

    ''' <summary>
    ''' Returns the template's Name, or "" when the scalar read reports failure.
    ''' </summary>
    Private Function GetTemplateName(TemplateID As Int32) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            Dim ret As String
            Dim retScalar As String = ""
            Dim sql As String
            Dim eMsg As String = ""
            sql = "SELECT Name FROM Templates WHERE TemplateID = " & xNullFunctions.iNull(TemplateID, 1, True)
            If DT.SelectScalarString(sql, retScalar, eMsg) = False Then
                ret = ""
            Else
                ret = retScalar
            End If

            Return ret
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function

    ''' <summary>
    ''' Opens the file in Word, then shows the view/edit dialog modally. Returns True only when the
    ''' user confirms and the save succeeds. On cancel, eMsg is set to "Canceled by user.", which
    ''' lets the caller tell a cancel from a save error.
    ''' </summary>
    Private Function ViewEditDocument(file As String, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            ' The document must be open in Word before the dialog is shown, because both the save
            ' and the close act on the active document.
            OpenDocumentInWord(file)

            Dim ved As New CaliberPrinting.frmViewEditDocument(file)
            eMsg = ""
            If ved.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' When the save fails with a message, the user is shown it here and the method
                ' falls through to return False. eMsg keeps the error text.
                If SaveActiveDocument(eMsg, False) Then
                    Return True
                Else
                    If eMsg <> "" Then
                        MsgBox("An error occurred while saving this document.  The error was:  " & eMsg, vbExclamation, "Save Document Error")
                    End If
                End If
            Else
                ' Any message from closing is replaced by the cancel text on the next line.
                CloseActiveDocumentWithoutSaving(eMsg)
                eMsg = "Canceled by user."
            End If

            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function

    ''' <summary>
    ''' Writes mColSett to slsettings.ini, replacing any earlier file.
    ''' </summary>
    Private Sub SaveSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            ' Errors while writing are caught by this inner block, so they do not reach the outer
            ' fault log or the caller.
            Try
                Dim Filename As String = gUserSettingsPath & "slsettings.ini"
                If System.IO.File.Exists(Filename) Then System.IO.File.Delete(Filename)
                Dim FS As New System.IO.FileStream(Filename, IO.FileMode.Create)
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                bf.Serialize(FS, mColSett)
                FS.Flush()
                FS.Close()
                FS.Dispose()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Restores mColSett from slsettings.ini, pushes its prefix option into the checkbox, and
    ''' rebuilds the columns. When the file is absent, the current mColSett and columns are left as
    ''' they are.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            Try
                ' The flag stays raised while the checkbox is set and SetColumns runs, so other
                ' code can tell that these changes come from loading and not from the user.
                mbLoadingSettings = True
                Dim Filename As String = gUserSettingsPath & "slsettings.ini"
                If System.IO.File.Exists(Filename) Then
                    Dim FS As New System.IO.FileStream(Filename, IO.FileMode.Open)
                    Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    ' The cast fails if the file holds anything other than a ColumnSettings. The
                    ' inner Catch then absorbs that failure.
                    mColSett = DirectCast(bf.Deserialize(FS), ColumnSettings)
                    chkShowColumnPrefixOptions.Checked = mColSett.ShowColumnPrefixOptions
                    FS.Flush()
                    FS.Close()
                    FS.Dispose()
                    ' Columns are rebuilt only after the stream is closed and mColSett has been
                    ' replaced.
                    SetColumns()
                End If
                mbLoadingSettings = False
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ' Must save the user's preference for the column prefixes
    Private Sub LoadColumnPrefixes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        ' If no preference, use the default

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            Dim Filename As String = gUserSettingsPath & "\colpref.bin"
            ' Cleared first so that a missing file, or a file that deserializes to Nothing, both
            ' fall through to the default below.
            ColumnPrefixes = Nothing

            If System.IO.File.Exists(Filename) Then
                Dim FS As New System.IO.FileStream(Filename, IO.FileMode.Open)
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ColumnPrefixes = DirectCast(bf.Deserialize(FS), List(Of ColumnPrefix))
                FS.Flush()
                FS.Close()
                FS.Dispose()
            End If

            ' The default list holds one prefix, "UnitNumber".
            If ColumnPrefixes Is Nothing Then
                ColumnPrefixes = New List(Of ColumnPrefix)
                ColumnPrefixes.Add(New ColumnPrefix("UnitNumber"))
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current ColumnPrefixes list to colpref.bin, overwriting any existing file. Unlike
    ''' SaveSettings, a write error here is logged and rethrown to the caller.
    ''' </summary>
    Private Sub SaveColumnPrefixes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)

        Dim s As Stopwatch = Stopwatch.StartNew
        Try
            Dim Filename As String = gUserSettingsPath & "\colpref.bin"
            Dim FS As New System.IO.FileStream(Filename, IO.FileMode.Create)
            Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            bf.Serialize(FS, ColumnPrefixes)
            FS.Flush()
            FS.Close()
            FS.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

#End Region

End Class
