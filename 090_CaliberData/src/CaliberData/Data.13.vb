' Gets the list of upgrade files from the server, reads and writes named settings through stored
' procedures, keeps an encrypted kill flag, changes the current user's password and passes account
' requests through to the web service; small data classes and lookup classes follow.
' GetServerUpdateFiles chooses its source from mSettings.ConnectionType. It tries a direct OleDb
' query first, then checks the binary service, and uses the web service ws whenever tryWS is still
' True. Setting writes go through LoadSettingParams into ExecuteSP, and setting reads go through
' SelectScalarString. SetKillSetting and GetKillSetting build the same Rijndael key from
' gBrandName, so a value written by one decrypts in the other.
Imports System.Data.SqlClient
Imports System.Net
Imports System.IO
Imports Newtonsoft.Json
Imports AlmeVo
Imports SharedObjects
Imports LoggingService

Namespace CaliberData

    Partial Public Class Data
        Implements IDisposable

        '*****************************************************************************************
        'DATA OBJECT (For Direct Database Access and Populating Common DataSets)
        '*****************************************************************************************
#Region "Constructor / Deconstructor / Dispose"

#End Region

        ''' <summary>
        ''' DirectDB is an alias with the same underlying value as Direct, so the two compare equal
        ''' and are interchangeable in Select Case or comparisons.
        ''' </summary>
        Public Enum CurrentConnectionTypes
            NoConnection
            WebService
            Direct
            BinaryService
            DirectDB = Direct ' the name the main form's status glyph reads
        End Enum

        Public Delegate Sub GLEntriesPostedEventHandler(ByVal AccountID As Integer, ByVal Amount As Decimal)
        Public Delegate Sub GotConnectionTypeEventHandler(ByVal cnType As Data.CurrentConnectionTypes)


#Region "Data Object Methods"
        '*****************************************************************************************
        'DATA OBJECT METHODS
        '*****************************************************************************************

#Region "Begin/End Transaction, Execute SQL"

#End Region

#Region "Get, Insert, Update, Delete"

#End Region

#Region "Retrieve DataSets"

#End Region

