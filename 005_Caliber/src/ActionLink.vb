''' <summary>
''' Holds one printed-document link, made of an ID plus template and recipient labels that ToString
''' turns into display text. Delete and ViewLinkDocument act only when the ID is positive. Both
''' report failure through the ByRef message and a False return, and they don't let an exception
''' escape.
''' </summary>
Public Class ActionLink
    Private mPDocID As Integer = 0
    Private mTemplate As String = ""
    Private mRecipient As String = ""
    Private mTag As Object = Nothing

    Public Property PDocID() As Integer
        Get
            Return mPDocID
        End Get
        Set(ByVal Value As Integer)
            mPDocID = Value
        End Set
    End Property

    Public Property Template() As String
        Get
            Return mTemplate
        End Get
        Set(ByVal Value As String)
            mTemplate = Value
        End Set
    End Property

    Public Property Recipient() As String
        Get
            Return mRecipient
        End Get
        Set(ByVal Value As String)
            mRecipient = Value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property

    ''' <summary>
    ''' The text depends on which labels are non-empty. Template "Inv" with recipient "Bob" gives
    ''' "Inv (Bob)", the template alone gives "Inv", the recipient alone gives "Letter sent to:
    ''' Bob", and both empty gives an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sRet As String = ""
        If mTemplate <> "" And mRecipient <> "" Then
            sRet = String.Format("{0} ({1})", mTemplate, mRecipient)
        ElseIf mTemplate <> "" And mRecipient = "" Then
            sRet = mTemplate
        ElseIf mTemplate = "" And mRecipient <> "" Then
            sRet = String.Format("Letter sent to: {0}", mRecipient)
        End If

        Return sRet
    End Function

    Public Sub New()

    End Sub

    Public Sub New(ByVal iPDocID As Integer, ByVal sTemplate As String, ByVal sRecipient As String)
        mPDocID = iPDocID
        mTemplate = sTemplate
        mRecipient = sRecipient
    End Sub

    ''' <summary>
    ''' Runs DeleteObject with the object type, this link's ID and the current user's RefID. An ID
    ''' of zero or less skips the call and still returns True. On an exception, erMsg gets the full
    ''' exception text, stack trace included.
    ''' </summary>
    Public Function Delete(ByRef erMsg As String) As Boolean
        'Try to delete the action row
        Try
            If mPDocID > 0 Then
                If Not Globals.DT.ExecuteSQL("EXEC [DeleteObject] " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.PDOC_ACTN_LINK, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mPDocID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), erMsg, Nothing) Then
                    Return False
                End If
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

    Public Function ViewLinkDocument(ByRef erMsg As String) As Boolean
        Try
            ' Passes the single ID to the shared viewer as a one-element list; a non-positive ID
            ' returns True without opening anything.
            If mPDocID > 0 Then
                If Not Functions.ViewSpecificPrintedDocument(New ArrayList({mPDocID}), erMsg) Then
                    Return False
                End If
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
End Class
