' Handles grid sorting and menu-item clicks for the email alert form. The Address column gets its
' own comparison, which splits each recipient's first address line into house number, direction
' and street name. It then orders rows by street name, direction, house number and unit number.
' The settings popup items hand off to the form's SenderDisplayName, ReplyToAddress and
' OutgoingEmailServer methods, and the success and failure labels check the form's arSuccess and
' arFail collections. Each handler uses the same timing wrapper: it logs entry, starts a
' stopwatch, logs and rethrows any exception, and logs the elapsed milliseconds in Finally.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Serilog
Imports System.Windows.Forms
Imports System.Reflection
Imports DevExpress.Utils.Extensions
Imports System.Linq

Partial Public Class frmEmailAlert
  Inherits DevExpress.XtraEditors.XtraForm

  ''' <summary>
  ''' Runs once for each pair of rows the grid compares while sorting. Only a column whose trimmed,
  ''' lower-cased header is "address" is handled here. For any other column e.Handled stays False,
  ''' so the grid falls back to its own comparison of the cell values.
  ''' </summary>
  Private Sub dgMain_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
    Const sPROC_NAME As String = "dgMain_SortCompare"

    ' The MethodInfo passed to the logger is found by reflection from sPROC_NAME and the parameter
    ' types, so the constant must match this method's name and signature exactly. The same lookup
    ' is repeated in the Catch and Finally blocks.
    LoggingService.MethodTimeLogger.Enter(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(System.Windows.Forms.DataGridViewSortCompareEventArgs)}, Nothing), "Data Hierarchy.Email Alert", False)
    Dim swMethod As Stopwatch = Stopwatch.StartNew()
    Try
      If e.Column.HeaderText.Trim.ToLower = "address" Then
        Dim bIsSortingAddress As Boolean = False
        Dim iResult As Integer = 0
        ' The custom ordering applies only when both rows carry an EmailAlertRecipient in Tag.
        ' Otherwise iResult stays 0, and because Handled is still set below, the grid treats the
        ' two rows as equal.
        If Not dgMain.Rows(e.RowIndex1).Tag Is Nothing And Not dgMain.Rows(e.RowIndex2).Tag Is Nothing Then
          If TypeOf dgMain.Rows(e.RowIndex1).Tag Is EmailLibrary.Classes.EmailAlertRecipient And _
         TypeOf dgMain.Rows(e.RowIndex2).Tag Is EmailLibrary.Classes.EmailAlertRecipient Then
            bIsSortingAddress = True
          End If
        End If

        If bIsSortingAddress Then
          ' UnitAddress supplies both the Address1 text parsed below and the UnitNumber used as
          ' the final tie-breaker.
          Dim ea1 As CommonClasses.Address = DirectCast(dgMain.Rows(e.RowIndex1).Tag, EmailLibrary.Classes.EmailAlertRecipient).UnitAddress
          Dim ea2 As CommonClasses.Address = DirectCast(dgMain.Rows(e.RowIndex2).Tag, EmailLibrary.Classes.EmailAlertRecipient).UnitAddress

          Dim iStreet1 As Integer
          Dim sStreetName1 As String = ""
          Dim sStreetDir1 As String = ""
          Dim iStreet2 As Integer
          Dim sStreetName2 As String = ""
          Dim sStreetDir2 As String = ""

          ' Splits the first address line. For "123 N Main St" this gives StreetNum "123", Dir "N"
          ' and StreetName "Main St". For "123 Main St" the lazy Dir group stops at the first
          ' following space, so Dir is "Main" and StreetName is "St"; the Select below repairs
          ' that.
          Dim m As Match = Regex.Match(ea1.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
          iStreet1 = CInt(AlmeVo.xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True))
          sStreetDir1 = m.Groups("Dir").Value
          sStreetName1 = m.Groups("StreetName").Value

          ' Dir is kept only if it is one of the listed compass words or abbreviations. Anything
          ' else is a word of the street name, so it is joined back in front of StreetName and Dir
          ' is cleared. Tracing "123 Main St": Dir "Main" is not listed, so StreetName becomes
          ' "Main St" and Dir becomes empty.
          Dim sTempArg As String = sStreetDir1.Trim.ToLower
          Select Case sTempArg
            Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", _
                             "south", "east", "west", "n.", "s.", _
                             "e.", "w.", "ne.", "nw.", "se.", "sw."

            Case Else
              sStreetName1 = sStreetDir1 & " " & sStreetName1
              sStreetDir1 = ""
          End Select

          ' Applies the same split and direction check to the second row's address, so both sides
          ' are normalised the same way before comparing.
          m = Regex.Match(ea2.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
          iStreet2 = CInt(AlmeVo.xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True))
          sStreetDir2 = m.Groups("Dir").Value
          sStreetName2 = m.Groups("StreetName").Value

          Dim sTempArg2 As String = sStreetDir2.Trim.ToLower
          Select Case sTempArg2
            Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", _
                             "south", "east", "west", "n.", "s.", _
                             "e.", "w.", "ne.", "nw.", "se.", "sw."

            Case Else
              sStreetName2 = sStreetDir2 & " " & sStreetName2
              sStreetDir2 = ""
          End Select

          ' Rows are ordered by street name first, then direction, then house number, then unit.
          ' Each later key is used only when every earlier one ties. String.Compare here uses the
          ' current culture and is case-sensitive.
          iResult = String.Compare(sStreetName1, sStreetName2)

          If iResult = 0 Then
            iResult = String.Compare(sStreetDir1, sStreetDir2)

            If iResult = 0 Then
              ' House numbers compare numerically, so 9 sorts before 123 even though "123" comes
              ' before "9" as text.
              If iStreet1 > iStreet2 Then
                iResult = 1
              ElseIf iStreet1 < iStreet2 Then
                iResult = -1
              Else
                ' Unit numbers compare as integers only if both parse. A blank or non-numeric
                ' unit, such as "" or "4B", makes Integer.Parse throw, which switches the
                ' comparison to text. Example: "10" against "9" gives 1 numerically, whereas text
                ' order would give -1.
                Dim bCompareAsIntegers As Boolean = True

                Dim ea1Unit As Integer
                Try
                  ea1Unit = Integer.Parse(ea1.UnitNumber)
                Catch ex As Exception
                  bCompareAsIntegers = False
                End Try

                Dim ea2Unit As Integer
                Try
                  ea2Unit = Integer.Parse(ea2.UnitNumber)
                Catch ex As Exception
                  bCompareAsIntegers = False
                End Try

                If bCompareAsIntegers Then
                  If ea1Unit > ea2Unit Then
                    iResult = 1
                  ElseIf ea1Unit < ea2Unit Then
                    iResult = -1
                  Else
                    iResult = 0
                  End If
                Else
                  ' When neither unit parses and both are blank, the rows tie. If just one is
                  ' blank, String.Compare places the blank one first.
                  If ea1.UnitNumber <> "" Or ea2.UnitNumber <> "" Then
                    iResult = String.Compare(ea1.UnitNumber, ea2.UnitNumber)
                  Else
                    iResult = 0
                  End If
                End If


              End If
            End If
          End If
        End If

        ' Setting Handled tells the grid to use SortResult instead of its default comparison.
        e.SortResult = iResult
        e.Handled = True
      End If
    Catch ex As Exception
      ' The failure is logged against this method and rethrown unchanged, so the caller still
      ' receives the exception.
      LoggingService.MethodTimeLogger.Fault(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(System.Windows.Forms.DataGridViewSortCompareEventArgs)}, Nothing), ex)
      Throw
    Finally
      ' Elapsed time is logged in Finally, so it is recorded whether the comparison succeeded or
      ' threw.
      swMethod.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(System.Windows.Forms.DataGridViewSortCompareEventArgs)}, Nothing), swMethod.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

  ''' <summary>
  ''' Delegates to SenderDisplayName inside the standard timing and fault-logging wrapper. The
  ''' ReplyToAddress and OutgoingEmailServer handlers below have the same shape.
  ''' </summary>
  Private Sub popSettingsSenderDisplayName_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSettingsSenderDisplayName.ItemClick
    Const sPROC_NAME As String = "popSettingsSenderDisplayName_ItemClick"

    LoggingService.MethodTimeLogger.Enter(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Data Hierarchy.Email Alert", False)
    Dim swMethod As Stopwatch = Stopwatch.StartNew()
    Try
      SenderDisplayName()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
      Throw
    Finally
      swMethod.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), swMethod.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

  Private Sub popSettingsReplyToAddress_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSettingsReplyToAddress.ItemClick
    Const sPROC_NAME As String = "popSettingsReplyToAddress_ItemClick"

    LoggingService.MethodTimeLogger.Enter(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Data Hierarchy.Email Alert", False)
    Dim swMethod As Stopwatch = Stopwatch.StartNew()
    Try
      ReplyToAddress()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
      Throw
    Finally
      swMethod.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), swMethod.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

  Private Sub popSettingsOutgoingServerAddress_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSettingsOutgoingServerAddress.ItemClick
    Const sPROC_NAME As String = "popSettingsOutgoingServerAddress_ItemClick"

    LoggingService.MethodTimeLogger.Enter(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Data Hierarchy.Email Alert", False)
    Dim swMethod As Stopwatch = Stopwatch.StartNew()
    Try
      OutgoingEmailServer()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
      Throw
    Finally
      swMethod.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), swMethod.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

  ''' <summary>
  ''' Changes no settings itself; it only tells the user where email settings are now edited.
  ''' </summary>
  Private Sub msbSettings_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles msbSettings.ItemClick
    Const sPROC_NAME As String = "msbSettings_ItemClick"

    LoggingService.MethodTimeLogger.Enter(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Data Hierarchy.Email Alert", False)
    Dim swMethod As Stopwatch = Stopwatch.StartNew()
    Try
      MsgBox("Email settings are now maintained in the 'Tools' menu, 'Email Settings' screen.", MsgBoxStyle.Information, "Feature Change")
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
      Throw
    Finally
      swMethod.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), swMethod.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

  ''' <summary>
  ''' Acts only when arSuccess is empty, showing a notice. With one or more entries this handler
  ''' does nothing further.
  ''' </summary>
  Private Sub lblSuccess_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles lblSuccess.ItemClick
    Const sPROC_NAME As String = "lblSuccess_ItemClick"

    LoggingService.MethodTimeLogger.Enter(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Data Hierarchy.Email Alert", False)
    Dim swMethod As Stopwatch = Stopwatch.StartNew()
    Try
      If arSuccess.Count <= 0 Then MsgBox("There are no email addresses that were successfully sent.", MsgBoxStyle.Exclamation, "Success:  0")
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
      Throw
    Finally
      swMethod.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), swMethod.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

  ''' <summary>
  ''' Mirrors the success handler for arFail: a message appears only when no failures were recorded.
  ''' </summary>
  Private Sub lblFailure_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles lblFailure.ItemClick
    Const sPROC_NAME As String = "lblFailure_ItemClick"

    LoggingService.MethodTimeLogger.Enter(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Data Hierarchy.Email Alert", False)
    Dim swMethod As Stopwatch = Stopwatch.StartNew()
    Try
      If arFail.Count <= 0 Then MsgBox("There are no email addresses that failed.", MsgBoxStyle.Exclamation, "Failed:  0")
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
      Throw
    Finally
      swMethod.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(frmEmailAlert).GetMethod(sPROC_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), swMethod.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

End Class
