' Provides a comparer that orders values by their leading number and then by the text after it,
' plus two record classes for notification processes and the stages within them. Each record class
' fills itself from a DataRow, saves through a stored procedure whose final output parameter
' returns a new ID, and deletes through a DeleteObject call carrying a fixed object code. A
' process keeps its stages in an ArrayList filled by LoadStages. That call uses the process's
' current ProcessID, so a new process must be saved before its stages can be loaded. ReorderStages
' renumbers the stages in their current list order and saves each one.
Imports AlmeVo.xNullFunctions
Imports AlmeVo.ObjectListFunctions
Imports SharedObjects.Globals
Imports Reports.ReportVariableArray
Imports Reports.ReportVariableArrayElement
Imports Integrations.GenericFunctions5
Imports UtilityClasses.Serial.SerialFunctions
Imports Newtonsoft.Json
Imports ErrorReporting.ErrorClass
Imports Integrations.OpenSpanRequests

''' <summary>
''' Compares two values by splitting each into a leading number and the remaining text. The numbers
''' are compared first, and the text only breaks ties.
''' </summary>
Public Class NumericAndAlphaSorter
    Implements IComparer
    ''' <summary>
    ''' Multiplies every non-zero result: 1 keeps ascending order and -1 reverses it.
    ''' </summary>
    Private sortOrderModifier As Integer = 1

    ''' <summary>
    ''' Any SortOrder other than Descending, including None, leaves the modifier at 1, so the order
    ''' is ascending.
    ''' </summary>
    Public Sub New(sortOrder As SortOrder)
        If sortOrder = Windows.Forms.SortOrder.Descending Then
            sortOrderModifier = -1
        ElseIf sortOrder = Windows.Forms.SortOrder.Ascending Then
            sortOrderModifier = 1
        End If
    End Sub

    ''' <summary>
    ''' For example, "12abc" against "9z" splits into 12 and "abc" against 9 and "z". Since 12 is
    ''' greater than 9, the result is the modifier without any text comparison.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim xNumber As Decimal = 0
        Dim xValue As String = ""
        Dim yNumber As Decimal = 0
        Dim yValue As String = ""

        ' A fully numeric value is taken whole as its number and its text stays empty, so "15"
        ' becomes 15 and "".
        If IsNumeric(x) = True Then
            xNumber = x
        Else
            ' Grows a prefix one character at a time and keeps the last prefix that still parses
            ' as a number. For "12abc", the prefixes "1" and "12" parse, "12a" does not, and the
            ' text becomes Substring(2), which is "abc".
            For i = 1 To x.ToString.Length
                If IsNumeric(x.ToString.Substring(0, i)) = True Then
                    xNumber = x.ToString.Substring(0, i)

                Else
                    ' If the very first character is not numeric, i is 1, so the whole string
                    ' becomes the text and the number stays 0.
                    xValue = x.ToString.Substring(i - 1)
                    Exit For
                End If
            Next
        End If

        If IsNumeric(y) = True Then
            yNumber = y
        Else
            For i = 1 To y.ToString.Length
                If IsNumeric(y.ToString.Substring(0, i)) = True Then
                    yNumber = y.ToString.Substring(0, i)

                Else
                    yValue = y.ToString.Substring(i - 1)
                    Exit For
                End If
            Next
        End If

        ' Values with no leading number count as 0, so they sort before any positive leading
        ' number.
        If xNumber > yNumber Then
            Return sortOrderModifier

        ElseIf xNumber < yNumber Then
            Return -sortOrderModifier

        ElseIf xValue > yValue Then
            Return sortOrderModifier

        ElseIf xValue < yValue Then
            Return -sortOrderModifier

        Else
            Return 0
        End If

    End Function

End Class


