' Writes each queued coupon to an output file, in a folder named for the management company and
' today's date. The coupon queue is loaded first, and its distinct client IDs are collected into
' the mArClients field. Then the eligible clients are loaded. For each client, a
' ClientBillingRecord is built for each of its queue rows that has a matching eligible-client row.
' The records go to a ClientCouponOutput, which writes either a per-client named file or a CSV
' writer opened here for the coupon type. GetScheduledPayments reads the same client list, so it
' requests nothing until a queue has been loaded.
Imports CaliberData
Imports SharedObjects
Imports Common_Objects
Imports CommonObjects
Imports UtilityClasses
Imports System.IO
Imports System.Data
Imports AlmeVo
Imports LoggingService

''' <summary>
''' Both fields carry state between calls. OutputCouponsFromQueue clears the client list on each
''' run, but the scheduled-payments cache is never reset once it is filled.
''' </summary>
Public Class OutputQueuedCoupons
#Region "Properties"
  ''' <summary>
  ''' Holds distinct client IDs in the order they first appear in the queue. It drives the
  ''' per-client output loop and decides which scheduled payments are requested.
  ''' </summary>
  Private mArClients As New List(Of Integer)
  ''' <summary>
  ''' Stays Nothing until a fetch returns a list; that list is then reused for the life of the
  ''' instance.
  ''' </summary>
  Private mCynoViaScheduledPayments As List(Of ScheduledPayments) = Nothing
#End Region

#Region "Constructor"
  Public Sub New(ByVal sConnString As String, sURL As String, sConnType As Enums.ConnectionTypes)
    ' The shared global is built only when it is unset, so later instances keep the first
    ' connection settings and ignore their own arguments.
    If Common_Objects.Globals.DT Is Nothing Then
      Common_Objects.Globals.DT = New CaliberData.Data(sConnString, sURL, sConnType)
    End If
  End Sub
#End Region

