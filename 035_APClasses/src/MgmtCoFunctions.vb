' Validates a requested GL posting date against a limit in days read from the
' LoadMgmtCoPostingLimitDays procedure. Both public methods apply the same three checks in the
' same order: too far after today, moved too far forward from the original date, or too far before
' today. On a breach, a user without the "Accounting Administrator" role is stopped with an error
' message. An administrator is asked by a Yes/No message box and may go on. CheckVoidPostingDate
' caches the limit in a field for the life of the instance, while CheckPostingDate reloads it on
' every call.
Imports Microsoft.VisualBasic.FileIO
Imports CaliberData
Imports AlmeVo
Imports CommonObjects
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports SharedObjects

Public Class MgmtCoFunctions
    ''' <summary>
    ''' Cached limit for CheckVoidPostingDate, where 0 means not yet loaded. A limit stored as 0 is
    ''' therefore fetched again on each call, and it turns every check off.
    ''' </summary>
    Private iPostingLimitDays As Long = 0

    ''' <summary>
    ''' Returns True when the date may be used; on False, erMsg carries the reason. bClickedYes is
    ''' set True only when an administrator confirms and is never reset to False, so the caller's
    ''' initial value stands otherwise.
    ''' </summary>
    Public Function CheckVoidPostingDate(ByVal origDate As Date, ByVal newDate As Date, ByRef erMsg As String, ByRef bClickedYes As Boolean, ByVal usr As Usr) As Boolean
        Dim dt As DataSet
        Dim numDaysFromToday As Long
        Dim numDaysFromToday2 As Long
        Dim numDaysFromPrevious As Long
        Dim bAskQuestion As Boolean
        Dim erMsg2 As String
        Dim bIsApAdmin As Boolean

        Try
            ' The database is queried only while the field is still 0. Once a positive limit is
            ' loaded, later calls on the same instance reuse it even if the setting changes.
            If iPostingLimitDays = 0 Then
                'Load from db
                dt = New DataSet
                erMsg = ""
                Common_Objects.Globals.DT.SelectScalarInteger("[LoadMgmtCoPostingLimitDays]", iPostingLimitDays, erMsg)
                ' A non-empty erMsg from the load ends the check with False, and that load error
                ' stays as the message.
                If Not String.IsNullOrEmpty(erMsg) Then Return False
            End If

            ' A limit of zero or less skips every check, and the method falls through to return
            ' True.
            If iPostingLimitDays > 0 Then
                bIsApAdmin = False

                bIsApAdmin = usr.CheckRoleProperty("Accounting Administrator")

                ' numDaysFromToday is positive for future dates and numDaysFromToday2 is its
                ' negation. numDaysFromPrevious is positive only when the date moves later than
                ' origDate.
                numDaysFromToday = DateDiff(DateInterval.Day, Date.Today, newDate)
                numDaysFromToday2 = DateDiff(DateInterval.Day, newDate, Date.Today)
                numDaysFromPrevious = DateDiff(DateInterval.Day, origDate, newDate)

                ' An unchanged date is accepted even if it already lies outside the limit.
                If newDate <> origDate Then
                    bAskQuestion = False
                    erMsg2 = ""

                    ' Branches are tried in order, and only the first match builds a message.
                    ' Example with a limit of 30: newDate 45 days before today and origDate 50
                    ' days before today give numDaysFromToday -45 and numDaysFromPrevious 5.
                    ' Neither of the first two branches fires, but the third does, since
                    ' Math.Abs(45) > 30.
                    If numDaysFromToday > iPostingLimitDays Then
                        bAskQuestion = True
                        erMsg2 = "You are attempting to post GL entries to a date that is beyond the specified limit of " & iPostingLimitDays.ToString & " days from today.  "

                        If bIsApAdmin Then
                            erMsg2 &= "Do you wish to continue posting these entries with a posting date of " & newDate.ToShortDateString & "?"
                        Else
                            erMsg2 &= "Please adjust date accordingly."
                        End If
                    ElseIf numDaysFromPrevious > iPostingLimitDays Then
                        ' Reached when newDate is within the limit of today but more than the
                        ' limit after origDate. For example, with a limit of 30, origDate 40 days
                        ' ago moved to 5 days ago gives 35 > 30.
                        bAskQuestion = True
                        erMsg2 = "You are attempting to post GL entries to a date that is beyond the specified limit of " & iPostingLimitDays.ToString & " days from " & origDate.ToShortDateString & ".  "

                        If bIsApAdmin Then
                            erMsg2 &= "Do you wish to continue posting these entries with a posting date of " & newDate.ToShortDateString & "?"
                        Else
                            erMsg2 &= "Please adjust date accordingly."
                        End If
                    ElseIf Math.Abs(numDaysFromToday2) > iPostingLimitDays Then
                        ' Future dates beyond the limit were already caught by the first branch,
                        ' so in effect this branch catches dates more than the limit before today.
                        bAskQuestion = True
                        erMsg2 = "You are attempting to post GL entries to a date that is beyond the specified limit of " & iPostingLimitDays.ToString & " days before today.  "

                        If bIsApAdmin Then
                            erMsg2 &= "Do you wish to continue posting these entries with a posting date of " & newDate.ToShortDateString & "?"
                        Else
                            erMsg2 &= "Please adjust date accordingly."
                        End If
                    End If

                    ' Administrators get the message as a question; anyone else gets it back in
                    ' erMsg with no dialog.
                    If bAskQuestion Then
                        If bIsApAdmin Then
                            ' Yes sets bClickedYes and lets the method return True. No returns
                            ' False with a fixed cancel message.
                            If MessageBox.Show(erMsg2, "Posting Day Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                'Continue
                                bClickedYes = True
                            Else
                                erMsg = "Action cancelled by user."
                                Return False
                            End If
                        Else
                            erMsg = erMsg2
                            Return False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one from the limit load or the role check, becomes a False
            ' result with the full exception text in erMsg.
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Runs the same checks as CheckVoidPostingDate with two differences. The limit is read from
    ''' the database on every call into a local variable that hides the class field, and the cancel
    ''' message is built from returntext.
    ''' </summary>
    Public Function CheckPostingDate(ByVal origDate As Date, ByVal newDate As Date, ByRef erMsg As String, ByRef bClickedYes As Boolean, ByVal returntext As String, ByVal usr As Usr) As Boolean
        Dim iPostingLimitDays As Long
        Dim dt As DataSet
        Dim numDaysFromToday As Long
        Dim numDaysFromToday2 As Long
        Dim numDaysFromPrevious As Long
        Dim bAskQuestion As Boolean
        Dim erMsg2 As String
        Dim bIsApAdmin As Boolean

        Try
            iPostingLimitDays = 0

            'Load from db
            dt = New DataSet
            erMsg = ""
            ' Because the local limit starts at 0 on each call, a changed setting takes effect on
            ' the next call.
            Common_Objects.Globals.DT.SelectScalarInteger("[LoadMgmtCoPostingLimitDays]", iPostingLimitDays, erMsg)
            If Not String.IsNullOrEmpty(erMsg) Then Return False

            If iPostingLimitDays > 0 Then
                bIsApAdmin = False
                bIsApAdmin = usr.CheckRoleProperty("Accounting Administrator")
                numDaysFromToday = DateDiff(DateInterval.Day, Date.Today, newDate)
                numDaysFromToday2 = DateDiff(DateInterval.Day, newDate, Date.Today)
                numDaysFromPrevious = DateDiff(DateInterval.Day, origDate, newDate)

                If newDate <> origDate Then
                    bAskQuestion = False
                    erMsg2 = ""

                    If numDaysFromToday > iPostingLimitDays Then
                        bAskQuestion = True
                        erMsg2 = "You are attempting to post GL entries to a date that is beyond the specified limit of " & iPostingLimitDays.ToString & " days from today.  "

                        If bIsApAdmin Then
                            erMsg2 &= "Do you wish to continue posting these entries with a posting date of " & newDate.ToShortDateString & "?"
                        Else
                            erMsg2 &= "Please adjust date accordingly."
                        End If
                    ElseIf numDaysFromPrevious > iPostingLimitDays Then
                        bAskQuestion = True
                        erMsg2 = "You are attempting to post GL entries to a date that is beyond the specified limit of " & iPostingLimitDays.ToString & " days from " & origDate.ToShortDateString & ".  "

                        If bIsApAdmin Then
                            erMsg2 &= "Do you wish to continue posting these entries with a posting date of " & newDate.ToShortDateString & "?"
                        Else
                            erMsg2 &= "Please adjust date accordingly."
                        End If
                    ElseIf Math.Abs(numDaysFromToday2) > iPostingLimitDays Then
                        bAskQuestion = True
                        erMsg2 = "You are attempting to post GL entries to a date that is beyond the specified limit of " & iPostingLimitDays.ToString & " days before today.  "

                        If bIsApAdmin Then
                            erMsg2 &= "Do you wish to continue posting these entries with a posting date of " & newDate.ToShortDateString & "?"
                        Else
                            erMsg2 &= "Please adjust date accordingly."
                        End If
                    End If

                    If bAskQuestion Then
                        If bIsApAdmin Then
                            If MessageBox.Show(erMsg2, "Posting Day Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                'Continue
                                bClickedYes = True
                            Else
                                ' With returntext "Posting", the message reads "Posting cancelled
                                ' by user."
                                erMsg = returntext & " cancelled by user."
                                Return False
                            End If
                        Else
                            erMsg = erMsg2
                            Return False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function
End Class