#Region "Update Methods"
        '*****************************************************************************************
        'METHODS FOR UPDATING
        '*****************************************************************************************

        '---------------------------------
        'UPDATE THE SERVER UPDATE FILES
        '---------------------------------
        ''' <summary>
        ''' Return the version numbers and relative urls to all upgrade files live on the server
        ''' </summary>
        ''' <param name="listServerFiles"></param>
        ''' <param name="eMsg"></param>
        ''' <returns></returns>
        Public Function GetServerUpdateFiles(ByRef listServerFiles As List(Of FileVersionPair), ByRef UpdateFolderURL As String, ByRef eMsg As String) As Boolean
            ' The outer Try catches anything the inner handlers do not, such as a failing web
            ' service call; it logs the SQL text and returns False with the exception's message in
            ' eMsg.
            Try

                ' tryWS starts True, so every path that does not load rows directly falls through
                ' to the web service. Only a direct query that returns at least one row clears it.
                Dim tryWS As Boolean = True
                Dim FileData As New DataSet
                Dim success As Boolean = False
                listServerFiles = New List(Of FileVersionPair)
                ' eMsg is preset to the failure text so every unsuccessful exit carries a message.
                ' It is cleared only after rows are loaded.
                eMsg = "Unable to get update files from the server"
                SQL = "SELECT ID, Filename, RelativePath, FileVersion FROM UpgradeFiles ORDER BY Filename"
                ' The direct query never sets a folder URL, so after a direct success
                ' UpdateFolderURL stays empty; only the web service path fills it.
                UpdateFolderURL = ""

                ' Both DB and DBPrimary query the UpgradeFiles table directly. All other
                ' connection types skip this block.
                If (mSettings.ConnectionType = Enums.ConnectionTypes.DB Or mSettings.ConnectionType = Enums.ConnectionTypes.DBPrimary) Then
                    'If Direct Connection, then query the database file table.  Otherwise, fall-through to Web Service
                    Dim sqlConn As New OleDb.OleDbConnection(ConnectionString)
                    ' The adapter is created with empty command text; the real SQL is assigned
                    ' only after the connection test passes. If the test fails, tryWS stays True.
                    Dim sAdapter As New OleDb.OleDbDataAdapter("", sqlConn)
                    If TestConnection(sqlConn, False) Then
                        Try
                            sAdapter.SelectCommand.CommandText = SQL
                            sAdapter.Fill(FileData, "UpdateFiles")

                            ' A missing or empty UpdateFiles table leaves tryWS True, so an empty
                            ' direct result also falls back to the web service.
                            If Not (FileData.Tables("UpdateFiles") Is Nothing) AndAlso FileData.Tables("UpdateFiles").Rows.Count > 0 Then
                                tryWS = False
                                success = True
                                eMsg = ""
                                For Each dr As DataRow In FileData.Tables("UpdateFiles").Rows
                                    listServerFiles.Add(New FileVersionPair(xNullFunctions.iNull(dr("ID"), 0, True), xNullFunctions.sNull(dr("RelativePath"), 0, True), xNullFunctions.sNull(dr("Filename"), 0, True), xNullFunctions.sNull(dr("FileVersion"), 0, True)))
                                Next
                            End If
                        Catch ex As Exception
                            _logger _
                                .ForContext("Data Access Exception", Reflection.MethodBase.GetCurrentMethod().Name) _
                                .Error(ex, SQL)
                            ' On a query error, any rows already added are dropped and the flags
                            ' are reset, so the web service path starts from an empty list.
                            listServerFiles.Clear()
                            success = False
                            eMsg = "Unable to get update files from the server"
                            tryWS = True
                        End Try
                    End If
                    ' The adapter and connection are disposed whether or not the connection test
                    ' passed.
                    sAdapter.Dispose()
                    sqlConn.Dispose()
                End If

                ' Dont allow failover in Direct Connection app
                If (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryService Or mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServicePrimary) Then
                    ' For binary connection types, a failed test with BinaryServicePrimary falls
                    ' over to the web service, while plain BinaryService returns False at once. A
                    ' passing test leaves tryWS unchanged.
                    If Not TestBinaryConnection() Then
                        _logger _
                            .ForContext("Data Access Exception", Reflection.MethodBase.GetCurrentMethod().Name) _
                            .Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})",
                                        mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServicePrimary) Then
                            tryWS = True
                        Else
                            eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If

                ' Reached with tryWS True for web-service types, for DB types whose direct query
                ' failed or returned no rows, and for binary types unless plain BinaryService
                ' failed its test.
                If tryWS Then
                    'If Web Service
                    ws.Timeout = -1
                    ' If the call returns False, or the table it fills has no rows, success stays
                    ' False and eMsg keeps the preset failure text.
                    If ws.GetServerUpdateFiles(FileData, UpdateFolderURL) Then
                        If Not (FileData.Tables("UpdateFiles") Is Nothing) AndAlso FileData.Tables("UpdateFiles").Rows.Count > 0 Then
                            success = True
                            eMsg = ""
                            For Each dr As DataRow In FileData.Tables("UpdateFiles").Rows
                                listServerFiles.Add(New FileVersionPair(xNullFunctions.iNull(dr("ID"), 0, True), xNullFunctions.sNull(dr("RelativePath"), 0, True), xNullFunctions.sNull(dr("Filename"), 0, True), xNullFunctions.sNull(dr("FileVersion"), 0, True)))
                            Next

                            ' When the service supplies no folder URL, one is derived from the
                            ' service URL. Two known host names map to fixed update folders. Any
                            ' other URL is lowercased and has wscaliber.asmx replaced by
                            ' upgrades/, so ".../wscaliber.asmx" becomes ".../upgrades/". A URL
                            ' without that page name is returned only lowercased.
                            If UpdateFolderURL = "" And ws.Url.ToLower().Contains("primary.serverone.example") Then
                                UpdateFolderURL = "http://primary.serverone.example/update/"
                            ElseIf UpdateFolderURL = "" And ws.Url.ToLower().Contains("secondary.servertwo.example") Then
                                UpdateFolderURL = "http://secondary.servertwo.example/update/"
                            ElseIf UpdateFolderURL = "" Then ' could be upgraftwizard or something?  Just a saftey catch
                                UpdateFolderURL = ws.Url.ToLower().Replace("wscaliber.asmx", "upgrades/")
                            ElseIf UpdateFolderURL <> "" Then 'if update url is not blank and doesn't end in a slash, then add a slash
                                ' A supplied folder URL always ends up with a trailing slash:
                                ' ".../update" becomes ".../update/", and ".../update/" is left as
                                ' it is.
                                If Not UpdateFolderURL.EndsWith("/") Then
                                    UpdateFolderURL += "/"
                                End If
                            End If
                        End If

                    End If
                End If

                ' FileData is disposed after its rows have been copied into listServerFiles, so
                ' callers see only the list.
                FileData.Dispose()
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
                Return success

            Catch ex As Exception
                _logger _
                    .ForContext("Data Access Exception", Reflection.MethodBase.GetCurrentMethod().Name) _
                    .Error(ex, SQL)
                ' Rows added before the exception remain in listServerFiles; only the return value
                ' and eMsg signal the failure.
                eMsg = ex.Message
                Return False
            End Try
        End Function
