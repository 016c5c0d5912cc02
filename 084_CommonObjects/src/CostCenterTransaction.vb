''' <summary>
''' Holds one cost center's posting data (GL entries, amount, invoices, AP account, vendor-credit
''' flag) and posts its GL entries through the data object supplied to the constructor. Post hands
''' GLEntries to that object, treats a False result or a thrown exception the same way, and adds a
''' PostingException to Exceptions when posting fails. Exceptions keeps growing across calls because
''' nothing here clears it. The invoice lists are flattened into comma-separated text for display,
''' and ToString gives a culture-independent summary. Post and ToString both record their timing
''' under "GL.Posting".
''' </summary>
Public Class CostCenterTransaction
    Private mCostCenterID As Integer
    Private mGLEntries As New ArrayList
    Private mAmount As Decimal
    ''' <summary>
    ''' Failed postings from every Post call on this instance are appended here.
    ''' </summary>
    Private mExceptions As New ArrayList
    Private mDT As CaliberData.Data
    Private mTokenID As Integer
    Private mAPAccountID As Integer
    Private mInvoiceNumbers As New ArrayList
    Private mInvoiceAmounts As New ArrayList
    Private mVendorCredit As Boolean = False

    Public Property CostCenterID As Integer
        Get
            Return mCostCenterID
        End Get
        Set(value As Integer)
            mCostCenterID = value
        End Set
    End Property

    Public Property GLEntries As ArrayList
        Get
            Return mGLEntries
        End Get
        Set(value As ArrayList)
            mGLEntries = value
        End Set
    End Property

    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(value As Decimal)
            mAmount = value
        End Set
    End Property

    Public Property Exceptions As ArrayList
        Get
            Return mExceptions
        End Get
        Set(value As ArrayList)
            mExceptions = value
        End Set
    End Property

    Public Property TokenID As Integer
        Get
            Return mTokenID
        End Get
        Set(value As Integer)
            mTokenID = value
        End Set
    End Property

    Public Property APAccountID As Integer
        Get
            Return mAPAccountID
        End Get
        Set(value As Integer)
            mAPAccountID = value
        End Set
    End Property

    Public Property InvoiceNumbers As ArrayList
        Get
            Return mInvoiceNumbers
        End Get
        Set(value As ArrayList)
            mInvoiceNumbers = value
        End Set
    End Property

    Public Property InvoiceAmounts As ArrayList
        Get
            Return mInvoiceAmounts
        End Get
        Set(value As ArrayList)
            mInvoiceAmounts = value
        End Set
    End Property

    Public ReadOnly Property InvoiceNumbersString As String
        Get
            Dim s As String = ""

            ' Joins the items with ", " without a leading separator, so items "A1" and "B2" give
            ' "A1, B2". An empty list gives "".
            For i As Integer = 0 To mInvoiceNumbers.Count - 1
                If s = "" Then
                    s = mInvoiceNumbers.Item(i)
                Else
                    s &= ", " & mInvoiceNumbers.Item(i)
                End If
            Next

            Return s
        End Get
    End Property

    Public ReadOnly Property InvoiceAmountsString As String
        Get
            Dim s As String = ""

            For i As Integer = 0 To mInvoiceAmounts.Count - 1
                If s = "" Then
                    ' FormatCurrency uses the current culture's currency format, and Replace
                    ' strips any spaces in it, such as one between the symbol and the digits.
                    s = FormatCurrency(mInvoiceAmounts.Item(i)).Replace(" ", "")
                Else
                    s &= ", " & FormatCurrency(mInvoiceAmounts.Item(i)).Replace(" ", "")
                End If
            Next

            Return s
        End Get
    End Property

    Public Property VendorCredit As Boolean
        Get
            Return mVendorCredit
        End Get
        Set(value As Boolean)
            mVendorCredit = value
        End Set
    End Property

    Public Sub New(ByRef dt As CaliberData.Data)
        ' Post uses this object for every posting. If it is Nothing, the resulting exception is
        ' caught inside Post and recorded as a posting failure.
        mDT = dt
    End Sub

    Public Function Post(ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
                                               "GL.Posting",
                                               New Object() {eMsg},
                                               False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim exFlag As Boolean = False

            Try
                ' eMsg is passed ByRef, so the data layer can set the caller's message directly. A
                ' False return counts as a failure even when no exception is thrown.
                If mDT.PostGLEntries(GLEntries, eMsg) = False Then
                    exFlag = True
                End If
            Catch ex As Exception
                exFlag = True
                ' An exception's message replaces whatever the data layer may already have put
                ' into eMsg.
                eMsg = ex.Message
            End Try

            If exFlag = True Then
                ' The failure records the same GLEntries list object together with the final
                ' message, so callers can inspect Exceptions after Post returns False.
                mExceptions.Add(New PostingException(GLEntries, PostingException.PostingTransactionTypes.GL, eMsg))
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' Only exceptions raised outside the inner Try reach this point, such as an error
            ' while building or adding the PostingException. They are logged and then rethrown
            ' unchanged.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' This runs on success, on failure and on a rethrown exception alike, so every Post
            ' call logs its elapsed time.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(),
                                          sw.ElapsedMilliseconds,
                                          "GL.Posting")
        End Try
    End Function

    Public Overrides Function ToString() As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
                                               "GL.Posting",
                                               False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' The list setters accept Nothing, so these counts fall back to 0 instead of
                ' failing.
                Dim invCount = If(mInvoiceNumbers Is Nothing, 0, mInvoiceNumbers.Count)
                Dim glCount = If(mGLEntries Is Nothing, 0, mGLEntries.Count)

                ' InvariantCulture fixes the decimal separator, so an Amount of 1234.5 always
                ' prints as "1234.50" whatever the machine's culture is.
                Return String.Format(System.Globalization.CultureInfo.InvariantCulture,
                    "CostCenterTransaction[CostCenterID={0}, TokenID={1}, APAccountID={2}, Amount={3:0.00}, Invoices={4}, GLEntries={5}, VendorCredit={6}]",
                    mCostCenterID, mTokenID, mAPAccountID, mAmount, invCount, glCount, mVendorCredit)
            Catch
                ' Ultra-safe fallback (never throws)
                Return "CostCenterTransaction[CostCenterID=" & mCostCenterID.ToString() & "]"
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(),
                                          sw.ElapsedMilliseconds,
                                          "GL.Posting")
        End Try
    End Function
End Class
