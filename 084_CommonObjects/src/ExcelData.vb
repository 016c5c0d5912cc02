Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection
Imports AlmeVo
Imports LoggingService

''' <summary>
''' Reads an import file into a DataSet. The constructor fixes the file type from the extension, and
''' GetDataSet dispatches on it.
''' </summary>
Public Class ExcelData
    Private Enum ImportFileTypes
        Excel
        CSV
        Text
    End Enum

    Private mConnString As String = ""
    Private mFilePath As String = ""
    Private exCN As OleDbConnection
    Private exDA As OleDbDataAdapter
    Private SQL As String = ""
    Private mImportType As ImportFileTypes = ImportFileTypes.Excel
    Private mFirstRowIsColumnHeaders As Boolean = False

    ''' <summary>
    '''     Initializes a new instance of the <see cref="ExcelData"/> class.
    ''' </summary>
    ''' <param name="FilePath">The file path.</param>
    Public Sub New(ByVal FilePath As String)
        'Initialize the path
        mFilePath = FilePath

        'Check the file extension so we know what type of file we have
        Dim f As IO.FileInfo = New IO.FileInfo(mFilePath)
        ' The case of the extension does not matter. Any extension that is not listed is read as
        ' plain text.
        Select Case f.Extension.Trim.ToLower
            Case ".xls", ".xlsx"
                mImportType = ImportFileTypes.Excel
            Case ".csv"
                mImportType = ImportFileTypes.CSV
            Case ".txt"
                mImportType = ImportFileTypes.Text
            Case Else
                mImportType = ImportFileTypes.Text
        End Select
    End Sub

    ''' <summary>
    '''     Determines the ACE version.
    ''' </summary>
    ''' <param name="ace">The ace.</param>
    ''' <param name="jet">The jet.</param>
    Private Sub DetermineACEVersion(ByRef ace As String, ByRef jet As String)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import", New Object() {ace, jet}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew

        Try
            Try
                ' Lists the OLE DB providers registered on this machine; SOURCES_NAME holds each
                ' provider's programmatic name.
                Dim tabl As OleDbDataReader = OleDbEnumerator.GetRootEnumerator()
                Dim list As List(Of String) = New List(Of String)

                While tabl.Read()
                    For i As Int32 = 0 To tabl.FieldCount - 1
                        If tabl.GetName(i) = "SOURCES_NAME" Then
                            list.Add(tabl.GetValue(i).ToString())
                        End If
                    Next
                End While

                tabl.Close()

                ' A later match overwrites an earlier one, so the last listed provider of each
                ' kind wins.
                For Each prov As String In list

                    If prov.Trim().ToLower().Contains("ace.oledb") Then
                        ace = prov
                    ElseIf prov.Trim().ToLower().Contains("microsoft.jet") Then
                        jet = prov
                    End If
                Next
            Catch ex As Exception

                'Just use the defaults
            End Try
        Catch fault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            ' Runs even on the early Return paths, so elapsed time is always logged.
            watch.Stop()
            Call MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Sub

    ''' <summary>
    '''     Builds the conn string.
    ''' </summary>
    Private Sub BuildConnString()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import", False)
        Dim watch As Stopwatch = Stopwatch.StartNew

        Try
            Try

                Dim ACE_12 As String = "Microsoft.ACE.OLEDB.12.0"
                Dim JET As String = "Microsoft.Jet.OLEDB.4.0"
                ' Both defaults are passed ByRef and stay unchanged unless an installed provider
                ' matches.
                DetermineACEVersion(ACE_12, JET)

                'Initialize file info object with file path
                Dim fileInfo As IO.FileInfo = New IO.FileInfo(mFilePath)

                'Initialize prov variable
                Dim prov As String = If(Environment.Is64BitProcess, ACE_12, JET)

                'Initialize our intermediate connection string variable
                If (fileInfo.Extension.Trim().ToLower() = ".xls") Then

                    'Build an Excel 8.0 connection string
                    mConnString = "Provider=" & prov & ";Data Source=" & mFilePath &
                                  ";Extended Properties=""Excel 8.0;HDR=NO;IMEX=1"";Persist Security" & " Info=False"
                Else

                    'Build an Excel 12 connection string
                    If (fileInfo.Extension.Trim().ToLower() = ".xlsx") Then
                        ' .xlsx always uses the ACE provider, whatever the process bitness,
                        ' because Jet cannot read that format.
                        mConnString = "Provider=" & ACE_12 & ";Data Source=" & mFilePath &
                                      ";Extended Properties=""Excel 12.0 Xml;HDR=NO;IMEX=1"";Persist Security" & " Info=False"
                    End If
                End If
            Catch ex As Exception
                ' Errors here are shown to the user and swallowed, so mConnString can stay empty.
                ' It also stays empty for any extension other than .xls and .xlsx.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Catch fault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            watch.Stop()
            Call MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Sub

    ''' <summary>
    '''     Gets the data set.
    ''' </summary>
    ''' <param name="DS">The ds.</param>
    ''' <param name="erMsg">The er MSG.</param>
    ''' <returns><c>true</c> if XXXX, <c>false</c> otherwise.</returns>
    Public Function GetDataSet(ByRef DS As DataSet, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import",
                               New Object() {DS, erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew

        Try

            'Initialize BoolReturn.
            Dim boolReturn As Boolean

            'Check what type of file we have and make the call accordingly
            Select Case mImportType
                Case ImportFileTypes.Excel
                    boolReturn = GetExcelDataManaged(DS, erMsg)
                Case ImportFileTypes.CSV
                    'Message to the user -- since csv files cannot have more than one worksheet per file.
                    erMsg = ".csv file type not currently supported, " & "please convert the .csv to an excel file."
                    boolReturn = False
                Case ImportFileTypes.Text
                    boolReturn = GetTextDataSet(DS, erMsg)
            End Select

            ' erMsg is set only on a False result.
            Return boolReturn
        Catch fault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            watch.Stop()
            Call MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

    ''' <summary>
    '''     Gets the excel data set.
    ''' </summary>
    ''' <param name="exDS">The edge DS.</param>
    ''' <param name="erMsg">The er MSG.</param>
    ''' <returns><c>true</c> if XXXX, <c>false</c> otherwise.</returns>
    <Obsolete("This method is deprecated and will be removed on future iterations, use GetExcelDataManaged method instead.")>
    Private Function GetExcelDataSet(ByRef exDS As DataSet, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import",
                               New Object() {exDS, erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew

        Try
            Try
                If Not File.Exists(mFilePath) Then
                    erMsg = "The file cannot be found, please verify the excel document path."
                    Return False
                End If

                'Initialize Connstring and set field vars
                BuildConnString()
                exCN = New OleDbConnection(mConnString)
                exDA = New OleDbDataAdapter("", exCN)

                'Open ExCN
                exCN.Open()

                'Get Table Info
                Dim Table_Query As String = ""
                ' The fourth restriction filters the schema rows by table type.
                For Each r As DataRow In exCN.GetOleDbSchemaTable(OleDbSchemaGuid.Tables,
                                                                  New Object() {Nothing, Nothing,
                                                                                Nothing, "Table"}).Rows
                    ' Brackets let sheet names containing spaces or "$" be used in the query. Each
                    ' sheet fills a DataTable named after TABLE_NAME.
                    Table_Query = ("SELECT * FROM [" & (xNullFunctions.sNull(r("TABLE_NAME"), 0, True) & "]"))
                    exDA.SelectCommand.CommandText = Table_Query
                    exDA.Fill(exDS, xNullFunctions.sNull(r("TABLE_NAME"), 0, True))
                Next

                'Close ExCN
                If exCN.State <> ConnectionState.Closed Then exCN.Close()
            Catch ex As Exception
                erMsg = ex.Message
                ' exCN is Nothing if the failure happened before the connection was created.
                If Not (exCN Is Nothing) AndAlso exCN.State <> ConnectionState.Closed Then exCN.Close()
                Return False
            End Try

            Return True
        Catch fault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            watch.Stop()
            Call MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

    ''' <summary>
    '''     Gets the excel data managed.
    ''' </summary>
    ''' <param name="exDS">The edge DS.</param>
    ''' <param name="erMsg">The er MSG.</param>
    ''' <returns><c>true</c> if XXXX, <c>false</c> otherwise.</returns>
    Private Function GetExcelDataManaged(ByRef exDS As DataSet, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import",
                               New Object() {exDS, erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew

        Try
            ' Expected failures become False plus erMsg here. Only exceptions from outside this
            ' inner block reach the outer catch, which logs and rethrows.
            Try

                'Verify the file before we get started.
                If Not File.Exists(mFilePath) Then
                    erMsg = "The file cannot be found, please verify the Excel document path."
                    Return False
                End If

                'Create a new dataset to fill
                exDS = New DataSet

                'Open a filestream based on the file path passed in to the class
                Using exStream As FileStream = File.Open(mFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                    'Create a reader based on the file stream above
                    Using exReader As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(exStream, Nothing)

                        ' One DataTable per worksheet, named after the sheet, in workbook order.
                        ' The first row is stored as data like every other row. A sheet with no
                        ' rows still adds a table with no columns.
                        Do
                            'Declare a new DataTable to hold the data.
                            Dim t As DataTable = New DataTable(exReader.Name)

                            'Initialize a placeholder to track if we've added our heading or not
                            Dim headersAdded As Boolean = False

                            'Loop through the document and fill our dataset and tables.
                            While exReader.Read()

                                'Create columns if the headers have not been added yet.
                                If headersAdded Then GoTo SkipAdd

                                'Begin the default case add column option.
                                For i As Int32 = 0 To exReader.FieldCount - 1
                                    ' The column count is fixed by the first row read on each
                                    ' sheet, named Column1 to ColumnN and typed Object. A later
                                    ' row wider than this makes r(j) throw, which the catch below
                                    ' turns into False.
                                    t.Columns.Add(("Column" & (i + 1).ToString()), GetType(Object))
                                Next

                                'Initialize the header bool.
                                headersAdded = True

                                'This is just a label to tell the routine not to add the columns again and mark the
                                'location in the loop to begin populating the table rows.
SkipAdd:

                                Dim r As DataRow = t.NewRow

                                For j As Int32 = 0 To exReader.FieldCount - 1
                                    ' An empty cell comes back as Nothing and is stored as DBNull
                                    ' so the row can accept it.
                                    Dim val As Object = exReader.GetValue(j)
                                    If val Is Nothing Then
                                        r(j) = DBNull.Value
                                    ElseIf TypeOf val Is DateTime Then
                                        ' Dates become short text with a two-digit year, so the
                                        ' time of day is dropped and callers must parse the column
                                        ' back as a string. Any other non-null value keeps the
                                        ' type the reader returned.
                                        r(j) = CDate(val).ToString("MM/dd/yy")
                                    Else
                                        r(j) = val
                                    End If
                                Next

                                t.Rows.Add(r)
                            End While

                            'Add the table to the dataset.
                            'This will loop again if there is another worksheet.
                            exDS.Tables.Add(t)
                        Loop While exReader.NextResult

                    End Using
                End Using

                ' exDS was replaced with a new DataSet before reading, so on failure the caller
                ' gets a partly filled set along with erMsg.
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch fault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            watch.Stop()
            Call MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

    ''' <summary>
    '''     Gets the text data set.
    ''' </summary>
    ''' <param name="DS">The ds.</param>
    ''' <param name="erMsg">The er MSG.</param>
    ''' <returns><c>true</c> if XXXX, <c>false</c> otherwise.</returns>
    Private Function GetTextDataSet(ByRef DS As DataSet, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import",
                               New Object() {DS, erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew

        Try
            Try

                'Verify the file first.
                If Not File.Exists(mFilePath) Then
                    erMsg = "The file cannot be found, please verify the document path."
                    Return False
                End If

                'Initialize the File and Stream Reader variables.
                Using fs As FileStream = New FileStream(mFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Using sw As StreamReader = New StreamReader(fs)

                        'Create a new table with one string column holding each line of the file.
                        Dim t As DataTable = New DataTable
                        ' Each line lands whole in this single column; no field splitting is done.
                        t.Columns.Add("Data", GetType(String))

                        'Read each line from the text file and add it to the table.
                        Do While sw.EndOfStream = False

                            Dim lineRow As DataRow = t.NewRow
                            'Read the value from the line in the text file
                            lineRow("Data") = xNullFunctions.sNull(sw.ReadLine(), 0, True)

                            'Replace any null characters in the line with spaces.
                            Dim valueArray As Char() = xNullFunctions.sNull(lineRow("Data"), 0, True).ToCharArray

                            Dim addString As String = ""
                            For Each c As Char In valueArray
                                ' NUL characters become spaces, so line length is unchanged; "AB"
                                ' & NUL & "C" becomes "AB C".
                                If (c = ControlChars.NullChar) Then
                                    addString = addString & " "
                                Else
                                    addString = addString & c.ToString
                                End If
                            Next
                            lineRow("Data") = addString
                            t.Rows.Add(lineRow)
                        Loop

                        ' Marks the rows as Unchanged so the DataSet reports no pending changes
                        ' after loading.
                        t.AcceptChanges()
                        ' DS is replaced only after the whole file is read, so on failure the
                        ' caller's DataSet is left as it was. The unnamed table is given the
                        ' default name "Table1" when added.
                        DS = New DataSet
                        DS.Tables.Add(t)
                    End Using
                End Using
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch fault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            watch.Stop()
            Call MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

    ''' <summary>
    '''     Initializes the first column to be headers.
    ''' </summary>
    ''' <value><c>true</c> if get first row is header; otherwise, <c>false</c>.</value>
    Public Property FirstRowIsHeader() As Boolean
        Get
            ' This flag is read only by GetCSVDataSet.
            Return mFirstRowIsColumnHeaders
        End Get
        Set(ByVal value As Boolean)
            mFirstRowIsColumnHeaders = value
        End Set
    End Property

    ''' <summary>
    '''     Gets the CSV data set.
    ''' </summary>
    ''' <param name="ds">The ds.</param>
    ''' <param name="erMsg">The er MSG.</param>
    ''' <returns><c>true</c> if XXXX, <c>false</c> otherwise.</returns>
    Private Function GetCSVDataSet(ByRef ds As DataSet, erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import",
                               New Object() {ds, erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew

        Try
            Try
                'Declare variables, create line array
                Dim lineArr As String() = IO.File.ReadAllLines(mFilePath)

                'Create a new dataset 
                ds = New DataSet

                'Get the column values and amount
                Dim tempHeadersArr As String() = lineArr(0).Split(","c)
                ' The first line fixes the column count. Extra fields on later lines are dropped,
                ' and a shorter line throws.
                Dim columnAmount As Int32 = tempHeadersArr.GetLength(0)

                'Create the table to populate
                Dim t As DataTable = New DataTable("Data")

                'Populate column names based on if there are column headers or not in the table
                If mFirstRowIsColumnHeaders Then
                    'Add the columns using the first rows column headers
                    For i As Int32 = 0 To columnAmount - 1
                        ' Header text becomes the column name, so a duplicate header throws and
                        ' the method returns False.
                        t.Columns.Add(tempHeadersArr(i), GetType(String))
                    Next
                Else
                    'Just add column headers with generic names
                    For i As Int32 = 0 To columnAmount - 1
                        ' These names start at Column0, while the Excel path starts at Column1.
                        t.Columns.Add(("Column" & i.ToString), GetType(String))
                    Next
                End If

                'Loop the array starting where the column headers are determined.
                For line As Int32 = CInt(IIf(mFirstRowIsColumnHeaders, 1, 0)) _
                    To lineArr.Length - 1

                    Dim row As DataRow = t.NewRow
                    ' The split is on every comma, including any inside quotes.
                    Dim cols As String() = lineArr(line).Split(","c)

                    For ic As Int32 = 0 To columnAmount - 1
                        row(ic) = cols(ic)
                    Next
                    t.Rows.Add(row)
                Next

                ds.Tables.Add(t)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch fault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            watch.Stop()
            Call MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function
End Class
