' Holds the mailing-matrix defaults for one correspondence item: which channels are enabled, which
' are defaults (1 = mail, 2 = email), and whether mail is mandatory. It also holds a list of
' MailMatrixDefaultByType settings, one per contact type. The DataRow constructor splits both
' masks into flags with ReadBitMask, and the mask setters split them again with bit tests. Save
' rebuilds both masks from the flags and writes this record through UpdateDefaultMailMatrix. It
' then saves each child whose Changed is True and stops at the first failure.
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports SharedObjects.Globals.gFunc

Public Class MailingMatrixDefault


#Region "Private Variables"

    Private mMailingMatrixID As Integer = 0
    Private mCorrespondence As String = ""
    Private mEnabledBitMask As Integer = 0
    Private mDefaultBitMask As Integer = 0
    Private bChanged As Boolean = True
    Private mEmailDefault As Boolean = False
    Private mMailDefault As Boolean = False
    Private mBForceMail As Boolean = False
    Private mEmailEnabled As Boolean = False
    Private mMailEnabled As Boolean = False
    Private mMMDefaultContactSettings As List(Of MailMatrixDefaultByType)

#End Region

#Region "Public Properties"

    Public Property ContactDefaultTypes As List(Of MailMatrixDefaultByType)
        Get
            ' Creating the list on read means callers never get Nothing. If the setter is given
            ' Nothing, the next read returns a new empty list.
            If mMMDefaultContactSettings Is Nothing Then mMMDefaultContactSettings = New List(Of MailMatrixDefaultByType)
            Return mMMDefaultContactSettings
        End Get
        Set(value As List(Of MailMatrixDefaultByType))
            If mMMDefaultContactSettings Is Nothing Then mMMDefaultContactSettings = New List(Of MailMatrixDefaultByType)
            mMMDefaultContactSettings = value
        End Set
    End Property

    Public ReadOnly Property Changed() As Boolean
        Get
            Return bChanged
        End Get
    End Property

    Public Property MailingMatrixID() As Integer
        Get
            Return mMailingMatrixID
        End Get
        Set(ByVal Value As Integer)
            bChanged = True
            mMailingMatrixID = Value
        End Set
    End Property

    Public Property Correspondence() As String
        Get
            Return mCorrespondence
        End Get
        Set(ByVal Value As String)
            mCorrespondence = Value
        End Set
    End Property

    Public Property DefaultBitMask() As Integer
        Get
            Return mDefaultBitMask
        End Get
        Set(ByVal Value As Integer)
            bChanged = True
            mDefaultBitMask = Value
            ' Bit tests keep the full value in the field, unlike ReadBitMask. Setting 3 turns both
            ' flags on, and reading the property back still gives 3. Any higher bits are kept but
            ' do not affect the flags.
            mMailDefault = (Value And 1) = 1
            mEmailDefault = (Value And 2) = 2
        End Set
    End Property

    Public Property EnabledBitMask() As Integer
        Get
            Return mEnabledBitMask
        End Get
        Set(ByVal Value As Integer)
            bChanged = True
            mEnabledBitMask = Value
            mMailEnabled = (Value And 1) = 1
            mEmailEnabled = (Value And 2) = 2
        End Set
    End Property

    Public Property MailEnabled() As Boolean
        Get
            Return mMailEnabled
        End Get
        Set(ByVal Value As Boolean)
            bChanged = True
            mMailEnabled = Value
        End Set
    End Property

    Public Property EmailEnabled() As Boolean
        Get
            Return mEmailEnabled
        End Get
        Set(ByVal Value As Boolean)
            bChanged = True
            mEmailEnabled = Value
        End Set
    End Property

    Public Property MailDefault() As Boolean
        Get
            Return mMailDefault
        End Get
        Set(ByVal Value As Boolean)
            ' This setter, and the ForceMail and EmailDefault setters, leave Changed as it is. The
            ' new value reaches the mask only when Save calls SetBitMask.
            mMailDefault = Value
        End Set
    End Property

    Public Property ForceMail() As Boolean
        Get
            Return mBForceMail
        End Get
        Set(ByVal Value As Boolean)
            mBForceMail = Value
        End Set
    End Property

    Public Property EmailDefault() As Boolean
        Get
            Return mEmailDefault
        End Get
        Set(ByVal Value As Boolean)
            mEmailDefault = Value
        End Set
    End Property

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Called only from the constructor, where every flag is still False, so it sets flags but
    ''' never clears them. It strips 4 and then 2 from each mask and leaves the remainder in the
    ''' field. An enabled mask of 7 turns email and mail on and leaves 1, so EnabledBitMask reads 1
    ''' until Save rebuilds it.
    ''' </summary>
    Private Sub ReadBitMask()
        If mEnabledBitMask >= 4 Then
            mEnabledBitMask -= 4
        End If
        If mEnabledBitMask >= 2 Then
            mEmailEnabled = True
            mEnabledBitMask -= 2
        End If

        If mEnabledBitMask = 1 Then mMailEnabled = True
        If mDefaultBitMask >= 4 Then
            mDefaultBitMask -= 4
        End If
        If mDefaultBitMask >= 2 Then
            mEmailDefault = True
            mDefaultBitMask -= 2
        End If
        If mDefaultBitMask = 1 Then mMailDefault = True
    End Sub

    ''' <summary>
    ''' Both masks are rebuilt only from the four flags, so any 4 bit loaded from the row is
    ''' dropped. Mail and email both enabled gives an enabled mask of 3.
    ''' </summary>
    Private Sub SetBitMask()
        mDefaultBitMask = 0
        If mMailDefault Then mDefaultBitMask += 1
        If mEmailDefault Then mDefaultBitMask += 2

        mEnabledBitMask = 0
        If mMailEnabled Then mEnabledBitMask += 1
        If mEmailEnabled Then mEnabledBitMask += 2

    End Sub

