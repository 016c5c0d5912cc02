' Builds import objects for a contact: an email address taken from one column of an import row,
' mailing-matrix settings with default mail and email flags, and a new account number from the
' database. SetDefaultMM loads two default tables into the class-level mmMDS the first time it
' runs and reuses them on later calls. Any load failure or exception sets mmMDS back to Nothing,
' so the next call loads both tables again.
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo

Partial Public Class Import

    ''' <summary>
    ''' Returns Nothing when the column is empty or whitespace, so callers must check before using
    ''' the result. Otherwise the address is linked to cOwnerContactID, and IsPrimary and
    ''' IsSecondary are always set to opposite values.
    ''' </summary>
    Private Function setEmailOwner(ByVal dr As DataRow, ByVal columnName As String, ByVal isPrimary As Boolean, ByVal cOwnerContactID As Integer, ByVal nameOption As AlmeVo.Enums.NameOptions)
        Dim cEmailAddress As EmailAddress
        If xNullFunctions.sNull(dr(columnName), 0, True).Trim() <> "" Then
            cEmailAddress = New EmailAddress
            With cEmailAddress
                .Email = xNullFunctions.sNull(dr(columnName), 0, True).Trim()
                .EmailType = AlmeVo.Enums.EmailTypes.Personal
                .NameOption = nameOption
                .RefType = 24
                .RefID = cOwnerContactID
                .State = 1
                .UseInMailMatrix = True
                .IsPrimary = isPrimary
                .IsSecondary = Not isPrimary
            End With
        Else
            cEmailAddress = Nothing
        End If
        Return cEmailAddress
    End Function


    ''' <summary>
    ''' Returns True on success and False when loading or processing fails. It appends one setting
    ''' to cnt.MailingMatrices for each MMDefault row, then sets Mail and Email on every setting the
    ''' contact holds, including any it had before the call.
    ''' </summary>
    Private Function SetDefaultMM(ByRef cnt As Contact, ByVal ct As AlmeVo.Enums.MMContactDefaultTypes)
        Try
            ' Both tables must load before the cache is kept. If either fill reports an error,
            ' mmMDS is cleared so a later call does not work from a half-filled DataSet.
            If mmMDS Is Nothing Then
                mmMDS = New DataSet
                Dim erMsg = ""
                Globals.DT.ExecuteSPFill("GetContactMailMatrixDefaults", "MM", mmMDS, erMsg)
                If erMsg <> "" Then
                    mmMDS = Nothing
                    Return False
                End If
                Globals.DT.ExecuteSPFill("GetDefaultMailMatrix", "MMDefault", mmMDS, erMsg)
                If erMsg <> "" Then
                    mmMDS = Nothing
                    Return False
                End If
            End If
            Dim cMailingMatrixDefault As MailingMatrixDefault
            ' Nothing here checks for existing entries, so calling this twice on the same contact
            ' appends a second set of settings.
            For Each dr As DataRow In mmMDS.Tables("MMDefault").Rows
                Dim setting As New MailingMatrixSetting
                setting.MailingMatrixID = AlmeVo.xNullFunctions.iNull(dr("MailingMatrixID"), 0, True)
                setting.UserType = CommonClasses.MailingMatrixItem.UserTypes.Contact
                setting.Correspondence = AlmeVo.xNullFunctions.sNull(dr("Correspondence"), 0, True)
                cnt.MailingMatrices.Add(setting)
            Next
            For Each setting As MailingMatrixSetting In cnt.MailingMatrices
                Dim defaultMatrixID = 0
                cMailingMatrixDefault = Nothing
                Dim cMailMatrixDefaultByType As MailMatrixDefaultByType = Nothing
                ' Only the first matching default row is used. If none matches, defaultMatrixID stays 0 and
                ' that value goes into the type lookup below.
                For Each dsr As DataRow In mmMDS.Tables("MMDefault").Select("Correspondence = " & xNullFunctions.sNull(setting.Correspondence, 1, True))
                    cMailingMatrixDefault = New MailingMatrixDefault(dsr)
                    defaultMatrixID = AlmeVo.xNullFunctions.iNull(dsr("MailingMatrixID"), 0, True)
                    Exit For
                Next
                ' Only Engineer, Everyone and Occupant look up a type-specific row; any other
                ' value leaves cMailMatrixDefaultByType as Nothing. The filter matches
                ' CorrespondenceTypeID against the MailingMatrixID found above. If several rows
                ' match, the last one wins because each pass overwrites the previous result.
                Select Case ct
                    Case AlmeVo.Enums.MMContactDefaultTypes.Engineer
                        For Each mmdsr As DataRow In mmMDS.Tables("MM").Select("ContactType = " _
                        & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.MMContactDefaultTypes.Engineer, 1, True) _
                        & " AND CorrespondenceTypeID = " & AlmeVo.xNullFunctions.iNull(defaultMatrixID, 1, True))
                            cMailMatrixDefaultByType = New MailMatrixDefaultByType(mmdsr)
                        Next
                    Case AlmeVo.Enums.MMContactDefaultTypes.Everyone
                        For Each mmdsr As DataRow In mmMDS.Tables("MM").Select("ContactType = " _
                        & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.MMContactDefaultTypes.Everyone, 1, True) _
                        & " AND CorrespondenceTypeID = " & AlmeVo.xNullFunctions.iNull(defaultMatrixID, 1, True))
                            cMailMatrixDefaultByType = New MailMatrixDefaultByType(mmdsr)
                        Next
                    Case AlmeVo.Enums.MMContactDefaultTypes.Occupant
                        For Each mmdsr As DataRow In mmMDS.Tables("MM").Select("ContactType = " _
                        & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.MMContactDefaultTypes.Occupant, 1, True) _
                        & " AND CorrespondenceTypeID = " & AlmeVo.xNullFunctions.iNull(defaultMatrixID, 1, True))
                            cMailMatrixDefaultByType = New MailMatrixDefaultByType(mmdsr)
                        Next
                End Select
                ' The general default is applied first, and a type-specific row then overrides it.
                ' ForceMail from the general default is applied last, so it wins over both. For
                ' example, general MailDefault False with ForceMail True, plus a type row with
                ' MailDefault False, still gives Mail True. When neither row is found, both flags
                ' stay False.
                Dim bMailDefault As Boolean = False
                Dim bEmailDefault As Boolean = False
                Dim bForceMail As Boolean = False
                If Not cMailingMatrixDefault Is Nothing Then
                    If cMailingMatrixDefault.ForceMail Then
                        bForceMail = True
                    End If
                    bMailDefault = cMailingMatrixDefault.MailDefault
                    bEmailDefault = cMailingMatrixDefault.EmailDefault
                End If
                If Not cMailMatrixDefaultByType Is Nothing Then
                    bMailDefault = cMailMatrixDefaultByType.MailDefault
                    bEmailDefault = cMailMatrixDefaultByType.EmailDefault
                End If
                If bForceMail = True Then
                    bMailDefault = True
                End If
                setting.Mail = bMailDefault
                setting.Email = bEmailDefault
            Next

        Catch ex As Exception
            ' Clearing the cache forces a reload on the next call. Any settings already added to
            ' cnt before the exception stay on the contact.
            mmMDS = Nothing
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The new number comes back through acctnum, and erMsg carries the reason when the function
    ''' returns False. If the procedure's result holds one "|", only the text before it is kept, so
    ''' "A100|x" becomes "A100". A result with more than one "|" is left unchanged.
    ''' </summary>
    Private Function GetNextAccountNumber(ByVal UnitID As Integer, ByRef acctnum As String, ByRef erMsg As String) As Boolean
        Try
            Dim SQL As String = ""
            SQL = "EXEC GenerateNewAccountNumber " & AlmeVo.xNullFunctions.iNull(UnitID, 1, True) & ", ''"
            If Not Globals.DT.SelectScalarObject(SQL, acctnum, "s", erMsg) Then Return False
            Dim sa = acctnum.Split("|")
            If sa.Length = 2 Then
                acctnum = sa(0)
            ElseIf sa.Length = 1 Then
                acctnum = sa(0)
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

End Class
