' Keeps a list of pending deposits, each identified by a GUID and carrying payment applications,
' and writes them together with a DataTable to a file using BinaryFormatter. Save wraps the list
' and the given table in a private serializable holder. Load reads that holder back and replaces
' both. PaymentApplication adds a deposit-entry application mode on top of AppliedPayment;
' DepositBucket.Post reads it to decide whether applications are rebuilt as manual payments.
Imports AlmeVo

Public Class PendingDepositsCollection
    Private mPendingDeposits As New List(Of PendingDeposit)
    ''' <summary>
    ''' Only Load assigns this. Save takes its table as an argument, so Table stays Nothing until a
    ''' file has been loaded.
    ''' </summary>
    Private mTable As DataTable

    Public Property PendingDeposits() As List(Of PendingDeposit)
        Get
            Return mPendingDeposits
        End Get
        Set(value As List(Of PendingDeposit))
            mPendingDeposits = value
        End Set
    End Property

    Public ReadOnly Property Table() As DataTable
        Get
            Return mTable
        End Get
    End Property

    ''' <summary>
    ''' Needed because BinaryFormatter writes these objects inside the wrapper.
    ''' </summary>
    <Serializable()>
    Public Class PendingDeposit
        Private mGUID As Guid
        Private mPaymentApplications As New List(Of PaymentApplication)

        Public Property GUID() As Guid
            Get
                Return mGUID
            End Get
            Set(value As Guid)
                mGUID = value
            End Set
        End Property

        Public Property PaymentApplications() As List(Of PaymentApplication)
            Get
                Return mPaymentApplications
            End Get
            Set(value As List(Of PaymentApplication))
                mPaymentApplications = value
            End Set
        End Property


        <Serializable()>
        Public Class PaymentApplication
            Inherits Common_Objects.AppliedPayment

            Enum DEApplicationTypes
                Automatic
                DoNotApply
                Manual
            End Enum

            ''' <summary>
            ''' New applications default to Automatic, so Post leaves them as they are unless the
            ''' mode is changed to Manual.
            ''' </summary>
            Private mApplicationType As DEApplicationTypes = DEApplicationTypes.Automatic

            Public Property DEApplicationType() As DEApplicationTypes
                Get
                    Return mApplicationType
                End Get
                Set(value As DEApplicationTypes)
                    mApplicationType = value
                End Set
            End Property

            Public Sub New(at As Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes)
                MyBase.New(at)
            End Sub

            ''' <summary>
            ''' The stored procedure works out the charge's posting date from the payment date and
            ''' the client's last AR closing date. postingDate starts as the payment date, and
            ''' whatever value it holds after the call becomes PostingDate.
            ''' </summary>
            Public Sub SetCorrectPostingDate(ByVal paymentPostingDate As Date, ByVal ClientID As Integer)
                Dim sql As String = ""
                Dim dateResult As String = ""
                Dim postingDate As Date = paymentPostingDate
                sql = "EXEC GetCorrectPostingDateForCharge " & xNullFunctions.iNull(Me.ARTransChargeID) & ", " & xNullFunctions.dNull(paymentPostingDate) & ", " & xNullFunctions.dNull(SharedObjects.Globals.CCSettings.GetLastClosingDate(ClientID, AlmeVo.Enums.ClosingTypes.AR))
                Globals.DT.SelectScalarObject(sql, postingDate, "d", dateResult)
                Me.PostingDate = postingDate
            End Sub
        End Class

    End Class

    ''' <summary>
    ''' The object actually written to the file; being private, only Save and Load know its layout.
    ''' </summary>
    <Serializable()>
    Private Class SerializeablePendingDeposits
        Private mTable As DataTable
        Private mPendingDeposits As List(Of PendingDeposit)

        Public Property Table() As DataTable
            Get
                Return mTable
            End Get
            Set(value As DataTable)
                mTable = value
            End Set
        End Property

        Public Property PendingDeposits() As List(Of PendingDeposit)
            Get
                Return mPendingDeposits
            End Get
            Set(value As List(Of PendingDeposit))
                mPendingDeposits = value
            End Set
        End Property

    End Class

    Public Sub Add(ByRef pd As PendingDeposit)
        mPendingDeposits.Add(pd)
    End Sub

    ''' <summary>
    ''' Removes only the first match, and an unknown GUID does nothing. The match is removed after
    ''' the loop because changing a list during For Each throws.
    ''' </summary>
    Public Sub Remove(ByVal GUID As Guid)
        Dim pd As PendingDeposit = Nothing

        For Each p As PendingDeposit In mPendingDeposits
            If p.GUID = GUID Then
                pd = p
                Exit For
            End If
        Next

        If pd IsNot Nothing Then mPendingDeposits.Remove(pd)

    End Sub

    Public Sub Save(ByVal file As String, ByRef dt As DataTable)
        Dim s As New SerializeablePendingDeposits
        s.Table = dt
        s.PendingDeposits = mPendingDeposits

        ' FileMode.Create overwrites any existing file at this path.
        Dim fs As New IO.FileStream(file, IO.FileMode.Create)
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bf.Serialize(fs, s)
        fs.Flush()
        fs.Close()

    End Sub

    Public Sub Load(ByVal file As String)
        ' A missing file leaves the current list and table untouched. If Deserialize throws, the
        ' stream is closed and the exception propagates before any state is replaced.
        If IO.File.Exists(file) Then
            Dim fs As New IO.FileStream(file, IO.FileMode.Open)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim s As New SerializeablePendingDeposits
            Try
                s = bf.Deserialize(fs)
            Finally
                fs.Close()
            End Try
            ' Replaces both fields with new instances, so a list obtained earlier through
            ' PendingDeposits does not see the loaded items.
            mTable = s.Table
            mPendingDeposits = s.PendingDeposits
        End If
    End Sub

End Class