#Region "Methods"
  ''' <summary>
  ''' erMsg is passed ByVal, so the caller sees messages only through the returned tuple. After the
  ''' folder name is built, the third item always holds the dated folder path rather than a zip
  ''' file.
  ''' </summary>
  Public Async Function OutputCouponsFromQueue(ByVal folderPath As String, ByVal erMsg As String, TaskAgentPartnerId As Integer, clients As DataCore.Clients) As Task(Of (ReturnValue As Boolean, ErrorMsg As String, ZipFilePath As String))
    ' The timer is disposed at End Using, so it covers every return path, including the early
    ' ones.
    Using qosStopwatch = MethodTimeLogger.StartTimer("AR.Coupon Queue")
      ' Despite its name, this list collects client names, which are later joined into the closing
      ' note.
      Dim clientIDsForStatementsList As List(Of String) = New List(Of String)
      Try
        Dim sSql As String = ""
        Dim dsInfo As DataSet
        Dim dr As DataRow
        Dim ClientID As Integer
        Dim strFileName As String
        Dim sClientName As String
        Dim ClientCouponOutput As ClientCouponOutput
        Dim ClientBillingRecord As ClientBillingRecord
        Dim intFreq As Integer
        Dim mCouponType As Enums.CouponTypes
        Dim dtLast As Date
        Dim dtNext As Date
        Dim dRow As DataRow
        Dim iLastNumb As Integer

        Dim sbOutputQueue As ArrayList = Nothing
        Dim outputFilePath As String = Nothing
        Dim streamWriter As StreamWriter = Nothing
        Dim fileStream As FileStream = Nothing

        'initialize 
        erMsg = ""
        dsInfo = New DataSet
        mArClients.Clear()

        ' The folder name has the form folderPath\MgmtCoID_M-D-YYYY, with month and day unpadded,
        ' so management company 7 gets a subfolder beginning 7_.
        folderPath &= "\" &
                   Globals.gMgmtCo.MgmtCoID & "_" &
                   Date.Today.Month & "-" &
                   Date.Today.Day & "-" &
                   Date.Today.Year
        If Not Directory.Exists(folderPath) Then
            Directory.CreateDirectory(folderPath)
        End If

        'Load the Agency Coupon Master
        If Not Common_Objects.Globals.DT.ExecuteSPFill("[GetCouponQueueObjects]", "CO", dsInfo, erMsg) Then
          Return (False, erMsg, folderPath)
        Else
          ' An empty queue is reported as a failure with a message, not as a success with no
          ' files.
          If dsInfo.Tables("CO").Rows.Count = 0 Then
            erMsg = "There are no coupons to be output at this time."
            Return (False, erMsg, folderPath)
          Else
            For Each dr In dsInfo.Tables("CO").Rows
              ' A null ClientID counts as 0. mArClients is a field and is cleared at the start of
              ' each call.
              If Not mArClients.Contains(iNull(dr("ClientID"), 0, True)) Then
                mArClients.Add(iNull(dr("ClientID"), 0, True))
              End If
            Next
          End If
        End If

        'Get all the Cleint Objects we need to load for this couon route
        sSql = "EXEC [GetCouponEligibleClients] " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
        ' The Clients table goes into the same DataSet. It is used only to test whether a client
        ' is eligible and to supply its row to ClientBillingRecord.
        If Not Common_Objects.Globals.DT.SelectFill(sSql, "Clients", dsInfo, erMsg) Then
          Return (False, erMsg, folderPath)
        End If

        'Loop thru all the unique client objects 
        For Each ClientID In mArClients
          ' Per-client state is reset here. In VB, Nothing = "" is True, so clearing
          ' outputFilePath makes the CSV cases below open a fresh file for each client.
          sbOutputQueue = New ArrayList
          iLastNumb = -1
          outputFilePath = Nothing
          streamWriter = Nothing
          fileStream = Nothing
          'For Each client object - get all their coupons
          For Each dr In dsInfo.Tables("CO").Rows
            ' Every queue row is rescanned for each client, so the work grows with clients times
            ' rows.
            If iNull(dr("ClientID"), 0, True) <> ClientID Then Continue For
            intFreq = iNull(dr("Frequency"), 0, True)
            dRow = Nothing
            ' Only the first matching client row is used. When there is none, this queue row
            ' produces no record, but its number below is still used up.
            Dim ClientLoadQueueRows As DataRow() = dsInfo.Tables("Clients").Select("ClientID = " & iNull(ClientID, 1, True))
            For Each ClientLoadQueueRow As DataRow In ClientLoadQueueRows
              dRow = ClientLoadQueueRow
              Exit For
            Next

            Dim taxAccountId As Integer = iNull(dr("TAcctID"), 0, True)

            If Not dRow Is Nothing Then
              Dim currentClient As Client = clients.GetClientFromID(iNull(ClientID, 1, True))
              ' The IsFullyLoaded check means each client is fully loaded at most once, however
              ' many coupon rows it has.
              If Not currentClient.IsFullyLoaded Then
                currentClient.LoadFull()
              End If

              ClientBillingRecord = New ClientBillingRecord(ClientID, iNull(dr("Frequency"), 0, True), decNull(dr("Amount"), 0, True),
                                                            "", dNull(dr("StartDate"), 0, True), dNull(dr("EndDate"), 0, True),
                                                            1, taxAccountId, dRow, iLastNumb, Globals.gMgmtCo.StatementDay, True)
              ClientBillingRecord.UnitAccountID = iNull(dr("UnitAccountID"), 0, True)
              sbOutputQueue.Add(ClientBillingRecord)
            End If

            ' This runs for every row of this client, including rows skipped above, so the rows
            ' get the numbers -1, -2, -3 and so on for this client.
            iLastNumb -= 1
          Next

          Dim boolHeaderRow As Boolean = False
          strFileName = ""

          ClientCouponOutput = New ClientCouponOutput(ClientID, sbOutputQueue, Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, boolHeaderRow, dtLast, dtNext, TaskAgentPartnerId)

          sClientName = SharedObjects.Globals.GetClientNameFromID(ClientID)

          ' The last queued record's type decides how the whole client is output, so one client's
          ' records are treated as a single coupon type.
          For Each ClientBillingRecord In sbOutputQueue
            mCouponType = ClientBillingRecord.CouponType
          Next

          ' Gathering names for the closing note is best-effort. An exception here leaves the list
          ' as it is, and output continues.
          Try
            If SouthDataOutputRules.IsSouthDataStatementType(mCouponType) Then
              If Not clientIDsForStatementsList.Contains(sClientName) Then
                clientIDsForStatementsList.Add(sClientName)
              End If
            End If
          Catch ex As Exception
          End Try

          ' The named-file cases set strFileName and leave streamWriter as Nothing. The CSV cases
          ' (Optimal, HOAMailers, LetterStream, SER) instead open a writer and write a header,
          ' leaving strFileName empty. SER uses the Optimal file name and header.
          Select Case mCouponType
            Case Enums.CouponTypes.SouthData
              strFileName = "SD_" & sClientName & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".ML6"
              strFileName = "SD_" & sClientName & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
            Case Enums.CouponTypes.OptimalCoupons
              If outputFilePath = "" Then
                outputFilePath = folderPath & "\Optimal_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                Dim intFileInfoNumber As Integer = 1
                ' If Optimal_Coupons_M-D-YYYY.csv already exists, the names (1), (2) and so on are
                ' tried in turn until one is free. The result is that an earlier run's file is
                ' never overwritten.
                Do While File.Exists(outputFilePath)
                  outputFilePath = folderPath & "\Optimal_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "(" & intFileInfoNumber.ToString & ").csv"
                  intFileInfoNumber += 1
                Loop

                fileStream = New FileStream(outputFilePath, FileMode.Create, FileAccess.Write)
                ' UTF8Encoding(True) writes a byte-order mark at the start of the CSV.
                streamWriter = New StreamWriter(fileStream, New System.Text.UTF8Encoding(True))

                ClientCouponOutput.AddHeaderLine(streamWriter)
              End If
            Case Enums.CouponTypes.HOAMailers
              If outputFilePath = "" Then
                outputFilePath = folderPath & "\HOAMailers_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                Dim intFileInfoNumber As Integer = 1
                Do While File.Exists(outputFilePath)
                  outputFilePath = folderPath & "\HOAMailers_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "(" & intFileInfoNumber.ToString & ").csv"
                  intFileInfoNumber += 1
                Loop

                fileStream = New FileStream(outputFilePath, FileMode.Create, FileAccess.Write)
                streamWriter = New StreamWriter(fileStream, New System.Text.UTF8Encoding(True))

                ClientCouponOutput.AddHoaMailersHeaderLine(streamWriter)
              End If
            Case Enums.CouponTypes.LetterStream
              If outputFilePath = "" Then
                outputFilePath = folderPath & "\LetterStream_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                Dim intFileInfoNumber As Integer = 1
                Do While File.Exists(outputFilePath)
                  outputFilePath = folderPath & "\LetterStream_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "(" & intFileInfoNumber.ToString & ").csv"
                  intFileInfoNumber += 1
                Loop

                fileStream = New FileStream(outputFilePath, FileMode.Create, FileAccess.Write)
                streamWriter = New StreamWriter(fileStream, New System.Text.UTF8Encoding(True))

                ClientCouponOutput.AddLetterStreamHeaderLine(streamWriter)
              End If
            Case Enums.CouponTypes.SER

              If outputFilePath = "" Then
                outputFilePath = folderPath & "\Optimal_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                Dim intFileInfoNumber As Integer = 1
                Do While File.Exists(outputFilePath)
                  outputFilePath = folderPath & "\Optimal_Coupons_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "(" & intFileInfoNumber.ToString & ").csv"
                  intFileInfoNumber += 1
                Loop

                fileStream = New FileStream(outputFilePath, FileMode.Create, FileAccess.Write)
                streamWriter = New StreamWriter(fileStream, New System.Text.UTF8Encoding(True))

                ClientCouponOutput.AddHeaderLine(streamWriter)
              End If

            Case Enums.CouponTypes.SouthDataStatement
              strFileName = "SD_" & sClientName & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".pan"
            Case Enums.CouponTypes.SouthDataStatementCoupon
              strFileName = "SD_" & sClientName & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".pan"
            Case Enums.CouponTypes.Print
              strFileName = "PPP_" & sClientName & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
            Case Enums.CouponTypes.BaseBridge
              strFileName = ""
              strFileName = "BBT_" & sClientName & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".xls"
            Case Enums.CouponTypes.CNT
              strFileName = ""
              strFileName = "CNT_" & sClientName & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".cpn"
          End Select

          ' OutputFile receives both the file name and the writer. For any one type, only one of
          ' them is meaningful.
          Dim retVal As (ReturnValue As Boolean, ErrorMsg As String, TempFileName As String) = Await ClientCouponOutput.OutputFile(erMsg, folderPath, strFileName, streamWriter, True, Date.Today, True)

          ' The first failing client ends the run. Files already written for earlier clients stay
          ' in the folder.
          If Not retVal.ReturnValue Then
            Return (False, retVal.ErrorMsg, folderPath)
          End If

          ' Each client's message replaces the one before, so only the last client's message
          ' reaches the result.
          erMsg = retVal.ErrorMsg
          strFileName = retVal.TempFileName


        Next

      Catch excp As Exception
        ' On an exception, the statement-client note below is not added, because the return
        ' happens here.
        erMsg = excp.Message
        Return (False, erMsg, folderPath)
      End Try

      ' With names A and B, the text added is "Note: A, B are set up for SouthData statements…".
      ' TrimStart removes the leading line breaks when erMsg is empty.
      If clientIDsForStatementsList.Count > 0 Then
        erMsg = (erMsg & vbCrLf & vbCrLf).TrimStart &
                "Note: " & String.Join(", ", clientIDsForStatementsList) & If(clientIDsForStatementsList.Count = 1, " is", " are") &
                " set up for SouthData statements, not coupons. The coupon files just produced cannot include charge descriptions, so the vendor will print the ""Description of Charges"" section blank. Use AR > Statements > Create Statements for these clients."
      End If

      Return (True, erMsg, folderPath)
    End Using
  End Function

#End Region

#Region "Get Scheduled Payments"
  ''' <summary>
  ''' Fetches the scheduled payments at most once per instance and caches the list. It needs
  ''' mArClients to be filled first; otherwise it returns the cache as it is.
  ''' </summary>
  Private Async Function GetScheduledPayments() As Task(Of List(Of ScheduledPayments))
    Using qosStopwatch = MethodTimeLogger.StartTimer("AR.Coupon Queue")
      If mCynoViaScheduledPayments Is Nothing AndAlso mArClients.Any Then
        Dim mCynoViaScheduledPaymentsTask As Task(Of List(Of ScheduledPayments)) = Nothing
        ' With more than one client, "0" asks CynoVia for every scheduled payment; otherwise only
        ' that client's are requested.
        If mArClients.Count > 1 Then
          'Get everything for CynoVia
          mCynoViaScheduledPaymentsTask = Task.Run(Function() CynoViaApi.GetScheduledPaymentsAsync(Globals.gMgmtCo.CustomerID, "0"))
        Else
          mCynoViaScheduledPaymentsTask = Task.Run(Function() CynoViaApi.GetScheduledPaymentsAsync(Globals.gMgmtCo.CustomerID, CStr(iNull(mArClients.FirstOrDefault, 0, True))))
        End If
        ' If the API returns Nothing, the cache stays empty and the next call asks again.
        Me.mCynoViaScheduledPayments = Await mCynoViaScheduledPaymentsTask
      End If
      Return mCynoViaScheduledPayments
    End Using
  End Function
#End Region

End Class
