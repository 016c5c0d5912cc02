' Produces a bank's positive pay output in one of two ways. BuildFile loads payments into mDS,
' creates a PositivePayFiles record and keeps its new ID in mPPFileID. It then writes the file in
' the layout chosen by mOutputType, using either a hand-coded writer or the table-driven
' CreatePositivePayFile, and uploads the finished bytes into that record. Every writer also links
' each payment to mPPFileID, so it depends on BuildFile having filled mDS and mPPFileID first on
' the same instance. Separately, RunQUAVENOPositivePayCleanup sends check payments one by one
' through QUAVENO.Integration and marks each sent payment with SetQUAVENOPosPay. Results come back
' as a Boolean with the text in the ByRef erMsg.
Imports CaliberData
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' Builds one bank's positive pay file for payments from mStartDate onward, records it in
''' PositivePayFiles and links each payment to that record. It can also push check entries directly
''' to the QUAVENO service.
''' </summary>
Public Class PositivePayFileGeneration
    Dim mBankID As Integer = 0
    Dim mStartDate As Date
    ''' <summary>
    ''' Selects both the writer in BuildFile's Select Case and the configuration rows read for the
    ''' file extension and for table-driven layouts.
    ''' </summary>
    Dim mOutputType As Enums.PositivePayOutputTypes
    ''' <summary>
    ''' GetFileName adds a backslash when this path lacks one, so an empty folder yields a name
    ''' starting with a backslash.
    ''' </summary>
    Dim mFolderPath As String = ""
    Dim mfullFileName As String = ""

    ''' <summary>
    ''' Filled by BuildFile; every BuildFile* writer reads its "PP" table rather than taking rows as
    ''' a parameter.
    ''' </summary>
    Dim mDS As DataSet
    Dim mPPFileID As Integer = 0

    ''' <summary>
    ''' Leaves every field at its default, which suits RunQUAVENOPositivePayCleanup because that
    ''' path reads none of them.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(ByVal iBankID As Integer, ByVal dStartDate As Date, ByVal iPPOutputType As Enums.PositivePayOutputTypes, ByVal sFolderPath As String)
        mBankID = iBankID
        mStartDate = dStartDate
        mOutputType = iPPOutputType
        mFolderPath = sFolderPath
    End Sub

    ''' <summary>
    ''' Stores the same four values as the four-argument constructor.
    ''' </summary>
    Sub New(ByVal iBankID As Integer, ByVal dStartDate As Date, ByVal iPPOutputType As Enums.PositivePayOutputTypes, ByVal sFolderPath As String, ByVal cnString As String, ByVal External As Boolean)
        mBankID = iBankID
        mStartDate = dStartDate
        mOutputType = iPPOutputType
        mFolderPath = sFolderPath
    End Sub

	''' <summary>
	''' Empty until BuildFile reaches the naming step; after that it keeps the chosen path even if
	''' BuildFile later returned False.
	''' </summary>
	ReadOnly Property GetWrittenFileName() As String
		Get
			Return mfullFileName
		End Get
	End Property

	''' <summary>
	''' The PositivePayFiles ID from the last BuildFile on this instance, or 0 if none got as far as
	''' CreatePosPayFile.
	''' </summary>
	ReadOnly Property PPFileID() As Integer
		Get
			Return mPPFileID
		End Get
	End Property

	''' <summary>
	''' Opens its own Data from the given connection settings, hands it to QUAVENOPositivePay and
	''' disposes it in the Finally on every path. When it returns True, erMsg holds the processing
	''' log built there. False means either the payment query failed or an exception escaped.
	''' </summary>
	Public Function RunQUAVENOPositivePayCleanup(cnstr As String, cntype As Enums.ConnectionTypes, wsURL As String, lastrundate As Date, ByRef erMsg As String) As Boolean
		Try
			Dim DT As Data = Nothing
			Try
				DT = New Data(cnstr, wsURL, cntype)

				If Not QUAVENOPositivePay(DT, lastrundate, erMsg) Then
					Return False
				End If
			Catch ex As Exception
                ' An exception here replaces erMsg entirely with its message, so any log text
                ' gathered earlier is lost.
                erMsg = ex.message
                Return False
			Finally
				If DT IsNot Nothing Then DT.Dispose()
			End Try

			Return True
		Catch
			Throw
		End Try
	End Function

	''' <summary>
	''' Sends each qualifying payment since lastrundate to the QUAVENO service, one entry at a time. A
	''' failure on one entry never stops the others. The function returns False only when the
	''' payment query fails.
	''' </summary>
	Private Function QUAVENOPositivePay(ByVal localDT As Data, ByVal lastrundate As Date, ByRef erMsg As String) As Boolean
		Try
			Dim totalTransactions As Integer = 0
			Dim completedTransactions As Integer = 0
			Dim errorMessage As New System.Text.StringBuilder()

			Try
				Dim paymentType As Enums.PaymentTypes
				Dim paymentGlAccountID As Integer = 0
				Dim checkNumber As String = ""
				Dim checkAmount As Decimal = 0
				Dim paymentDate As Date
				Dim voided As Boolean = False
				Dim payeeName As String = ""
				Dim paymentId As Integer = 0

				errorMessage.AppendLine("[PositivePay] Beginning Positive Pay processing.")
				errorMessage.AppendLine($"[PositivePay] LastRunDate: {lastrundate}")
				' The stored procedure gets only the last run date; which payments qualify is
				' decided inside it.
				Dim pps(0) As OleDb.OleDbParameter
				pps(0) = BuildParam.BuildParam(OleDb.OleDbType.Date, lastrundate, "@LastRunDate")

				Dim paymentsDS As New DataSet
				' Only this failure returns False. erMsg is left as ExecuteSPFill set it, and
				' nothing built in errorMessage is returned.
				If Not localDT.ExecuteSPFill("[SCHED_QUAVENOPositivePay]", pps, "PP", paymentsDS, erMsg) Then Return False

				' Each row's values are read through xNullFunctions into the variables above,
				' overwriting the previous row's values before use.
				For Each dr As DataRow In paymentsDS.Tables("PP").Rows
					paymentType = CType(xNullFunctions.iNull(dr("PaymentType")), Enums.PaymentTypes)
					paymentGlAccountID = xNullFunctions.iNull(dr("PaymentGLAccountID"))
					checkNumber = xNullFunctions.iNull(dr("CheckNumber"))
					checkAmount = xNullFunctions.decNull(dr("Amount"))
					paymentDate = xNullFunctions.dNull(dr("PaymentDate"))
					voided = xNullFunctions.bNull(dr("Voided"))
					payeeName = xNullFunctions.sNull(dr("PayeeName"))
					paymentId = xNullFunctions.iNull(dr("PaymentID"))


					' Only these three payment types are sent. Other rows are passed over without
					' a log line, yet they still count in totalTransactions, so they show up in
					' the not-submitted figure.
					If paymentType = Enums.PaymentTypes.Check Or paymentType = Enums.PaymentTypes.AutoCheck Or paymentType = Enums.PaymentTypes.ElectronicReferenceCheck Then
						Dim bankabanumber As String = ""

						Dim CheckBank As String = ""
						Dim CheckAba As String = ""
						Dim CheckAcct As String = ""

						Dim ppEntry As Common_Objects.PositivePayEntry

						' Accounts that BankIsQUAVENO rejects skip straight to the next row.
						If common_objects.CommonFunctions.BankIsQUAVENO(paymentGlAccountID, True, bankabanumber, localDT) Then
						Else
							' The text BankIsQUAVENO left in bankabanumber goes into erMsg.
							' Because erMsg is replaced by the log at the end, this text reaches
							' the caller only if a later failed send copies erMsg into
							' errorMessage.
							erMsg = erMsg + bankabanumber + vbCrLf
							' The label sits just before Next, so this has the same effect as
							' Continue For.
							GoTo nextentry
						End If

						' Fills CheckBank, CheckAba and CheckAcct by reference; the sender is
						' built from these three values.
						Common_Objects.CommonFunctions.GetPPBIAPIInfo(1, paymentGlAccountID, CheckBank, CheckAba, CheckAcct, localDT)
						' A missing routing or account value skips the row with no log line, and
						' the row is not counted as completed.
						If CheckAba = "" Or CheckAcct = "" Then Continue For

						Dim sender = New QUAVENO.Integration(CheckBank, CheckAba, CheckAcct)

						ppEntry = New Common_Objects.PositivePayEntry

						' The entry's ABA and account number come from this separate lookup, not
						' from the values that built the sender.
						Common_Objects.CommonFunctions.GetQUAVENOBankInfo(paymentGlAccountID, ppEntry.ABANumber, ppEntry.AccountNumber, localDT)
						ppEntry.CheckAmount = checkAmount
						' CInt throws on a non-numeric check number. That exception leaves the
						' loop for the Catch below, so the remaining rows are not sent and no
						' summary is built.
						ppEntry.CheckNumber = CInt(checkNumber)
						ppEntry.IssueDate = paymentDate
						ppEntry.IsVoid = voided
						ppEntry.PayeeDescription = payeeName

						' On a failed send, whatever erMsg holds is appended to the log as is,
						' with no line break added, and the row is not counted.
						If Not sender.SendPositivePayEntry(ppEntry, erMsg) Then
							If erMsg <> "" Then
								errorMessage.Append(erMsg)
							End If
							Continue For
						End If

						' record that this payment has been sent to QUAVENO
						Dim sql As String = "EXEC [SetQUAVENOPosPay] " & xNullFunctions.iNull(paymentId, 1) & ", " & xNullFunctions.bNull(voided, 1)

						' A failed SetQUAVENOPosPay still counts as completed, because the bank
						' already received the entry. The logged PaymentID and IsVoid let the two
						' sides be matched by hand.
						If Not localDT.ExecuteSQL(sql, erMsg) Then
							' Reached only after a successful send, so these lines record a
							' payment that the bank holds but the database does not mark.
							errorMessage.AppendLine("[PositivePay] The entry was sent to Columbia Bank successfully, but it was not updated in Caliber.")
							errorMessage.AppendLine($"[PositivePay] PaymentID: {paymentId}")
							errorMessage.AppendLine($"[PositivePay] IsVoid: {voided}")
							errorMessage.AppendLine($"[PositivePay] Error Message: {erMsg}")
						End If

						' Counts rows that were sent, including those whose SetQUAVENOPosPay
						' update failed.
						completedTransactions += 1
					End If

nextentry:
				Next

				' The total includes every row the query returned, whatever its payment type.
				If paymentsDS.Tables("PP").Rows IsNot Nothing Then totalTransactions = paymentsDS.Tables("PP").Rows.Count
				errorMessage.AppendLine("[PositivePay] Positive Pay processing complete.")
				' Example: with five rows, three checks sent, one check lacking an ABA and one
				' non-check row, completed is 3 and the not-submitted line shows 2.
				If totalTransactions > completedTransactions Then
					errorMessage.AppendLine("[PositivePay] Positive Pay cleanup completed, some entrie(s) were not sent to Columbia Bank.")
				End If
				errorMessage.AppendLine($"[PositivePay] Total number of entries: {totalTransactions}")
				errorMessage.AppendLine($"[PositivePay] Entries submitted successfully: {completedTransactions}")
				errorMessage.Append($"[PositivePay] Entries not submitted due to error: {totalTransactions - completedTransactions}")

				' erMsg becomes the whole log, which the caller receives even though the function
				' returns True.
				erMsg = errorMessage.ToString()

            Catch ex As Exception
                ' The exception text and stack trace are appended to erMsg instead of the log, and
                ' the function still returns True.
                erMsg = erMsg & ex.message & vbcrlf & ex.StackTrace
            End Try

            Return True
		Catch
			Throw
		End Try
	End Function

	''' <summary>
	''' Sends the current mPPFileID, so it targets the record made by this instance's BuildFile, or
	''' 0 if none was made. The user ID is always -99 here, and the method opens and disposes its
	''' own Data.
	''' </summary>
	Public Function RollBackPPFile(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
		Try
			Dim localDT As Data = Nothing
			Try
				localDT = New Data(cnString, wsURLStr, cnType)

				Dim prms(1) As OleDb.OleDbParameter
				prms(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, mPPFileID, "@PosPayFileID")
				prms(1) = BuildParam.BuildParam(OleDb.OleDbType.Integer, -99, "@UserID")

				If Not localDT.ExecuteSP("[ClearPositivePayFile]", prms, erMsg) Then Return False
			Catch ex As Exception
				' The prefix separates rollback failures from a failure that ClearPositivePayFile
				' reports through erMsg.
				erMsg = "Unable to Roll Back File: " & ex.Message
				Return False
			Finally
				If localDT IsNot Nothing Then localDT.Dispose()
			End Try

			Return True
		Catch
			Throw
		End Try
	End Function

	''' <summary>
	''' Uses .txt, the extension BuildFile falls back to when neither the configuration nor
	''' ACHCommaDelimited picks one.
	''' </summary>
	Private Function GetFileName() As String
		Try
			Return GetFileName(".txt")
		Catch
			Throw
		End Try
	End Function

	''' <summary>
	''' Picks a file name in mFolderPath that does not yet exist. The base is PositivePayOutput_
	''' followed by month, day and year joined by underscores, with a numeric suffix in parentheses
	''' added on a clash.
	''' </summary>
	Private Function GetFileName(fileExtension As String) As String
		Try

			' Both checks throw before any disk access, and BuildFile's outer Catch turns the
			' exception into a False result.
			If String.IsNullOrEmpty(fileExtension) Then
				Throw New ArgumentException("Invalid file extension.")
			End If

			If Not fileExtension.StartsWith(".") Then
				Throw New ArgumentException("File extension must begin with a period.")
			End If

			Dim sTmp As String = ""
			Dim bKeepLooking As Boolean = True
			Dim index As Integer = 0
			Dim sNum As String = ""
			Dim fullName As String = ""
			Try
				While bKeepLooking
                    ' sNum is empty on the first pass, so the plain name is tried before any
                    ' numbered one.
                    sTmp = "PositivePayOutput_" & xNullFunctions.Ensure2Digits(CType(System.DateTime.Now.Month.ToString(), Integer)) & "_" & xNullFunctions.Ensure2Digits(CType(System.DateTime.Now.Day.ToString(), Integer)) & "_" & System.DateTime.Now.Year.ToString() & sNum
                    fullName = mFolderPath & IIf(mFolderPath.EndsWith("\"), "", "\") & sTmp & fileExtension

                    ' Example: if the plain name and the one ending "(1)" both exist, index
                    ' reaches 2 and the loop stops at the name ending "(2)".
                    If IO.File.Exists(fullName) Then
                        index += 1
                        sNum = "(" & index.ToString() & ")"
                    Else
                        bKeepLooking = False
                    End If
                End While

                ' This field is the result that matters; BuildFile ignores the return value and
                ' reads mfullFileName.
                mfullFileName = fullName

            Catch ex As Exception
			End Try

            ' Returns only the base name, without folder or extension.
            Return sTmp
        Catch
            Throw
        End Try
	End Function

	''' <summary>
	''' Order matters here: load rows, stop on none, choose a name, create the database record,
	''' create and write the file, close it, then read it back and upload it. Each step relies on
	''' the one before, and each failure returns False with erMsg set.
	''' </summary>
	Public Function BuildFile(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
		Try
			Dim fout As IO.FileStream = Nothing
			Dim sw As IO.StreamWriter = Nothing
			Dim localDT As Data = Nothing
			Dim cfgDT As Data = Nothing
			' If the configuration lookup below fails, this freshly constructed object is used,
			' and only its FileExtension matters here.
			Dim PositivePayConfig As New Integrations.Banking.PositivePay()

			Try
				cfgDT = New Data(cnString, wsURLStr, cnType)
				' Read only to choose the file extension; CreatePositivePayFile loads its own copy
				' for layout.
				PositivePayConfig = GetPositvePayFileConfig(mOutputType, cfgDT)
			Catch ex As Exception

			Finally
				If cfgDT IsNot Nothing Then cfgDT.Dispose()
			End Try

            Try
                localDT = New Data(cnString, wsURLStr, cnType)

                '  query and fill the data set with the needed records.
                mDS = New DataSet
                Dim prms(1) As OleDb.OleDbParameter

                prms(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, mBankID, "@BankID")
                prms(1) = BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate")

                ' A failure here returns before any record or file exists.
                If Not localDT.ExecuteSPFill("[LoadPaymentsForPositivePayOutput]", prms, "PP", mDS, erMsg) Then Return False

                ' An empty result aborts before a file name is reserved or a record created.
                If mDS.Tables("PP").Rows.Count = 0 Then
                    erMsg = "There were no records appropriate for a Positive Pay file to be generated, the operation has been aborted."
                    Return False
                End If

                ' Extension order: the configured FileExtension first, then .csv for
                ' ACHCommaDelimited, otherwise .txt.
                If Not String.IsNullOrEmpty(PositivePayConfig.FileExtension) Then
                    GetFileName(PositivePayConfig.FileExtension)
                ElseIf mOutputType = Enums.PositivePayOutputTypes.ACHCommaDelimited Then
                    '	Data Processing calls the CSV type file Comma Delimited, 
                    '	but that type is only for ACH file.  Not Check based Positive Pay (one purpose of this file).
                    '	Therefore, since ACH Comma Delimited calls for a CSV return a CSV extension.
                    '	However, the preferred .txt standard will be the default behavior.
                    GetFileName(".csv")
                Else
                    GetFileName()
                End If

                'created the archived/completed file and get the ID, then
                Dim userID As Integer = -99
                ' Falls back to -99 when no global user is set, the same user ID RollBackPPFile
                ' sends.
                If Not SharedObjects.Globals.gUsr Is Nothing Then userID = SharedObjects.Globals.gUsr.RefID
                prms = {BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mfullFileName, "@FileName"),
                          BuildParam.BuildParam(OleDb.OleDbType.Integer, mBankID, "@BankID"),
                          BuildParam.BuildParam(OleDb.OleDbType.Date, Date.Now, "@RunDate"),
                          BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"),
                          BuildParam.BuildParam(OleDb.OleDbType.Integer, userID, "@UserID"),
                          BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}

                ' The record is created before the file is opened, so it stores the name
                ' GetFileName chose even if opening the file later fails.
                If Not localDT.ExecuteSP("[CreatePosPayFile]", prms, erMsg) Then Return False

                ' The output @NewID is the last element of prms; that is why its position must
                ' stay last.
                mPPFileID = xNullFunctions.iNull(prms(prms.Length - 1).Value)
                ' CreateNew throws if a file with this name appeared after GetFileName's check.
                ' The outer Catch then returns False, and the record made above stays.
                fout = New IO.FileStream(mfullFileName, IO.FileMode.CreateNew, IO.FileAccess.ReadWrite)
                sw = New IO.StreamWriter(fout)

                ' A writer that returns False leaves both the partly written file and the
                ' PositivePayFiles record in place.
                Select Case mOutputType

                    ' this will not happen any more.
                    Case Enums.PositivePayOutputTypes.NoSetup
                        ' Returns after the file has been created, so an empty file and a record
                        ' remain.
                        erMsg = "No Positive Pay setup has been configured for Bank with ID of: " & mBankID
                        Return False

                        ' build the Output in CaliberDefault if indicated.
                    Case Enums.PositivePayOutputTypes.CaliberDefault
                        If Not BuildFileCaliberDefault(sw, localDT, erMsg) Then
                            Return False
                        End If

                        ' build the Output in CaliberDefaultExpanded if indicated.
                    Case Enums.PositivePayOutputTypes.CaliberDefaultExpanded
                        If Not BuildFileCaliberDefaultExpanded(sw, localDT, erMsg) Then
                            Return False
                        End If


                        ' build the Output in CABFixedLen if indicated.
                    Case Enums.PositivePayOutputTypes.CABFixedLen
                        If Not BuildFileCABFixedLen(sw, localDT, erMsg) Then
                            Return False
                        End If

                        ' build the Output in FAB if indicated.
                    Case Enums.PositivePayOutputTypes.FAB
                        If Not BuildFileFAB(sw, localDT, erMsg) Then
                            Return False
                        End If

                        ' build the Output in ACB file if indicated.
                    Case Enums.PositivePayOutputTypes.ACB
                        If Not BuildFileACB(sw, localDT, erMsg) Then
                            Return False
                        End If

                        ' build the Output in Union Bank if indicated.
                    Case Enums.PositivePayOutputTypes.UnionBank
                        If Not BuildFileUnionBank(sw, localDT, erMsg) Then
                            Return False
                        End If

                        ' build the Output in Truist Bank if indicated.
                    Case Enums.PositivePayOutputTypes.TruistBank
                        If Not BuildFileTruistBank(sw, localDT, erMsg) Then
                            Return False
                        End If

                        ' build the Output in BankUnited if indicated.
                    Case Enums.PositivePayOutputTypes.BankUnited
                        If Not BuildFileBankUnited(sw, localDT, erMsg) Then
                            Return False
                        End If

                    ' ACHCommaDelimited and every other type without its own case go through the
                    ' table-driven writer, which reports failure by throwing.
                    Case Else
                        CreatePositivePayFile(mOutputType, sw, mDS.Tables("PP"), localDT)
                End Select
                Try
                    If sw IsNot Nothing Then
                        ' Flushing and closing here puts every byte on disk before the file is
                        ' read back below; closing the StreamWriter also closes fout.
                        sw.Flush()
                        sw.Close()
                    End If

                    If fout IsNot Nothing Then
                        fout.Close()
                    End If

                    sw = Nothing
                    fout = Nothing
                Catch ex As Exception

                End Try

                ' Reads the whole file into memory and stores it in the FileBlob column of the
                ' PositivePayFiles row whose ID is mPPFileID.
                If IO.File.Exists(mfullFileName) Then
                    Dim fin As New IO.FileStream(mfullFileName, IO.FileMode.Open, IO.FileAccess.Read)

                    ' An upper bound of Length minus 1 gives an array of exactly Length bytes; an
                    ' empty file gives a zero-length array.
                    Dim bytIn(CInt(fin.Length - 1L)) As Byte
                    fin.Read(bytIn, 0, CInt(fin.Length))

                    fin.Flush()
                    fin.Close()
                    fin = Nothing
                    'update the PositivePayFiles record with the binary file
                    If Not localDT.UploadObject(bytIn, "PositivePayFiles", "ID", "FileBlob", mPPFileID, erMsg) Then Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            Finally
                ' Closes the writers when an early Return or exception skipped the normal close
                ' above.
                Try
                    If sw IsNot Nothing Then sw.Close()
                    If fout IsNot Nothing Then fout.Close()
                Catch ex As Exception

                End Try
                If localDT IsNot Nothing Then localDT.Dispose()
            End Try

            Return True
        Catch
            Throw
        End Try
	End Function

	''' <summary>
	''' Reads only the first configuration row. With no rows it returns a default-constructed
	''' object, and a query failure throws with the erMsg text.
	''' </summary>
	Private Function GetPositvePayFileConfig(outputType As Enums.PositivePayOutputTypes, data As Data) As Integrations.Banking.PositivePay
		Try
			Dim prms(0) As OleDb.OleDbParameter
			Dim PositivePayConfig As New Integrations.Banking.PositivePay()
			Dim ds As New DataSet
			Dim erMsg As String = ""

			prms(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, outputType, "@in_OutputType")

			If Not data.ExecuteSPFill("GetPositivePayFileConfigByOutputType", prms, "PP", ds, erMsg) Then
				Throw New Exception(erMsg)
			End If

			If ds.Tables("PP").Rows.Count > 0 Then
				With ds.Tables("PP").Rows(0)
					PositivePayConfig.IncludeHeaders = .Item("IncludeHeaders")
					PositivePayConfig.DoubleQuoteAllValues = .Item("DoubleQuoteAllValues")
                    PositivePayConfig.VoidText = .Item("VoidText").ToString()
                    PositivePayConfig.FileExtension = .Item("FileExtension").ToString()
                    PositivePayConfig.OutputFormat = CType(.Item("OutputFormat"), Integrations.Banking.PositivePayOutputFormats)

                    ' A null EndOfLineChars leaves the object's own default in place.
                    If Not IsDBNull(.Item("EndOfLineChars")) Then
                        PositivePayConfig.EndOfLineChars = .Item("EndOfLineChars").ToString()
                    End If
                End With
            End If


            Return PositivePayConfig
        Catch
            Throw
        End Try
	End Function

	''' <summary>
	''' Builds the column list for one output type, making one extra query for each column that has
	''' replacement values.
	''' </summary>
	Private Function GetPositivePayColumns(outputType As Enums.PositivePayOutputTypes, data As Data) As List(Of Integrations.Banking.PositivePayColumn)
		Try
			Dim positivePayColumns As New List(Of Integrations.Banking.PositivePayColumn)
			Dim prms(0) As OleDb.OleDbParameter
			Dim ds As New DataSet
			Dim erMsg As String = ""
			prms(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, outputType, "@in_OutputType")

			If Not data.ExecuteSPFill("GetPositivePayFileColumnsByOutputType", prms, "PPC", ds, erMsg) Then
				Throw New Exception(erMsg)
			End If


			' With no result table it returns an empty list rather than throwing.
			If Not ds.Tables.Contains("PPC") Then
				Return positivePayColumns
			End If

			For Each dr As DataRow In ds.Tables("PPC").Rows
				' These four columns are cast directly, so a null in any of them throws an
				' InvalidCastException.
				Dim Position As Integer = dr("Position")
				Dim ColumnName As String = dr("ColumnName")
				Dim DisplayName As String = dr("DisplayName")
				Dim ValueMaxLength As Integer = dr("ValueMaxLength")
				Dim PadCharacter As Char = vbNullChar
				Dim FormatString As String = ""
				Dim ReplacementValueCount As Integer = 0
				Dim newColumn As Integrations.Banking.PositivePayColumn

				If Not IsDBNull(dr("PadCharacter")) Then
					' Convert.ToChar(String) needs exactly one character; a longer or empty value
					' throws a FormatException.
					PadCharacter = Convert.ToChar(dr("PadCharacter").ToString())
				End If
					
				If Not IsDBNull(dr("FormatString")) Then
					FormatString = dr("FormatString").ToString()
				End If

				If Not IsDBNull(dr("ReplacementValueCount")) Then
					ReplacementValueCount = dr("ReplacementValueCount")
				End If

				newColumn = New Integrations.Banking.PositivePayColumn(Position, ColumnName, DisplayName, ValueMaxLength, PadCharacter, FormatString)

                If Not IsDBNull(dr("PadLeftRight")) Then
                    newColumn.PadLeftRight = dr("PadLeftRight").ToString()
                End If

                ' Replacement values are fetched only when ReplacementValueCount is above zero,
                ' keyed by the row's ColumnID.
                If ReplacementValueCount > 0 Then
                    newColumn.ReplacementValues = GetPositivePayReplacementValues(dr("ColumnID"), data)
                End If

                positivePayColumns.Add(newColumn)
            Next

            Return positivePayColumns
        Catch
            Throw
        End Try
	End Function

	''' <summary>
	''' Maps each TextToFind to its TextToReplace for one configured column.
	''' </summary>
	Private Function GetPositivePayReplacementValues(columnId As Integer, data As Data) As Dictionary(Of String, String)
		Try
			Dim replacementValues As New Dictionary(Of String, String)
			Dim prms(0) As OleDb.OleDbParameter
			Dim erMsg As String = ""
			Dim ds As New DataSet

			prms(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, columnId, "@in_ColumnID")

			If Not data.ExecuteSPFill("GetPositivePayFileConfigColumnValueReplacements", prms, "PPC", ds, erMsg) Then
				Throw New Exception(erMsg)
			End If

			If Not ds.Tables.Contains("PPC") Then
				Return replacementValues
			End If

			For Each dr As DataRow In ds.Tables("PPC").Rows
				' Dictionary.Add throws on a duplicate TextToFind within the same column.
				replacementValues.Add(dr("TextToFind").ToString(), dr("TextToReplace").ToString())
			Next

			Return replacementValues
		Catch
			Throw
		End Try
	End Function

    ''' <summary>
    ''' Links one payment to a positive pay file through SavePosPayItem. Unlike the hand-coded
    ''' writers, it runs one call per payment and throws on failure.
    ''' </summary>
    Private Sub SavePositivePayItemLink(ByVal paymentId As Integer, ByVal ppid As Integer, ByVal data As Data)
        Try
            Dim prms(1) As OleDb.OleDbParameter
            prms(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, paymentId, "@PaymentID")
            prms(1) = BuildParam.BuildParam(OleDb.OleDbType.Integer, ppid, "@PPID")

            Dim erMsg As String = ""

            If Not data.ExecuteSP("[SavePosPayItem]", prms, erMsg) Then
                Throw New Exception(erMsg)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the file from table-driven configuration, columns and replacement values, collecting
    ''' every row as an item. Nothing is written until the whole PositivePay is rendered once at the
    ''' end.
    ''' </summary>
    Private Sub CreatePositivePayFile(ByVal positivePayOutputType As Enums.PositivePayOutputTypes, ByVal sw As IO.StreamWriter, ByVal dataTable As DataTable, ByVal data As Data)
        Try
            Dim positivePay As New Integrations.Banking.PositivePay()

            Try
                positivePay = GetPositvePayFileConfig(positivePayOutputType, data)
            Catch
                ' Any failure loading the configuration is rethrown with this fixed message, and
                ' the original exception is not kept.
                Throw New Exception($"Positive pay configuration doesn't exist for the specified output type ({positivePayOutputType.ToString()}).")
            End Try

            Try
                positivePay.Columns.AddRange(GetPositivePayColumns(positivePayOutputType, data))
            Catch ex As NotImplementedException
                ' Only NotImplementedException is translated into NotSupportedException; other
                ' failures pass through unchanged.
                Throw New NotSupportedException($"Creating a positive pay file for {positivePayOutputType.ToString()} is not supported.", ex)
            Catch
                Throw
            End Try

            ' Every configured column is checked before any row is read, so a missing column
            ' aborts before any payment is linked.
            For Each c As Integrations.Banking.PositivePayColumn In positivePay.Columns
                If Not dataTable.Columns.Contains(c.DataColumnName) Then
                    Throw New Exception($"The positive pay column named '{c.DataColumnName}' does not exist in the data source.")
                End If
            Next

            For Each dr As DataRow In dataTable.Rows
                Dim bankAccountNumber As String = ""
                Dim checkDate As Date
                Dim checkNumber As String = ""
                Dim amount As Decimal = 0.0
                Dim payeeName As String = ""
                Dim isVoid As New Integrations.Banking.PositivePayVoid(False, "", "")
                Dim paymentId As Integer

                If dr("PaymentID") Is Nothing Then
                    Throw New Exception("PaymentID cannot be null.")
                End If

                paymentId = Integer.Parse(dr("PaymentID").ToString())

                If Not dr("BankAccountNumber") Is Nothing Then
                    bankAccountNumber = dr("BankAccountNumber").ToString()
                End If

                If Not IsDBNull(dr("CheckDate")) Then
                    checkDate = Date.Parse(dr("CheckDate"))
                End If

                If Not dr("CheckNumber") Is Nothing Then
                    checkNumber = dr("CheckNumber").ToString()
                End If

                If Not IsDBNull(dr("amount")) Then
                    amount = Decimal.Parse(dr("Amount"))
                End If

                ' Any non-null value whose text is not "False" marks the item void, for example a
                ' Boolean True, whose text is "True"; the configured VoidText becomes its true
                ' string.
                If Not IsDBNull(dr("Voided")) AndAlso dr("Voided").ToString() <> "False" Then
                    isVoid.Value = True
                    isVoid.TrueString = positivePay.VoidText
                End If

                If Not dr("PayeeName") Is Nothing Then
                    payeeName = dr("PayeeName").ToString()
                End If

                ' Rows with no value in BankAccountNumber, CheckNumber or PayeeName yield empty
                ' strings, since DBNull converts to empty text.
                positivePay.Items.Add(New Integrations.Banking.PositivePayItem(checkNumber, bankAccountNumber, checkDate, payeeName, amount, isVoid))

                ' Links are saved row by row before the file is written, so an exception partway
                ' through leaves earlier links saved and nothing written.
                If paymentId > 0 Then
                    SavePositivePayItemLink(paymentId, xNullFunctions.iNull(mPPFileID, 1), data)
                End If
            Next

            ' The whole file content comes from PositivePay.ToString in a single write.
            sw.Write(positivePay.ToString())
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes eight comma-separated fields per payment: account, date, check number, amount, payee,
    ''' an empty field, V or R, and a fixed A.
    ''' </summary>
    Private Function BuildFileCABCommaDelimited(ByVal sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
		Try
			Dim update As New ArrayList
			For Each dr As DataRow In mDS.Tables("PP").Rows
				Dim fv As New ArrayList
				Dim checkDate As Date = Nothing
				'create the item row
				fv.Add(Trunc(xNullFunctions.sNull(dr("BankAccountNumber")), 11))	'Account #
				checkDate = xNullFunctions.dNull(dr("CheckDate"))
				fv.Add(xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & CType(checkDate.Year, String))	'Date
				fv.Add(Trunc(xNullFunctions.sNull(dr("CheckNumber")), 10))	'Check #
				fv.Add(PadValueMoney(xNullFunctions.decNull(dr("Amount")), 10))	'Amt
				fv.Add(PadValue(xNullFunctions.sNull(dr("PayeeName")), 40))	'Name
				fv.Add("")	'Void
				fv.Add(IIf(xNullFunctions.bNull(dr("Voided")), "V", "R"))	'Void
				fv.Add("A")	'filler
				Dim complete As String = ""
				For Each f As String In fv
					' The comma goes after every field except the one at the last index.
					complete = complete & f & IIf(fv.IndexOf(f) < fv.Count - 1, ",", "")
				Next
				sw.WriteLine(complete)

				'put the flag in the DB that these were archived.
				update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
			Next

            ' Links are saved in one batch only after every line is written; a failure returns
            ' False with the file already written.
            If update.Count > 0 Then
				If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
			End If
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally

		End Try
		Return True

	End Function

	''' <summary>
	''' Writes six comma-separated fields per payment, each passed through dblQNull: account, date,
	''' check number, amount, payee, and V for void or an empty value.
	''' </summary>
	Private Function BuildFileCaliberDefault(ByVal sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
		Try
			Dim update As New ArrayList
			For Each dr As DataRow In mDS.Tables("PP").Rows
				Dim fv As New ArrayList
				Dim checkDate As Date = Nothing
				'create the item row
				fv.Add(xNullFunctions.dblQNull(Trunc(xNullFunctions.sNull(dr("BankAccountNumber")), 20)))	'Account #
				checkDate = xNullFunctions.dNull(dr("CheckDate"))
				fv.Add(xNullFunctions.dblQNull(xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & CType(checkDate.Year, String)))	'Date
				fv.Add(xNullFunctions.dblQNull(Trunc(xNullFunctions.sNull(dr("CheckNumber")), 10)))	'Check #
				fv.Add(xNullFunctions.dblQNull(PadValueMoney(xNullFunctions.decNull(dr("Amount")), 10)))	'Amt
				fv.Add(xNullFunctions.dblQNull(PadValue(xNullFunctions.sNull(dr("PayeeName")), 40)))	'Name
				fv.Add(xNullFunctions.dblQNull(IIf(xNullFunctions.bNull(dr("Voided")), "V", "")))	'Void

				' String.Join places commas only between fields, so no trailing comma is added.
				sw.WriteLine(String.Join(",", fv.ToArray))

				'put the flag in the DB that these were archived.
				update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
			Next

			If update.Count > 0 Then
				If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
			End If
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally

		End Try
		Return True
	End Function

    ''' <summary>
    ''' Same layout as BuildFileCaliberDefault except that the payee width is 128 instead of 40.
    ''' </summary>
    Private Function BuildFileCaliberDefaultExpanded(ByVal sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
        Try
            Dim update As New ArrayList
            For Each dr As DataRow In mDS.Tables("PP").Rows
                Dim fv As New ArrayList
                Dim checkDate As Date = Nothing
                'create the item row
                fv.Add(xNullFunctions.dblQNull(Trunc(xNullFunctions.sNull(dr("BankAccountNumber")), 20)))	'Account #
                checkDate = xNullFunctions.dNull(dr("CheckDate"))
                fv.Add(xNullFunctions.dblQNull(xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & CType(checkDate.Year, String)))	'Date
                fv.Add(xNullFunctions.dblQNull(Trunc(xNullFunctions.sNull(dr("CheckNumber")), 10)))	'Check #
                fv.Add(xNullFunctions.dblQNull(PadValueMoney(xNullFunctions.decNull(dr("Amount")), 10)))	'Amt
                fv.Add(xNullFunctions.dblQNull(PadValue(xNullFunctions.sNull(dr("PayeeName")), 128)))	'Name
                fv.Add(xNullFunctions.dblQNull(IIf(xNullFunctions.bNull(dr("Voided")), "V", "")))	'Void

                sw.WriteLine(String.Join(",", fv.ToArray))

                'put the flag in the DB that these were archived.
                update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
            Next

            If update.Count > 0 Then
                If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes a fixed-width line with no separators, so changing any width shifts every field after
    ''' it.
    ''' </summary>
    Private Function BuildFileCABFixedLen(ByRef sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
		Try
			Dim update As New ArrayList
			For Each dr As DataRow In mDS.Tables("PP").Rows
				Dim rowText As String = ""
				Dim checkDate As Date

				'create the item row
				rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("BankAccountNumber")), 19)	'Account #
				checkDate = xNullFunctions.dNull(dr("CheckDate"))
				' The date is month, day and year run together with no separators, placed between
				' account and check number.
				rowText = rowText & xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & CType(checkDate.Year, String)	'Date
				rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("CheckNumber")), 10)	'Check #
				rowText = rowText & PadValueMoney(xNullFunctions.decNull(dr("Amount")), 10)	'Amt
				rowText = rowText & PadValue(xNullFunctions.sNull(dr("PayeeName")), 40)	'Name
				' A blank 20-character void message keeps the void flag and filler at fixed
				' positions.
				rowText = rowText & PadValue("", 20)	'Void Message
				rowText = rowText & IIf(xNullFunctions.bNull(dr("Voided")), "V", "R")	'Void
				rowText = rowText & "A"	'filler

				sw.WriteLine(rowText)

				'put the flag in the DB that these were archived.
				update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
			Next

			If update.Count > 0 Then
				If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
			End If
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally

		End Try
		Return True

	End Function

	''' <summary>
	''' Fixed-width like BuildFileCABFixedLen, but the amount comes before the date and the payee
	''' width is 20.
	''' </summary>
	Private Function BuildFileFAB(ByRef sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
		Try
			Dim update As New ArrayList
			For Each dr As DataRow In mDS.Tables("PP").Rows
				Dim rowText As String = ""
				Dim checkDate As Date = Nothing

				'create the item row
				rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("BankAccountNumber")), 11)	'Account #
				rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("CheckNumber")), 10)	'Check #
				rowText = rowText & PadValueMoney(xNullFunctions.decNull(dr("Amount")), 11)	'Amt
				checkDate = xNullFunctions.dNull(dr("CheckDate"))
				rowText = rowText & xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & CType(checkDate.Year, String)	'Date
				rowText = rowText & PadValue(xNullFunctions.sNull(dr("PayeeName")), 20)	'Name
				' A space instead of V keeps unvoided lines at the same width.
				rowText = rowText & IIf(xNullFunctions.bNull(dr("Voided")), "V", " ")	'Void
				rowText = rowText & "DR"	'filler

				sw.WriteLine(rowText)

				'put the flag in the DB that these were archived.
				update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
			Next

			If update.Count > 0 Then
				If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
			End If
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally

		End Try
		Return True

	End Function
	''' <summary>
	''' Writes comma-separated lines of raw values with only the name truncated; the fields are the
	''' literal 62, void code, account, check number, amount, date and payee.
	''' </summary>
	Private Function BuildFileACB(ByRef sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
		Try
			Dim update As New ArrayList
			For Each dr As DataRow In mDS.Tables("PP").Rows
				Dim rowText As String = ""
				Dim checkDate As Date = Nothing

				'Record Type.
				rowText = rowText & "62,"	'Record Type.

				'Void Code.
				rowText = rowText & IIf(xNullFunctions.bNull(dr("Voided")), "V", "") & ","

				'Account.
				rowText = rowText & xNullFunctions.sNull(dr("BankAccountNumber")) & ","	'Account #

				'Check Number.
				rowText = rowText & xNullFunctions.sNull(dr("CheckNumber")) & ","	'Check #

				'Check Total.
				rowText = rowText & FormatNumber(xNullFunctions.decNull(dr("Amount")), 2, GroupDigits:=TriState.False) & ","	'Amt

				'Check Date.
				checkDate = xNullFunctions.dNull(dr("CheckDate"))
				' The date is written year first here, unlike the month-first layouts above.
				rowText = rowText & xNullFunctions.Ensure2DigitYear(checkDate.Year) & xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & ","	'Date

				'Check Payee.
				rowText = rowText & Trunc(xNullFunctions.sNull(dr("PayeeName")), 256)		'Name

				sw.WriteLine(rowText)

				'put the flag in the DB that these were archived.
				update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
			Next

            If update.Count > 0 Then
				If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
			End If
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally

		End Try
		Return True
	End Function

	''' <summary>
	''' Writes fixed-width item lines ending in T, plus a control line ending in X after each run of
	''' rows sharing account, branch and check date.
	''' </summary>
	Private Function BuildFileUnionBank(ByRef sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
		Try
			Dim update As New ArrayList
			Dim cTotal As Decimal = 0
			Dim count As Integer = 0
			Dim CurAccount As String = ""
			Dim CurBranch As String = ""
			Dim lastDate As New Date(2000, 1, 1)
			'use an array to allow sorting of the data.
			Dim filtered() As DataRow = mDS.Tables("PP").Select("", "BankAccountNumber, CheckDate")
			For Each dr As DataRow In filtered
				' A change in account, branch or date closes the previous group; branch is not
				' part of the sort order.
				If (CurAccount <> xNullFunctions.sNull(dr("BankAccountNumber")) Or CurBranch <> xNullFunctions.sNull(dr("BranchIdentifier"))) Or lastDate <> xNullFunctions.dNull(dr("CheckDate")) Then
					' A group made only of voided rows has a count of 0, so no control line is
					' written for it.
					If count > 0 Then
						AddUnionControlRecord(sw, CurAccount, CurBranch, count, cTotal)
						count = 0
						cTotal = 0
					End If
				End If
				lastDate = xNullFunctions.dNull(dr("CheckDate"))
				CurAccount = xNullFunctions.sNull(dr("BankAccountNumber"))
				CurBranch = xNullFunctions.sNull(dr("BranchIdentifier"))
				Dim rowText As String = ""
				Dim checkDate As Date

				'create the item row
				rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("BankAccountNumber")), 10)	'Account #
				rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("CheckNumber")), 10)	'Check #
				checkDate = xNullFunctions.dNull(dr("CheckDate"))
				rowText = rowText & xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & xNullFunctions.Ensure2DigitYear(checkDate.Year)	'Date
				' A voided row writes a zero amount and is left out of the group's count and
				' total.
				If xNullFunctions.bNull(dr("Voided")) Then
					rowText = rowText & PadValueLeft(FormatNumber(0, 2).Replace(".", ""), 10)
				Else
					' Example: 1234.5 formats as 1,234.50 under a culture with comma grouping and
					' period decimals, and becomes 123450 once the period and comma are removed.
					rowText = rowText & PadValueLeft(FormatNumber(xNullFunctions.decNull(dr("Amount")), 2).Replace(".", "").Replace(",", ""), 10)	'Amt
					cTotal = cTotal + xNullFunctions.decNull(dr("Amount"))
					count = count + 1
				End If
				rowText = rowText & "  "
				rowText = rowText & IIf(xNullFunctions.bNull(dr("Voided")), "1", "0")	'Void
				rowText = rowText & "T"

				sw.WriteLine(rowText)

				'put the flag in the DB that these were archived.
				update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
			Next
			' Closes the last group, since the loop writes a control line only when the next row
			' starts a new group.
			If count > 0 Then
				AddUnionControlRecord(sw, CurAccount, CurBranch, count, cTotal)
			End If

            If update.Count > 0 Then
				If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
			End If
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally

		End Try
		Return True
	End Function

	''' <summary>
	''' Builds the control line from account, branch, item count, today's date and the group total,
	''' formatted the same way as item amounts.
	''' </summary>
	Private Sub AddUnionControlRecord(ByRef sw As IO.StreamWriter, accountnumber As String, branch As String, totalitems As Integer, totalamount As Decimal)
		Try
			Dim rowText As String = ""
			rowText = PadValueLeft(accountnumber, 10)
			rowText = rowText & PadValueLeft(branch, 4)
			rowText = rowText & PadValueLeft(totalitems, 6)
			' The control line carries today's date, not the check date that defined the group.
			Dim controlDate As Date = Date.Today
			rowText = rowText & xNullFunctions.Ensure2Digits(controlDate.Month) & xNullFunctions.Ensure2Digits(controlDate.Day) & xNullFunctions.Ensure2DigitYear(controlDate.Year)	'Date
			rowText = rowText & PadValueLeft(FormatNumber(totalamount, 2).Replace(".", "").Replace(",", ""), 10)	'Amt
			rowText = rowText & "   "
			rowText = rowText & "X"
			sw.WriteLine(rowText)
		Catch
			Throw
		End Try
	End Sub
    ''' <summary>
    ''' Writes one fixed-width line per payment, sorted by account and check date, with no header or
    ''' trailer lines.
    ''' </summary>
    Private Function BuildFileTruistBank(ByRef sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
        Try
            Dim update As New ArrayList
            Dim cTotal As Decimal = 0
            Dim count As Integer = 0
            'use an array to allow sorting of the data.
            Dim filtered() As DataRow = mDS.Tables("PP").Select("", "BankAccountNumber, CheckDate")
            For Each dr As DataRow In filtered
                Dim rowText As String = ""
                Dim checkDate As Date

                'create the item row
                rowText = rowText & IIf(xNullFunctions.bNull(dr("Voided")), "V", "C")
                rowText = rowText & PadValueRight(xNullFunctions.sNull(dr("BankAccountNumber")), 13)
                rowText = rowText & PadValueRight(xNullFunctions.sNull(dr("CheckNumber")), 10)
                If xNullFunctions.bNull(dr("Voided")) Then
                    rowText = rowText & PadValueLeft(FormatNumber(0, 2).Replace(".", ""), 10)
                Else
                    rowText = rowText & PadValueLeft(FormatNumber(xNullFunctions.decNull(dr("Amount")), 2).Replace(".", "").Replace(",", ""), 10)
                    cTotal = cTotal + xNullFunctions.decNull(dr("Amount"))
                    count = count + 1
                End If
                checkDate = xNullFunctions.dNull(dr("CheckDate"))
                rowText = rowText & xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day) & xNullFunctions.Ensure2DigitYear(checkDate.Year)	'Date
                ' An empty payee adds nothing, so such lines are shorter than those with a payee.
                rowText = rowText & IIf(xNullFunctions.sNull(dr("PayeeName")) <> "", PadValueLeft(xNullFunctions.sNull(dr("PayeeName")), 80), "")

                sw.WriteLine(rowText)

                'put the flag in the DB that these were archived.
                update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
            Next

            If update.Count > 0 Then
                If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally

        End Try
        Return True
    End Function
    ''' <summary>
    ''' Writes fixed-width lines sorted by account and check date, with the amount in cents and the
    ''' date year first.
    ''' </summary>
    Private Function BuildFileBankUnited(ByRef sw As IO.StreamWriter, ByRef LocalDT As Data, ByRef erMsg As String) As Boolean
        Try
            Dim update As New ArrayList
            Dim cTotal As Decimal = 0
            Dim count As Integer = 0
            'use an array to allow sorting of the data.
            Dim filtered() As DataRow = mDS.Tables("PP").Select("", "BankAccountNumber, CheckDate")
            For Each dr As DataRow In filtered
                Dim rowText As String = ""
                Dim checkDate As Date

                'create the item row
                rowText = rowText & "62"
                rowText = rowText & IIf(xNullFunctions.bNull(dr("Voided")), "V", " ")
                rowText = rowText & PadValue("", 19)
                rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("BankAccountNumber")), 10)
                rowText = rowText & PadValueLeft(xNullFunctions.sNull(dr("CheckNumber")), 15)
                If xNullFunctions.bNull(dr("Voided")) Then
                    rowText = rowText & PadValueLeft("0", 13)
                Else
                    ' Example: 12.34 times 100 is 1234, written as 1234 with no decimal point.
                    Dim tmp As Decimal = xNullFunctions.decNull(dr("Amount")) * 100
                    rowText = rowText & PadValueLeft(tmp.ToString("F0"), 13)
                    cTotal = cTotal + xNullFunctions.decNull(dr("Amount"))
                    count = count + 1
                End If
                checkDate = xNullFunctions.dNull(dr("CheckDate"))
                ' The date is written year, month, day.
                rowText = rowText & xNullFunctions.Ensure2DigitYear(checkDate.Year) & xNullFunctions.Ensure2Digits(checkDate.Month) & xNullFunctions.Ensure2Digits(checkDate.Day)	'Date
                rowText = rowText & PadValue(xNullFunctions.sNull(dr("PayeeName")), 80)

                sw.WriteLine(rowText)

                'put the flag in the DB that these were archived.
                update.Add("EXEC SavePosPayItem " & xNullFunctions.iNull(dr("PaymentID")) & "," & xNullFunctions.iNull(mPPFileID, 1))
            Next

            If update.Count > 0 Then
                If Not LocalDT.ExecuteMultiple(update, erMsg) Then Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally

        End Try
        Return True
    End Function

End Class