#End Region

#Region "Public Subs/Functions"

    Public Sub New(ByVal dr As DataRow)

        mMailingMatrixID = iNull(dr("MailingMatrixID"), 0, True)
        mCorrespondence = sNull(dr("Correspondence"), 0, True)
        mDefaultBitMask = iNull(dr("DefaultBitMask"), 0, True)
        mEnabledBitMask = iNull(dr("EnabledBitMask"), 0, True)
        mBForceMail = iNull(dr("MakeMailMandatory"), 0, True)
        ReadBitMask()

    End Sub

    ''' <summary>
    ''' OleDb binds parameters by position, so this order must match the procedure's parameter list.
    ''' ForceMail is the only Boolean parameter.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()

        Dim parms As New ArrayList

        parms.Add(BuildParam(OleDb.OleDbType.Integer, mMailingMatrixID, "@MailingMatrixID", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Integer, mDefaultBitMask, "@DefaultBitMask", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Integer, mEnabledBitMask, "@EnabledBitMask", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Boolean, mBForceMail, "@ForceMail", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

        Return parms.ToArray(GetType(OleDb.OleDbParameter))

    End Function

    Public Function Save(ByRef eMsg As String) As Boolean

        Try
            ' Rebuilding first makes the flag setters, which never touch the masks, count in what
            ' gets written.
            SetBitMask()
            If Not DT.ExecuteSP("[UpdateDefaultMailMatrix]", LoadDBParams, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If

            ' This record is written whatever its own Changed flag says, while children are
            ' written only when their Changed is True. If a child fails, False is returned at
            ' once, and this method does not undo the records already written.
            For Each sett In ContactDefaultTypes
                If sett.Changed Then
                    If Not sett.Save(eMsg) Then Return False
                End If
            Next
        Catch ex As Exception
            ' An exception from this record's save lands here. eMsg receives the message and no
            ' box is shown.
            eMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Makes the object appear as its correspondence text wherever it is turned into a string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mCorrespondence
    End Function


#End Region



End Class
