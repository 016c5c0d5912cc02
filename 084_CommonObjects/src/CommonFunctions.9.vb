' Provides shared database-backed helpers for bank account flags, lockbox codes,
' auto-reconciliation reference numbers, settings, web document folders, help documents and
' outgoing mail. The queries run through DT, or through a caller-supplied Data instance in some
' overloads. Most lookups catch every exception and return a default (False, 0 or an empty
' string), so a failed query looks the same as a missing value. GetSetting, GetSettings and
' GetWDFolder let errors reach the caller. SendEmail takes its SMTP configuration from
' LocalEmailSetting, which fills gaps from GlobalEmailSetting, built from the highest-ID row of
' GlobalEmailSettings.
Imports CaliberData
Imports CommonClasses
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraTreeList
Imports AlmeVo
Imports SharedObjects
Imports System.IO
Imports System.Net.Mail
Imports EmailFactory
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing.Printing
Partial Public Class CommonFunctions

   ''' <summary>
   ''' Asks the IsBankUnion procedure for a scalar flag; ret starts as False and is returned
   ''' unchanged if the call throws.
   ''' </summary>
   Public Shared Function BankIsUnion(AccountID As Integer) As Boolean
      Dim ret As Boolean = False
      Dim sql As String = ""
      Try
         Dim eMsg As String = ""
         sql = "EXEC IsBankUnion " & xNullFunctions.iNull(AccountID)
         DT.SelectScalarObject(sql, ret, "", eMsg)
      Catch ex As Exception

      End Try
      Return ret
   End Function
   ''' <summary>
   ''' Reads every row returned for the client and bank pair and keeps overwriting Lockbox, so when
   ''' several codes come back the last row wins; returns an empty string when there are no rows or
   ''' the query fails.
   ''' </summary>
   Public Shared Function GetLockbox(ClientID As Integer, BankID As Integer) As String
      Dim ds As DataSet = New DataSet
      Dim eMsg As String = ""
      Dim Lockbox As String = ""
      Dim sql As String = ""
      Try
         sql = "EXEC GetLockboxCodesForClientIDAndBankID " & xNullFunctions.iNull(ClientID) & ", " & xNullFunctions.iNull(BankID)
         If DT.SelectFill(sql, "LBCodes", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("LBCodes").Rows
               Lockbox = xNullFunctions.sNull(dr("LockboxCode"))
            Next
         End If
      Catch ex As Exception

      End Try
      Return Lockbox
   End Function
   ''' <summary>
   ''' Same lookup as the overload above, but runs the query through the supplied Data instance
   ''' instead of DT.
   ''' </summary>
   Public Shared Function GetLockbox(clientId As Integer, bankId As Integer, ldt As Data) As String
      Dim ds As DataSet = New DataSet
      Dim eMsg As String = ""
      Dim Lockbox As String = ""
      Dim sql As String = ""
      Try
         sql = $"EXEC GetLockboxCodesForClientIDAndBankID {xNullFunctions.iNull(clientId)}, {xNullFunctions.iNull(bankId)}"
         If ldt.SelectFill(sql, "LBCodes", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("LBCodes").Rows
               Lockbox = xNullFunctions.sNull(dr("LockboxCode"))
            Next
         End If
      Catch ex As Exception

      End Try
      Return Lockbox
   End Function

   ''' <summary>
   ''' Loads every auto-reconciliation item for the account and returns the RefNumber of the first
   ''' row whose CheckNumber string equals CheckNumber; returns an empty string when nothing matches
   ''' or loading fails.
   ''' </summary>
   Public Shared Function GetAutoReconciliationTransactionId(AccountId As Integer, CheckNumber As String, ldt As Data) As String
      Dim autoReconciliationTableDataSet As DataSet = New DataSet()
      Dim eMsg As String = String.Empty
      Dim transactionId As String = String.Empty
      Dim sql As String = String.Empty

      Try
         sql = "EXEC LoadAutoRecItems " & xNullFunctions.iNull(AccountId)
         If ldt.SelectFill(sql, "AutoRecItems", autoReconciliationTableDataSet, eMsg) Then
            For Each autoReconciliationTableDataRow As DataRow In autoReconciliationTableDataSet.Tables("AutoRecItems").Rows
               If xNullFunctions.sNull(autoReconciliationTableDataRow("CheckNumber")) = CheckNumber Then
                  transactionId = xNullFunctions.sNull(autoReconciliationTableDataRow("RefNumber"))
                  Exit For
               End If
            Next
         End If
      Catch ex As Exception
         ' NOOP
      End Try

      Return transactionId
   End Function

   ''' <summary>
   ''' Returns an Integer from IsBankAdvancedIntegration rather than a Boolean, so callers compare
   ''' the number themselves; 0 is returned when the call throws.
   ''' </summary>
   Public Shared Function BankIsAdvancedIntegration(AccountID As Integer) As Integer
      Dim ret As Integer = 0
      Try
         Dim eMsg As String = ""
         Dim sql As String = "EXEC IsBankAdvancedIntegration " & xNullFunctions.iNull(AccountID)
         DT.SelectScalarObject(sql, ret, "", eMsg)
      Catch ex As Exception

      End Try
      Return ret
   End Function
   Public Shared Function HasBankStatements(AccountID As Integer) As Boolean
      Dim eMsg As String = ""
      Dim iVal As Integer = 0
      Dim rVal As Boolean = False
      Dim sql As String = ""
      Try
         ' Counts the account's statements; any count of one or more gives True, and a failed or
         ' throwing query gives False.
         sql = "SELECT COUNT(*) FROM BankStatements WHERE AccountID = " & xNullFunctions.iNull(AccountID)
         If DT.SelectScalarInteger(sql, iVal, eMsg) Then
            If iVal > 0 Then rVal = True
         End If
      Catch ex As Exception

      End Try
      Return rVal
   End Function
   Public Shared Function GetTempFileName(ext As String) As String
      ' Makes a 32-character hex name from a new GUID and adds a dot only when ext lacks one, so
      ' "pdf" and ".pdf" both end in ".pdf"; passing Nothing for ext throws at StartsWith.
      Return System.Guid.NewGuid.ToString.Replace("-", "") & IIf(Not ext.StartsWith("."), ".", "") & ext
   End Function
   Public Shared Function GetSetting(SettingName As String) As String
      Dim retval As String = ""
      Dim val As String = ""
      Dim eMsg As String = ""
      Dim sql As String

      ' There is no Try block here, so exceptions from building or running the query reach the
      ' caller; retval holds whatever val contains after the call, starting from an empty string.
      sql = "SELECT SettingValue FROM Settings " _
          & "WHERE SettingName = " & xNullFunctions.sNull(SettingName, 1)
      DT.SelectScalarString(sql, val, eMsg)
      retval = val
      Return retval
   End Function

   Public Shared Function GetSettings(ByVal settingNames As String()) As DataTable
      Dim sql As String
      Dim eMsg As String
      Dim settings As String
      Dim dtSettings As DataTable

      dtSettings = New DataTable

      ' Wraps each name in single quotes and doubles any embedded quote, so {"A", "B'C"} becomes
      ' 'A','B''C' for the IN list.
      settings = String.Join(",", settingNames.Select(Function(v) "'" & v.Replace("'", "''") & "'"))

      sql = "SELECT SettingName, SettingValue FROM Settings WHERE SettingName IN (" & settings & ")"
      ' Unlike the single-setting lookup, a failed fill throws with the error text, so callers
      ' must handle the exception.
      If Not DT.SelectFillTable(sql, dtSettings, eMsg, "") Then
         Throw New Exception(eMsg)
      End If

      Return dtSettings
   End Function

   ''' <summary>
   ''' Reads a value from a table shaped like the one GetSettings returns; returns Nothing when the
   ''' table is Nothing or no row matches, otherwise the first match's SettingValue, which may be
   ''' DBNull.
   ''' </summary>
   Public Shared Function GetSettingFromDataTable(ByVal settingName As String, ByRef dtSettings As DataTable) As Object
      Dim drs As DataRow()

      If dtSettings Is Nothing Then Return Nothing

      drs = dtSettings.Select("SettingName='" & settingName & "'")
      If drs Is Nothing Then Return Nothing
      If drs.Count() = 0 Then Return Nothing ' Setting was not found, return nothing.  Allow caller to set default.

      Return drs(0).Item("SettingValue")
   End Function

   ''' <summary>
   ''' Returns True only when SaveSetting runs without reporting failure and without throwing.
   ''' </summary>
   Public Shared Function SetSetting(SettingName As String, SettingValue As String) As Boolean
      Try
         Dim eMsg As String = ""
         Dim updateSql As String = "EXEC SaveSetting " & xNullFunctions.sNull(SettingName, 1) & ", " & xNullFunctions.sNull(SettingValue, 1)
         If Not DT.ExecuteSQL(updateSql, eMsg) Then Return False
      Catch ex As Exception
         ' False is returned when the save fails or an exception is thrown.
         Return False
      End Try
      Return True
   End Function

   ''' <summary>
   ''' CategoryID is a ByVal parameter here, so the value GetWDFolder writes back is not seen by the
   ''' caller.
   ''' </summary>
   Public Shared Function GetWebDocFolder(CategoryID As Integer) As String
      Return GetWDFolder("EXEC GetWebDocFolderHierarchyByCategoryID " & xNullFunctions.iNull(CategoryID, 1, True), CategoryID)
   End Function
   ''' <summary>
   ''' CategoryID is overwritten from the first returned row and is left unchanged when no rows come
   ''' back.
   ''' </summary>
   Public Shared Function GetWebDocFolder(DocID As Integer, ClientID As Integer, ByRef CategoryID As Integer) As String
      Return GetWDFolder("EXEC GetWebDocFolderHierarchy " & xNullFunctions.iNull(DocID, 1, True) & ", " & xNullFunctions.iNull(ClientID, 1, True), CategoryID)
   End Function
   ''' <summary>
   ''' Uses only the first row of the hierarchy result, returning its Folder and writing its
   ''' CategoryID; returns an empty string when the fill fails or finds no rows.
   ''' </summary>
   Private Shared Function GetWDFolder(sql As String, ByRef CategoryID As Integer) As String
      Dim dsH As DataSet = New DataSet
      Dim eMsg As String = ""
      Dim retval As String = ""
      If DT.SelectFill(sql, "H", dsH, eMsg) Then
         For Each dr As DataRow In dsH.Tables("H").Rows
            retval = xNullFunctions.sNull(dr("Folder"))
            CategoryID = xNullFunctions.iNull(dr("CategoryID"))
            Exit For
         Next
      End If
      Return retval
   End Function
   ''' <summary>
   ''' Positive IDs open the document page through the system's default handler; zero or negative
   ''' IDs only show a warning box.
   ''' </summary>
   Public Shared Sub GetHelpDocument(DocID As Integer)
      If DocID > 0 Then
         Process.Start("http://www.vendor-support.example/support/getdoc.aspx?docid=" & DocID)
      Else
         MsgBox("This document is not available. Please try again later or contact Telmevia Software for assistance.", MsgBoxStyle.Exclamation, "Document Unavailable")
      End If
   End Sub


   ''' <summary>
   ''' Sends one separate message per recipient, each carrying all cc addresses and attachments, so
   ''' cc addresses receive one copy per recipient. The first failed send returns False with eMsg
   ''' set, and messages already sent stay sent.
   ''' </summary>
   Public Shared Function SendEmail(recipients As List(Of String),
                    cc As List(Of String),
                    attachments As List(Of String),
                    fromAddress As String,
                    subject As String,
                    body As String,
                    ByRef eMsg As String,
                    Optional DisplayAs As String = "",
                    Optional ReplyTo As String = "",
                    Optional ReturnReceipt As Boolean = False) As Boolean
      Try
         Dim email As EmailFactory.Email = LocalEmailSetting()
         Dim eSettings As EmailFactory.Email.Setting
         Using sClient As New SmtpClient
            ' enables ssl setting
            If email.SSLSetting Then sClient.EnableSsl = True
            ' Changes the process-wide security protocol, which affects every later network
            ' connection in the process, not just this client.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.SystemDefault
            ' sets port number if specified
            If email.PortNumber <> "" Then
               Dim prt As String = email.PortNumber.Trim()
               ' Port 25 is left unset because it matches the client's default; any other value is
               ' parsed and applied.
               If prt <> "25" Then
                  sClient.Port = xNullFunctions.iNull(prt, 0, True)
               End If
            End If
            ' sets user authentication
            If email.RequiresAuth Then
               Dim nc As Net.NetworkCredential = New System.Net.NetworkCredential
               sClient.UseDefaultCredentials = False
               sClient.Credentials = New System.Net.NetworkCredential(email.UserName, email.Password)
               ' sets return address
               For Each eSettings In email.Settings
                  If eSettings.Type = EmailFactory.Email.Setting.EmailSettingTypes.Alert Then
                     If eSettings.FromAddress <> fromAddress Then
                        ' if not the same as the fromAddress, assume it should be
                        ' set to the value from the utility's email setting
                        fromAddress = eSettings.FromAddress
                     End If
                  End If
               Next
            End If
            sClient.Host = email.SMTPServer
            ' sends mail based on settings
            For Each recp As String In recipients
               Using Msg As New MailMessage
                  Msg.To.Add(recp)
                  For Each ccP As String In cc
                     Msg.CC.Add(ccP)
                  Next
                  ' The display name falls back to the address itself when DisplayAs is empty.
                  Msg.From = New MailAddress(fromAddress, IIf(DisplayAs <> "", DisplayAs, fromAddress))
                  If ReplyTo <> "" Then
                     Msg.ReplyToList.Add(ReplyTo)
                  End If
                  Msg.Subject = subject
                  Msg.Body = body
                  Msg.IsBodyHtml = False
                  Msg.Attachments.Clear()
                  For Each att As String In attachments
                     Msg.Attachments.Add(New Attachment(att))
                  Next
                  ' The read-receipt header is added only when a ReplyTo was given, and the
                  ' receipt goes to that reply-to address.
                  If ReturnReceipt AndAlso
                     Msg.ReplyToList.Count > 0 Then
                     Msg.Headers.Add("Disposition-Notification-To", Msg.ReplyToList(0).Address)
                  End If
                  Try
                     sClient.Send(Msg)
                  Catch subEx As Exception
                     eMsg = subEx.Message
                     Return False
                  End Try
               End Using
            Next
         End Using
      Catch ex As Exception
         eMsg = ex.Message
         Return False
      End Try
      Return True
   End Function

   ''' <summary>
   ''' Loads the host-specific settings. If there are none, it copies every global setting; if there
   ''' are fewer than the global set, it adds copies of only the global types not already present.
   ''' When the counts are equal or the local set is larger, nothing is merged. Each reference to
   ''' GlobalEmailSetting runs its queries again.
   ''' </summary>
   Private Shared Function LocalEmailSetting() As EmailFactory.Email
      Dim ret As EmailFactory.Email = Nothing
      Dim EmailSmtpHostID As String = ""
      DT.SelectScalarString("EXEC GetEmailSMTPHost", EmailSmtpHostID, "")
      ret = New EmailFactory.Email(False)
      ret.Load(EmailSmtpHostID)
      If ret.Settings.Count = 0 Then
         'no Settings, presume new setting, use the global setting
         For Each s As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
            ret.Settings.Add(s.Copy)
         Next
      ElseIf ret.Settings.Count < GlobalEmailSetting.Settings.Count Then
         'new setting types added, include them here
         For Each s As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
            Dim AddSetting As Boolean = True
            For Each sLocal As EmailFactory.Email.Setting In ret.Settings
               If sLocal.Type = s.Type Then AddSetting = False
            Next
            If AddSetting Then
               ret.Settings.Add(s.Copy)
            End If
         Next
      End If
      Return ret
   End Function
   ''' <summary>
   ''' Builds the global configuration from the highest-ID blob in GlobalEmailSettings. When no row
   ''' or blob is found, LoadGlobal receives Nothing instead of a stream.
   ''' </summary>
   Private Shared Function GlobalEmailSetting() As EmailFactory.Email
      Dim EmailSmtpHostID As String = ""
      DT.SelectScalarString("EXEC GetEmailSMTPHost", EmailSmtpHostID, "")
      Dim ret As New EmailFactory.Email(False)
      Dim sql As String = ""
      Dim eMsg As String = ""
      Dim iB As Integer = 0
      Dim b As Byte() = Nothing
      Dim ms As MemoryStream = Nothing
      ' Max(ID) selects the highest ID; iB stays 0 when the table is empty or the query fails,
      ' which skips the download.
      sql = "SELECT Max(ID) FROM GlobalEmailSettings"
      DT.SelectScalarInteger(sql, iB, eMsg)
      b = Nothing
      If iB > 0 Then
         ' get the data
         DT.DownloadObject(b, "GlobalEmailSettings", "ID", "SettingBlob", iB, eMsg)
      End If
      ms = Nothing
      If Not b Is Nothing Then
         ms = New MemoryStream(b)
         ms.Position = 0
      End If
      ret.LoadGlobal(EmailSmtpHostID, ms)
      ms = Nothing
      Return ret
   End Function

End Class