#End Region

        ''' <summary>
        ''' Builds two VarChar(255) parameters. The setting name is always an input. The value is an
        ''' output when isGet is True and an input otherwise; every caller shown passes False.
        ''' </summary>
        Private Function LoadSettingParams(ByVal sName As String, ByVal sVal As String, ByVal isGet As Boolean) As OleDb.OleDbParameter()
            Dim al As New ArrayList
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sName, "@SettingName", ParameterDirection.Input, 255))
            ' IIf returns Object, so its result is converted back to ParameterDirection before it
            ' is passed to BuildParam.
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sVal, "@SettingValue", CType(IIf(isGet, ParameterDirection.Output, ParameterDirection.Input), ParameterDirection), 255))
            ' Passing the element type to ToArray produces a typed OleDbParameter array instead of
            ' an Object array.
            Return CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
        End Function

        ''' <summary>
        ''' Returns ExecuteSP's own result; any exception becomes erMsg and False.
        ''' </summary>
        Public Function SetSetting(ByVal sName As String, ByVal sVal As String, ByRef erMsg As String) As Boolean
            Try
                Dim p() As OleDb.OleDbParameter = LoadSettingParams(sName, sVal, False)
                Return ExecuteSP("SetSettingValue", p, erMsg)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End Function

        Public Function GetSettingValue(ByVal sName As String, ByRef sVal As String, ByRef erMsg As String) As Boolean
            Try
                ' The name is formatted by xNullFunctions.sNull and appended to the procedure name
                ' as command text, rather than sent as a parameter as SetSetting does.
                If (Not SelectScalarString("GetSettingValue " & xNullFunctions.sNull(sName, 1, True), sVal, erMsg)) Then
                    Return False
                End If
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>SetSetting for callers that do not read the reason a save failed.</summary>
        Public Function SetSetting(ByVal sName As String, ByVal sVal As String) As Boolean
            Dim erMsg As String = ""
            Return SetSetting(sName, sVal, erMsg)
        End Function

        ''' <summary>GetSettingValue for callers that do not read the reason a read failed.</summary>
        Public Function GetSettingValue(ByVal sName As String, ByRef sVal As String) As Boolean
            Dim erMsg As String = ""
            Return GetSettingValue(sName, sVal, erMsg)
        End Function

        ' Setting names meant to be marked for deletion upon release of the updated application
        ' can go here.
        Public Function SetKillSetting(ByRef erMsg As String) As Boolean
            Try
                ' The provider and the brand-name key must match those in GetKillSetting;
                ' otherwise the stored value will not decrypt to KilledValueSetting.
                Dim sym As New Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, True)
                Dim keyData As New Encryption.Data(AlmeVo.Globals.gBrandName)
                Dim encrypted As New Encryption.Data
                encrypted.Text = KilledValueSetting
                encrypted = sym.Encrypt(encrypted, keyData)

                ' The ciphertext is stored as hex text because the value parameter is a VarChar.
                Dim encryptedValue As String = encrypted.Hex

                ' Add or update/delete setting in database
                Dim p() As OleDb.OleDbParameter = LoadSettingParams(KillValueSettingName, encryptedValue, False)
                Return ExecuteSP("SetSettingValue", p, erMsg)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End Function

        ' Determines whether the app should be killed by querying whether the kill setting was set in the database.
        Public Function IsKilled() As Boolean
            Dim isKilledBool As Boolean = False
            Dim erMsg As String = ""

            ' IsKilled's value only counts when the read succeeded; isKilledBool starts False
            ' because GetKillSetting only ever sets it to True.
            If GetKillSetting(isKilledBool, erMsg) = True Then
                Return isKilledBool
            Else
                ' It's better to let users get past the check if there's some database problem and accidentally indicate we want to kill them.
                ' This could have unintended consequences.
                Return False
            End If
        End Function

        ' Reads killed setting from the database and dencrypt it to determine if app should be killed.
        Private Function GetKillSetting(ByRef IsKilled As Boolean, ByRef erMsg As String) As Boolean
            ' Returns True whenever the read succeeds, even if the setting is absent. IsKilled is
            ' set only on a match and never reset, so the caller must pass in False.
            Try
                Dim settingEncryptedVal As String = ""

                ' Unlike GetSettingValue, this command text starts with EXEC.
                If (Not SelectScalarString("EXEC GetSettingValue " & xNullFunctions.sNull(KillValueSettingName, 1, True), settingEncryptedVal, erMsg)) Then
                    Return False
                End If

                Dim sym As New Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, True)
                Dim keyData As New Encryption.Data(AlmeVo.Globals.gBrandName)

                Dim encrypted As New Encryption.Data

                ' An empty stored value means the flag was never set: the method returns True and
                ' IsKilled stays unchanged.
                If settingEncryptedVal <> "" Then
                    encrypted.Hex = settingEncryptedVal
                    ' If decryption throws, the Catch returns False, and IsKilled then treats the
                    ' app as not killed.
                    encrypted = sym.Decrypt(encrypted, keyData)

                    If encrypted.Text = KilledValueSetting Then
                        IsKilled = True
                    End If
                End If
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End Function


        'TRIPWIRE: Temporary name until Tripwire is removed.
        Public Function UseNewAPProcess()
            ' The function is declared without an As clause, so it returns an Object holding a
            ' Boolean.
            Dim settingValue As String = ""
            Dim settingName As String = "EnableNewAPWorkflowSetup"
            Dim erMsg As String = ""
            ' The read result is ignored. If the read fails, settingValue stays empty and the
            ' comparison below yields False.
            GetSettingValue(settingName, settingValue, erMsg)
            ' When debugvar is set, the result is False whatever the stored setting says.
            If (debugvar) Then
                Return False
            Else
                ' The comparison ignores case, so "TRUE" or "True" enables the workflow; any other
                ' text, including empty, disables it.
                Return (settingValue.ToLower = "true")
            End If
        End Function

        Public Function ChangePassword(newPassword As String, ByRef erMsg As String) As Boolean
            Try
                ' Only UserTypes.None runs UpdatePassword. The other three listed types, and any
                ' unlisted type, reach Return True with nothing saved.
                Select Case SharedObjects.Globals.gUsr.UserType
                    Case Enums.UserTypes.None
                        Dim p() As OleDb.OleDbParameter = BuildSaveLoginParams(newPassword)
                        If Not ExecuteSP("UpdatePassword", p, erMsg) Then
                            Return False
                        Else
                            ' The in-memory password changes only after the stored procedure
                            ' succeeds, so a failed save leaves gUsr as it was.
                            SharedObjects.Globals.gUsr.Password = newPassword
                        End If
                    Case Enums.UserTypes.OwnerEmployee
                    Case Enums.UserTypes.Tenant
                    Case Enums.UserTypes.VendorContact
                End Select
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' The user is identified by gUsr.RefID and gUsr.UserType, and the new password is passed
        ''' through ENCRYPT64 before it is sent.
        ''' </summary>
        Private Function BuildSaveLoginParams(NewPassword As String) As OleDb.OleDbParameter()
            Dim al As New ArrayList
            'Update Password for User
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@RefID", ParameterDirection.Input, 0))
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.UserType, "@UserType", ParameterDirection.Input, 0))
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, SharedObjects.Functions.ENCRYPT64(NewPassword), "@NewPassword", ParameterDirection.Input, 0))
            Return CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
        End Function

        ''' <summary>
        ''' Settings are cleared only when disposing is True. disposedValue is set on every call, so
        ''' later calls do nothing.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    'clear strings
                    mSettings.ConnectionString = ""
                    mSettings = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region "Backup Files"

#End Region

#End Region

        ''' <summary>
        ''' Like the next two functions, this passes its arguments straight to the matching ws
        ''' method with gUsr.WSUsrBin as the first argument; any exception becomes ermsg and False.
        ''' It and UploadTALBEROSigCard have no As clause, so they return Object.
        ''' </summary>
        Public Function SubmitNewTALBEROAccountRequest(referenceid As String, filedata As String, ppbcid As String, ppbcs As String, btest As Boolean, ByRef ermsg As String)
            Try
                Return ws.RequestNewTALBEROAccount(SharedObjects.Globals.gUsr.WSUsrBin, referenceid, filedata, ppbcid, ppbcs, btest, ermsg)
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
        End Function
        Public Function UploadTALBEROSigCard(referenceid As String, filedata As String, filename As String, ppbcid As String, ppbcs As String, btest As Boolean, ByRef ermsg As String)
            Try
                Return ws.UploadSigCard(SharedObjects.Globals.gUsr.WSUsrBin, referenceid, filedata, filename, ppbcid, ppbcs, btest, ermsg)
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
        End Function
        ''' <summary>
        ''' accountnum and completed are passed ByRef to ws.CheckTALBEROAccountRequestStatus and are
        ''' left as that call sets them.
        ''' </summary>
        Public Function CheckTALBEROAccountRequestStatus(referenceid As String, ppbcid As String, ppbcs As String, btest As Boolean, ByRef accountnum As String, ByRef completed As Boolean, ByRef ermsg As String) As Boolean
            Try
                Return ws.CheckTALBEROAccountRequestStatus(SharedObjects.Globals.gUsr.WSUsrBin, referenceid, ppbcid, ppbcs, btest, accountnum, completed, ermsg)
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
        End Function

        Public Sub ExecuteSPTESTException()
            Try
                ' Only WebService calls ws.TestException, and the two binary types call
                ' bc.TestException. DB types call neither, and every exception is swallowed.
                Dim b_bx As Boolean = (mSettings.ConnectionType = Enums.ConnectionTypes.WebService)
                Dim b_db As Boolean = (mSettings.ConnectionType = Enums.ConnectionTypes.DB Or mSettings.ConnectionType = Enums.ConnectionTypes.DBPrimary)

                If b_bx Then
                    ws.TestException()
                End If

                If (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryService Or mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServicePrimary) Then
                    bc.TestException()

                End If

            Catch ex As OleDb.OleDbException
            Catch ex As WebException
            Catch ex As Exception
            End Try

        End Sub