''' <summary>
''' Holds one stage of a notification process, including its letter template, fine settings and
''' follow-up timing.
''' </summary>
Public Class NotificationStage
    Private mStageID As Integer
    Private mProcessID As Integer
    Private mSendLetter As Boolean
    Private mTemplateID As Integer
    Private mAssessFine As Boolean
    Private mFineAmount As String = ""
    Private mAutoAssessFine As Boolean
    Private mAutoAssessNum As Integer
    Private mAutoAssessFreq As AutoAssessFrequencies
    Private mFollowUpDays As Integer
    Private mSendOnClose As Boolean
    Private mDisplayOrder As Integer
    Private mTemplateName As String = ""
    Private mAllowUserOverride As Boolean
    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property
    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
        End Set
    End Property
    Public Property SendLetter As Boolean
        Get
            Return mSendLetter
        End Get
        Set(value As Boolean)
            mSendLetter = value
        End Set
    End Property
    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property
    Public Property AssessFine As Boolean
        Get
            Return mAssessFine
        End Get
        Set(value As Boolean)
            mAssessFine = value
        End Set
    End Property
    Public Property FineAmount As String
        Get
            Return mFineAmount
        End Get
        Set(value As String)
            mFineAmount = value
        End Set
    End Property
    Public Property AutoAssessFine As Boolean
        Get
            Return mAutoAssessFine
        End Get
        Set(value As Boolean)
            mAutoAssessFine = value
        End Set
    End Property
    Public Property AutoAssessNum As Integer
        Get
            Return mAutoAssessNum
        End Get
        Set(value As Integer)
            mAutoAssessNum = value
        End Set
    End Property
    Public Property AutoAssessFreq As AutoAssessFrequencies
        Get
            Return mAutoAssessFreq
        End Get
        Set(value As AutoAssessFrequencies)
            mAutoAssessFreq = value
        End Set
    End Property
    Public Property FollowUpDays As Integer
        Get
            Return mFollowUpDays
        End Get
        Set(value As Integer)
            mFollowUpDays = value
        End Set
    End Property
    Public Property SendOnClose As Boolean
        Get
            Return mSendOnClose
        End Get
        Set(value As Boolean)
            mSendOnClose = value
        End Set
    End Property
    Public Property DisplayOrder As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(value As Integer)
            mDisplayOrder = value
        End Set
    End Property
    Public Property TemplateName As String
        Get
            Return mTemplateName
        End Get
        Set(value As String)
            mTemplateName = value
        End Set
    End Property
    Public Property AllowUserOverride As Boolean
        Get
            Return mAllowUserOverride
        End Get
        Set(value As Boolean)
            mAllowUserOverride = value
        End Set
    End Property
    Enum AutoAssessFrequencies
        Days
        Weeks
        Months
    End Enum
    Public Overrides Function ToString() As String
        Return TemplateName
    End Function
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Reads each listed column through the null helpers with a default of 0. DataRow.Item throws
    ''' on a missing column, so the row must carry every one of these columns.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mStageID = iNull(dr.Item("StageID"), 0, True)
        mProcessID = iNull(dr.Item("ProcessID"), 0, True)
        mSendLetter = bNull(dr.Item("SendLetter"), 0, True)
        mTemplateID = iNull(dr.Item("TemplateID"), 0, True)
        mAssessFine = bNull(dr.Item("AssessFine"), 0, True)
        mFineAmount = sNull(dr.Item("FineAmount"), 0, True)
        mAutoAssessFine = bNull(dr.Item("AutoAssessFine"), 0, True)
        mAutoAssessNum = iNull(dr.Item("AutoAssessNum"), 0, True)
        ' The integer from the row is converted implicitly to the AutoAssessFrequencies enum,
        ' where 0 is Days, 1 is Weeks and 2 is Months.
        mAutoAssessFreq = iNull(dr.Item("AutoAssessFreq"), 0, True)
        mFollowUpDays = iNull(dr.Item("FollowUpDays"), 0, True)
        mSendOnClose = bNull(dr.Item("SendOnClose"), 0, True)
        mDisplayOrder = iNull(dr.Item("DisplayOrder"), 0, True)
        mTemplateName = sNull(dr.Item("TemplateName"), 0, True)
        mAllowUserOverride = bNull(dr.Item("AllowUserOverride"), 0, True)
    End Sub
    ''' <summary>
    ''' Builds the SaveNotificationStage parameters. TemplateName is not sent; it is only read back
    ''' from the row.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim PArray As New ArrayList()

        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendLetter, "@SendLetter", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAssessFine, "@AssessFine", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFineAmount, "@FineAmount", ParameterDirection.Input, 400))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mFollowUpDays, "@FollowUpDays", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendOnClose, "@SendOnClose", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAllowUserOverride, "@AllowUserOverride", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAutoAssessFine, "@AutoAssessFine", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mAutoAssessNum, "@AutoAssessNum", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mAutoAssessFreq, "@AutoAssessFreq", ParameterDirection.Input, 0))


        ' The current user's RefID is sent with every save.
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        ' Save reads the new ID from the last array element, so this output parameter must stay
        ' the final one added.
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return PArray.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    ''' <summary>
    ''' On failure, Save shows the error in a message box and also returns it through eMsg.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim PArray As OleDb.OleDbParameter() = LoadDBParams()

        If DT.ExecuteSP("SaveNotificationStage", PArray, eMsg) = False Then
            MsgBox(eMsg, vbExclamation, "Save Error")
            Return False
        Else
            ' Only a stage with StageID 0 adopts the returned ID. For example, if a new stage gets
            ' 57 back, later saves send 57 as @StageID.
            If mStageID = 0 Then
                mStageID = PArray(PArray.Length - 1).Value

            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' Delete passes object code 35 with the stage ID and user RefID, and returns ExecuteSQL's
    ''' result without showing a message box.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim SQLStr As String = ""
        SQLStr = "EXEC DeleteObject 35, " & iNull(mStageID) & ", " & iNull(gUsr.RefID)

        If DT.ExecuteSQL(SQLStr, eMsg) = False Then
            Return False
        Else
            Return True
        End If

    End Function
End Class
''' <summary>
''' Holds a named notification process of one type, with its ordered list of stages loaded on
''' demand.
''' </summary>
Public Class NotificationProcess
    Private mProcessID As Integer
    Private mProcessName As String = ""
    Private mProcessType As NotificationProcessTypes = NotificationProcessTypes.Violation
    Private mStages As New ArrayList
    Private mIsDefaultProcess As Boolean = False
    ''' <summary>
    ''' Only the IsDefaultProcess setter raises this flag, and only when the value actually changes.
    ''' The DataRow constructor and a successful Save clear it.
    ''' </summary>
    Private mHasChanges As Boolean = False

    Public Property HasChanges As Boolean
        Get
            Return mHasChanges
        End Get
        Set(value As Boolean)
            mHasChanges = value
        End Set
    End Property
    Public Property IsDefaultProcess As Boolean
        Get
            Return mIsDefaultProcess
        End Get
        Set(value As Boolean)
            If value <> mIsDefaultProcess Then
                HasChanges = True
            End If
            mIsDefaultProcess = value
        End Set
    End Property
    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
        End Set
    End Property
    Public Property ProcessName As String
        Get
            Return mProcessName
        End Get
        Set(value As String)
            mProcessName = value
        End Set
    End Property
    Public Property ProcessType As NotificationProcessTypes
        Get
            Return mProcessType
        End Get
        Set(value As NotificationProcessTypes)
            mProcessType = value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the whole list. LoadStages and ReorderStages then work on the
    ''' replacement.
    ''' </summary>
    Public Property Stages As ArrayList
        Get
            Return mStages
        End Get
        Set(value As ArrayList)
            mStages = value
        End Set
    End Property

    ''' <summary>
    ''' The alias members all equal Violation (0). Cancellation is set explicitly to 4, so the
    ''' values in use are 0, 1, 2 and 4, and no member has the value 3.
    ''' </summary>
    Enum NotificationProcessTypes
        Violation
        Delinquency
        Architectural
        ' Names the 005 (Caliber) files use: an association's general (compliance) process is one of
        ' the violation letter processes that Master Notification Processes keeps.
        GeneralProcess = Violation
        ' The names the notification and knowledge base forms (005) use.
        Violations = Violation
        Compliance = Violation
        Cancellation = 4
    End Enum
    Public Overrides Function ToString() As String
        Return mProcessName
    End Function
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Fields are assigned directly rather than through the properties, so loading does not raise
    ''' HasChanges.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mProcessID = iNull(dr.Item("ProcessID"), 0, True)
        mProcessName = sNull(dr.Item("ProcessName"), 0, True)
        mProcessType = iNull(dr.Item("ProcessType"), 0, True)
        ' IsDefaultProcess is optional, so rows from queries without that column still load, with
        ' the flag left False.
        If dr.Table.Columns.Contains("IsDefaultProcess") Then
            mIsDefaultProcess = bNull(dr.Item("IsDefaultProcess"), 0, True)
        End If
        mHasChanges = False
    End Sub
    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim PArray As New ArrayList()

        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mProcessName, "@ProcessName", ParameterDirection.Input, 400))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessType, "@ProcessType", ParameterDirection.Input, 0))

        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDefaultProcess, "@IsDefaultProcess", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        PArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return PArray.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim PArray As OleDb.OleDbParameter() = LoadDBParameters()

        If DT.ExecuteSP("SaveNotificationProcess", PArray, eMsg) = False Then
            MsgBox(eMsg, vbExclamation, "Save Error")
            Return False
        Else
            ' A new process (ID 0) takes the ID returned by the procedure. An existing process
            ' keeps its ID.
            If mProcessID = 0 Then
                mProcessID = PArray(PArray.Length - 1).Value

            End If
            mHasChanges = False
            Return True
        End If
    End Function
    ''' <summary>
    ''' Delete uses object code 34 and, like the stage Delete, only reports failure through the
    ''' return value and eMsg.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim SQLStr As String = ""
        SQLStr = "EXEC DeleteObject 34, " & iNull(mProcessID) & ", " & iNull(gUsr.RefID)

        If DT.ExecuteSQL(SQLStr, eMsg) = False Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Clears the list before querying, so if the load fails, the list stays empty after the
    ''' message box.
    ''' </summary>
    Public Sub LoadStages()
        Dim DS As New DataSet
        Dim eMsg As String = ""
        Dim SQLStr As String = ""

        mStages.Clear()

        SQLStr = "EXEC LoadNotificationStages " & iNull(mProcessID)
        If DT.SelectFill(SQLStr, "NS", DS, eMsg) = False Then
            MsgBox(eMsg, vbExclamation, "Load Error")
            Exit Sub
        End If
        ' Stages are added in the row order returned by LoadNotificationStages.
        For Each dr As DataRow In DS.Tables("NS").Rows
            Dim stage As New NotificationStage(dr)
            mStages.Add(stage)
        Next

    End Sub
    ''' <summary>
    ''' Writes DisplayOrder as 0, 1, 2 and so on, following the current list order. For example,
    ''' after a caller moves the third stage to the front, it is saved with order 0.
    ''' </summary>
    Public Sub ReorderStages()
        Dim intCnt As Integer = 0
        Dim eMsg As String = ""

        For Each stage As NotificationStage In mStages
            stage.DisplayOrder = intCnt
            ' Every stage is saved, including unchanged ones. A failed save shows its own message
            ' box, and the loop continues with eMsg reused.
            stage.Save(eMsg)
            intCnt += 1
        Next


    End Sub

End Class