#Region " IDisposable Support "
        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Runs the managed cleanup, then tells the runtime to skip finalization for this
            ' object.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class


    'Different Return Objects
    Public Class FilePiece
        ''' <summary>
        ''' Holds a byte array together with two integers, Offset and Length, which are both 0 until
        ''' set; nothing here checks them against Bin.
        ''' </summary>
        Private mbin As Byte()
        Private mOffset As Integer = 0
        Private mLength As Integer = 0

        Public Sub New()
        End Sub

        Public Property Bin() As Byte()
            Get
                Return mbin
            End Get
            Set(ByVal Value As Byte())
                mbin = Value
            End Set
        End Property

        Public Property Offset() As Integer
            Get
                Return mOffset
            End Get
            Set(ByVal Value As Integer)
                mOffset = Value
            End Set
        End Property

        Public Property Length() As Integer
            Get
                Return mLength
            End Get
            Set(ByVal Value As Integer)
                mLength = Value
            End Set
        End Property
    End Class


    Public Class DataEnums

#Region "Enumerations"
        Public Enum DBAuthorizationTypes
            SQLAuth
            WindowsAuth
        End Enum
        Public Enum DatabaseTypes
            SQLServer2005
            SQLServer2000
        End Enum
#End Region
    End Class

    Public Class FileVersionPair
        Private mFileID As Integer
        Private mFolder As String
        Private mFilename As String
        Private mVersion As Version

        Public Property FileID() As Integer
            Get
                Return mFileID
            End Get
            Set(ByVal Value As Integer)
                mFileID = Value
            End Set
        End Property
        Public Property Folder() As String
            Get
                Return mFolder
            End Get
            Set(ByVal Value As String)
                mFolder = Value
            End Set
        End Property
        Public Property Filename() As String
            Get
                Return mFilename
            End Get
            Set(ByVal Value As String)
                mFilename = Value
            End Set
        End Property
        Public Property Version() As Version
            Get
                Return mVersion
            End Get
            Set(ByVal Value As Version)
                mVersion = Value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal fileID As Integer, ByVal folder As String, ByVal filename As String, ByVal version As Object)
            mFileID = fileID
            mFolder = folder
            mFilename = filename

            If TypeOf version Is Version Then
                mVersion = CType(version, Version)
            ElseIf TypeOf version Is String Then
                If version.ToString <> "" Then
                    mVersion = New Version(CStr(version))
                Else
                    mVersion = New Version("1.0.0.0")
                End If
            End If
        End Sub
    End Class

    Public Class InspectorData
        Implements IInspectorData
        Private Data As New CaliberData.Data
        ''' <summary>
        ''' Runs LoadMaintenanceInspectors for refID into table E and maps EmployeeID to FullName.
        ''' SelectFill's result is not checked, so the loop relies on table E existing.
        ''' </summary>
        Public Function GetInspectors(ByVal refID As Integer) As IDictionary(Of Integer, String) Implements IInspectorData.GetInspectors
            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim ProcName As String = "LoadMaintenanceInspectors"
            Dim SortedList As New Dictionary(Of Integer, String)

            Dim sqlstr As String = "EXEC " & ProcName & " " & xNullFunctions.iNull(refID, 1, True)
            Data.SelectFill(sqlstr, "E", ds, erMsg)

            For Each dr As DataRow In ds.Tables("E").Rows
                Dim fullName As String = xNullFunctions.sNull(dr!FullName, 0, True)
                Dim id As Int32 = 0
                ' Without an EmployeeID column every id is 0, so a second row makes Dictionary.Add
                ' throw; any repeated EmployeeID does the same.
                If dr.Table.Columns.Contains("EmployeeID") Then
                    id = xNullFunctions.iNull(dr("EmployeeID"), 0, True)
                End If
                SortedList.Add(id, fullName)
            Next
            Return SortedList
        End Function
    End Class

    Public Class ItemsData
        Implements IItemsData
        Private Data As New CaliberData.Data

        ''' <summary>
        ''' Runs LoadMasterKBItems for the category and maps KBItemID to ItemName. The KBItemID
        ''' column is required here, and a repeated id makes Add throw.
        ''' </summary>
        Private Function IItemsData_GetItems(categoryId As Integer) As IDictionary(Of Integer, String) Implements IItemsData.GetItems
            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim sqlstr As String = "EXEC LoadMasterKBItems " & xNullFunctions.iNull(categoryId, 1, True)
            Dim SortedList As New Dictionary(Of Integer, String)
            Data.SelectFill(sqlstr, "Items", ds, erMsg)

            For Each dr As DataRow In ds.Tables("Items").Rows
                Dim fullName As String = xNullFunctions.sNull(dr!ItemName, 0, True)
                Dim id As Int32 = 0

                id = xNullFunctions.iNull(dr("KBItemID"), 0, True)
                SortedList.Add(id, fullName)
            Next
            Return SortedList
        End Function
    End Class

End Namespace
