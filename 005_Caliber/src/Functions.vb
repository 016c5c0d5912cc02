' Shared helpers for a WinForms application, kept as module-level routines and state.
' GetDelinquencyFeeList and KillDelinquencyList manage one delinquency list form held in
' mDelinquencyList, and DelinquencyListCreated reports whether it exists. LoadTransactionTypes
' fills the shared arTransactionTypes list, and GetAutoCompleteSource later reads that list.
' GetFont adds embedded fonts to the shared Globals.pfc collection and keeps their unmanaged
' memory in fontMemPointers. The remaining routines read the Office versions from the registry
' into Globals, locate a PDF folder, and build address, group-hierarchy, currency and
' singular-noun text.
Imports Caliber.Base
Imports System.IO
Imports System.Security.Cryptography
Imports Caliber.FeeProcessing
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports Caliber.Global
Imports DevExpress.XtraRichEdit.API.Native.Implementation
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports AlmeVo

Partial Module Functions
    Private Declare Auto Function IsIconic Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Auto Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Long
    Private Declare Auto Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As IntPtr
    Private SW_RESTORE As Integer = 9
    Private doc As PrintDocument
    Private res As Integer = 300
    Private bmpMain As Bitmap
    Private arlos As New ArrayList
    ''' <summary>
    ''' GetFont adds each unmanaged font block here, which keeps a reference to the memory so it can
    ''' outlive the loop that allocated it.
    ''' </summary>
    Private fontMemPointers As New List(Of IntPtr)
    ''' <summary>
    ''' Holds the one delinquency list form. A non-Nothing value means a list exists, so
    ''' GetDelinquencyFeeList will not create another until KillDelinquencyList clears it.
    ''' </summary>
    Private mDelinquencyList As frmDelinquencyList
    Public officeApplication As Microsoft.Office.Interop.Word.Application

    Public Declare Function FindWindow Lib "User32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32

    Public Event DocumentMerged As DocumentMergedEventHandler
    ''' <summary>
    ''' Raised when the Convert Templates utility changes the status of a template.
    ''' </summary>
    Public Event ConvertTemplateStatusChanged As ConvertTemplateStatusChangedEventHandler

    Public bCancelLabels As Boolean = False

    Public wordProcesses As New List(Of Common_Objects.WordProcess)

    Private Const SWP_NOSIZE As Integer = &H1
    Private Const SWP_NOMOVE As Integer = &H2
    Private Const SWP_SHOWWINDOW As Integer = &H40
    Private ReadOnly HWND_TOPMOST As New IntPtr(-1)
    Private ReadOnly HWND_NOTOPMOST As New IntPtr(-2)
    Private missing As Object = Type.Missing

    <DllImport("User32.DLL", EntryPoint:="BringWindowToTop")>
    Private Function BringWindowToTop(ByVal Hwnd As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="SetWindowPos", SetLastError:=True)>
    Private Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
    End Function


    ''' <summary>
    ''' Creates the form only when none exists, and then returns True and passes it back through
    ''' fDfl. If a form already exists it returns False and leaves fDfl as the caller passed it.
    ''' Timing is logged in Finally on both paths, and any failure is logged through Fault and
    ''' rethrown.
    ''' </summary>
    Public Function GetDelinquencyFeeList(ByRef fDfl As frmDelinquencyList, ByRef arClientDPList As ArrayList, ByRef dp As DelinquencyProcessing, ByVal dDelinquencyDate As Date, _
    ByVal dFeePostingDate As Date, ByVal dStatementStartDate As Date, ByVal dStatementDueDate As Date, ByRef msg As String, _
    arSuperAdvStageIDs As ArrayList, ByVal bPostInterest As Boolean, ByVal pageBreakByClient As Boolean, ByVal useLastZeroBalanceDate As Boolean) As Boolean

        ' Enter records every argument, including msg, which this function never assigns.
        LoggingService.MethodTimeLogger.Enter((New StackFrame()).GetMethod(), "Delinquency.Run Delinquency Process", New Object() {fDfl, arClientDPList, dp,
                                     dDelinquencyDate, dFeePostingDate, dStatementStartDate, dStatementDueDate, msg, arSuperAdvStageIDs, bPostInterest, pageBreakByClient, useLastZeroBalanceDate}, True)

        Dim sw = Stopwatch.StartNew()
        Try
            If mDelinquencyList Is Nothing Then
                mDelinquencyList = New frmDelinquencyList(arClientDPList, dp, dDelinquencyDate, dFeePostingDate, dStatementStartDate, dStatementDueDate, arSuperAdvStageIDs, bPostInterest, pageBreakByClient, useLastZeroBalanceDate)
                fDfl = mDelinquencyList
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault((New StackFrame()).GetMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log((New StackFrame()).GetMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try

    End Function
    ''' <summary>
    ''' Disposes the form and clears the field, so the next GetDelinquencyFeeList call builds a
    ''' fresh form.
    ''' </summary>
    Public Sub KillDelinquencyList()
        If Not mDelinquencyList Is Nothing Then mDelinquencyList.Dispose()
        mDelinquencyList = Nothing
    End Sub
    ''' <summary>
    ''' Untyped, so the value is an Object holding a Boolean. The getter only tests
    ''' mDelinquencyList, and the setter ignores the assigned value.
    ''' </summary>
    Public Property DelinquencyListCreated()
        Get
            If mDelinquencyList Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Object)
            'This propery is set back to Nothing from the KillDelinquencyList() sub defined in
            'the frmDelinquency.. Code that sets this prop. to Nothing should be commented out in 
            'frmDelinquencyList by front end.
            'Property set call is NOT made any where in the code.
        End Set
    End Property
    ''' <summary>
    ''' Reads the first line of PDFPath.ini under the roaming AppData\Caliber folder as the base
    ''' path. If the base and ClientName are both non-empty and the base exists, the result is
    ''' Base\&lt;Month&gt; - &lt;Year&gt;\ClientName when such a folder exists. Otherwise the result
    ''' is the base path, or "" when there is no ini file.
    ''' </summary>
    Public Function GetPDFReportViewerPath(ByVal ClientName As String) As String
        Dim strPDFReportViewerPath As String = ""
        Dim MG As New Common_Objects.MiniGlobals
        Dim strFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\PDFPath.ini"
        Dim fileExists As Boolean
        Dim reader As StreamReader
        fileExists = File.Exists(strFileName)
        If fileExists Then
            reader = New StreamReader(strFileName)
            strPDFReportViewerPath = reader.ReadLine
            reader.Close()
            reader.Dispose()
        End If

        ' An empty ini line or an empty ClientName skips the month search and returns the base
        ' path unchanged.
        If strPDFReportViewerPath <> "" And ClientName <> "" Then
            If System.IO.Directory.Exists(strPDFReportViewerPath) Then
                ' Month names are in calendar order, so the index minus one gives the previous
                ' month, and the current month's index is Now.Month - 1.
                Dim strMonth() As String = {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"}
                Dim sMonth As String = strMonth(Now.Month - 1)
                Dim sYear As String = Now.Year.ToString
                Dim dirs() As String = System.IO.Directory.GetDirectories(strPDFReportViewerPath)
                Dim strOfferedPDFFolderpath As String = ""
                Dim bFolderFound As Boolean = False

                Do
                    'If monthly folder doesn't exist for current date, go back 1 month till you find a folder that exist.....
                    For Each dir As String In dirs
                        ' GetDirectories returns full paths built from the ini value, so this
                        ' exact comparison matches only when that value has no trailing backslash.
                        If dir = strPDFReportViewerPath & "\" & sMonth & " - " & sYear Then
                            strOfferedPDFFolderpath = strPDFReportViewerPath & "\" & sMonth & " - " & sYear
                            bFolderFound = True
                            Exit For
                        End If
                    Next
                    If bFolderFound = False Then
                        ' Steps back one month, wrapping from January to December of the previous
                        ' year. For example, if the current month has no folder, the loop tries
                        ' the month before, and so on.
                        If sMonth = "January" Then
                            sMonth = "December"
                            sYear = (CType(sYear, Int32) - 1).ToString
                        Else
                            sMonth = strMonth(Array.IndexOf(strMonth, sMonth) - 1)
                        End If
                    End If
                Loop Until bFolderFound = True Or (sMonth & " - " & sYear) = "April - 2010"

                If bFolderFound Then
                    ' A monthly folder that lacks the client's subfolder falls back to the base
                    ' path, not the monthly folder.
                    If System.IO.Directory.Exists(strOfferedPDFFolderpath & "\" & ClientName) Then
                        strPDFReportViewerPath = strOfferedPDFFolderpath & "\" & ClientName
                    End If
                End If
            End If
        End If
        Return strPDFReportViewerPath
    End Function
    ''' <summary>
    ''' Each resource is looked up as "&lt;assembly name&gt;.&lt;resource name&gt;". Its bytes are
    ''' copied into unmanaged memory and added to the shared Globals.pfc, so repeated calls add to
    ''' the same collection. The shared collection is what gets returned.
    ''' </summary>
    Public Function GetFont(ByVal FontResource() As String) As System.Drawing.Text.PrivateFontCollection
        Dim NameSpaceName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name.ToString

        For i As Integer = 0 To FontResource.GetUpperBound(0)
            Dim FontStrm As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(NameSpaceName & "." & FontResource(i))
            ' In VB, FontStrm.Length is the upper bound, so the array holds Length + 1 bytes, and
            ' that full array length is what gets copied and registered.
            Dim FontByteArray(FontStrm.Length) As Byte
            FontStrm.Read(FontByteArray, 0, Int(CInt(FontStrm.Length)))
            FontStrm.Close()
            ' The size of Byte is 1, so the allocation equals the array length.
            Dim fntMemPointer As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(Byte)) * FontByteArray.Length)
            Marshal.Copy(FontByteArray, 0, fntMemPointer, FontByteArray.Length)
            Common_Objects.Globals.pfc.AddMemoryFont(fntMemPointer, FontByteArray.Length)
            Dim m_NumFonts As Integer = 1
            Try ' GDI's own call: where gdi32 lacks it (Mono), the font stays in the private collection alone
                AddFontMemResourceEx(fntMemPointer, FontByteArray.Length, 0, m_NumFonts)
            Catch ex As TypeLoadException
            End Try
            ' The collection reads from this memory while it is in use, so it is kept alive.
            fontMemPointers.Add(fntMemPointer)
        Next

        Return Common_Objects.Globals.pfc

    End Function
    'Show A Message and Accept an Input String
    'Return the Input String
    Public Function iBox(ByVal Message As String, ByVal Title As String, Optional ByVal DefaultValue As String = "") As String
        ' The dialog is stored in Globals.fIBox and disposed after it closes. OK returns the typed
        ' text, and any other result returns DefaultValue.
        Globals.fIBox = New kwInputBox(Message, Title, DefaultValue)
        With Globals.fIBox
            If Globals.fIBox.ShowDialog = Windows.Forms.DialogResult.OK Then
                iBox = .txtValue.Text
            Else
                iBox = DefaultValue
            End If
            .Dispose()
        End With
    End Function
    ''' <summary>
    ''' GetFont calls this; pcFonts is passed ByRef so GDI can write back the font count.
    ''' </summary>
    Public Declare Auto Function AddFontMemResourceEx Lib "Gdi32.dll" (ByVal pbFont As System.IntPtr, ByVal cbFont As Int32, ByVal pdv As Int32, ByRef pcFonts As Int32) As IntPtr
    ''' <summary>
    ''' Reads the CurVer default value under HKEY_CLASSES_ROOT for Word and for Excel, in the form
    ''' "Word.Application.N". The digits after the last dot become the version stored in Globals. A
    ''' version of 12 or more sets the matching gUse...X flag, and a missing key sets the version to
    ''' 0 and both flags to False.
    ''' </summary>
    Public Sub CheckInstalledOfficeProducts()

        Dim officeKey As Microsoft.Win32.RegistryKey
        Dim wordKeyValue As String
        Dim wordVersion As String
        Dim excelKeyValue As String
        Dim excelVersion As String


        'Word
        Dim clsRootKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
        officeKey = clsRootKey.OpenSubKey("Word.Application\CurVer", False)

        If Not officeKey Is Nothing Then
            ' GetValue(String.Empty) reads the key's unnamed default value.
            wordKeyValue = officeKey.GetValue(String.Empty)
            wordVersion = wordKeyValue.Substring(wordKeyValue.LastIndexOf(".") + 1)
            Globals.gWordVersion = xNullFunctions.iNull(wordVersion)

            Globals.gCanUseWord = True
            If xNullFunctions.iNull(wordVersion) >= 12 Then
                Globals.gUseWordX = True
            Else
                Globals.gUseWordX = False
            End If
            officeKey.Close()

        Else
            'Does not exist
            Globals.gWordVersion = 0
            Globals.gCanUseWord = False
            Globals.gUseWordX = False
        End If

        'Excel
        officeKey = clsRootKey.OpenSubKey("Excel.Application\CurVer", False)

        ' Same steps as the Word block, writing to the Excel globals.
        If Not officeKey Is Nothing Then
            excelKeyValue = officeKey.GetValue(String.Empty)
            excelVersion = excelKeyValue.Substring(excelKeyValue.LastIndexOf(".") + 1)
            Globals.gExcelVersion = xNullFunctions.iNull(excelVersion)

            Globals.gCanUseExcel = True
            If xNullFunctions.iNull(excelVersion) >= 12 Then
                Globals.gUseExcelX = True
            Else
                Globals.gUseExcelX = False
            End If
            officeKey.Close()
        Else
            'Does not exist
            Globals.gExcelVersion = 0
            Globals.gCanUseExcel = False
            Globals.gUseExcelX = False
        End If


    End Sub
    ''' <summary>
    ''' A top-level form's Location is already in screen coordinates. A form with a Parent has a
    ''' Location relative to that parent, so it is converted with PointToScreen.
    ''' </summary>
    Public Function GetScreenRectangle(ByVal frm As Form) As Rectangle

        Dim pnt As Point = If(frm.Parent Is Nothing, frm.Location, frm.Parent.PointToScreen(frm.Location))
        GetScreenRectangle = New Rectangle(pnt.X, pnt.Y, frm.Width, frm.Height)

    End Function
    ''' <summary>
    ''' Builds two display lines. For example, Address1 "A1", Address2 "A2", City "C", State "S" and
    ''' Zip "Z" give "A1, A2" and "C, S  Z". The separators appear only when both neighbouring parts
    ''' are non-empty.
    ''' </summary>
    Public Sub GetBankAddress(b As Common_Objects.Bank, ByRef addr1 As String, ByRef addr2 As String)
        ' When Address2 is the only location data, it is kept as its own second line instead of
        ' being merged into the first.
        If b.Address2 <> "" And b.City = "" And b.State = "" And b.Zip = "" And b.Country = "" Then
            addr1 = b.Address1
            addr2 = b.Address2
            Exit Sub
        End If
        addr1 = b.Address1 & IIf(b.Address1 <> "" And b.Address2 <> "", ", ", "") & b.Address2
        addr2 = b.City & IIf(b.City <> "" And b.State <> "", ", ", "") & b.State
        addr2 = addr2 & IIf(addr2 <> "" And b.Zip <> "", "  ", "") & b.Zip
        ' Country is appended after two spaces unless it is one of the United States spellings,
        ' compared case-insensitively.
        If b.Country <> "" And b.Country.ToLower <> "usa" And b.Country.ToLower <> "united states" And b.Country.ToLower <> "united states of america" Then
            addr2 = addr2 & IIf(addr2 <> "", "  ", "") & b.Country
        End If
    End Sub
    ''' <summary>
    ''' Walks up the group tree by recursion, querying one group per level, and prefixes each
    ''' parent's name. For example, if group 7 has parent group 3 (ParentType 2) and group 3 has
    ''' ParentType 1, the result is "Name3 - Name7". An unknown GroupID returns "", and a query
    ''' error is thrown as an Exception.
    ''' </summary>
    Public Function GetHierarchyStringFromGroupID(ByVal GroupID As Int32) As String
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""

        strSQL = "SELECT GroupName, ParentID, ParentType FROM Groups WHERE GroupID = " & xNullFunctions.iNull(GroupID, 1)
        DT.SelectFill(strSQL, "G", ds, strError)
        If strError <> "" Then
            Throw New Exception(strError)
        End If
        For Each r As DataRow In ds.Tables("G").Rows
            'If ParentType = 1 then the client is the parent and ParentID holds its ClientID;
            'If ParentType = 2 then ParentID holds the ID of the parent group
            If xNullFunctions.iNull(r("ParentType")) = 2 Then
                'we have to build hierarchy
                Return GetHierarchyStringFromGroupID(xNullFunctions.iNull(r("ParentID"))) & " - " & xNullFunctions.sNull(r("GroupName"))
            Else
                Return xNullFunctions.sNull(r("GroupName"))
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Clears and refills the shared arTransactionTypes, each entry holding the type name as Text
    ''' and its ID as Value. GetAutoCompleteSource reads this list, so this must run first.
    ''' </summary>
    Public Sub LoadTransactionTypes()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""

        arTransactionTypes.Clear()
        strSQL = "EXEC LoadAllTransactionTypes"
        DT.SelectFill(strSQL, "TT", ds, strError)
        For Each r As DataRow In ds.Tables("TT").Rows
            Dim li As New Common_Objects.ListItem
            li.Text = xNullFunctions.sNull(r("TransactionType"))
            li.Value = xNullFunctions.iNull(r("TransactionTypeID"))
            arTransactionTypes.Add(li)
        Next
    End Sub

    ''' <summary>
    ''' Only the "TransactionTypes" key is handled. Any other key, or an empty list, returns
    ''' Nothing, so callers must allow for Nothing.
    ''' </summary>
    Public Function GetAutoCompleteSource(ByVal typText As String) As AutoCompleteStringCollection
        GetAutoCompleteSource = Nothing
        Select Case typText
            Case "TransactionTypes"
                For Each li As Common_Objects.ListItem In arTransactionTypes
                    If GetAutoCompleteSource Is Nothing Then GetAutoCompleteSource = New AutoCompleteStringCollection
                    GetAutoCompleteSource.Add(li.Text)
                Next

        End Select

    End Function

    ''' <summary>
    ''' Keeps processing window messages while waiting. The loop ends only when the whole-second
    ''' difference exceeds sec, so the wait is more than sec seconds.
    ''' </summary>
    Public Sub Pause(ByVal sec As Integer)
        Dim dtNow As DateTime = Now
        Do
            Application.DoEvents()
        Loop Until Math.Abs(DateDiff(DateInterval.Second, dtNow, Now)) > sec
    End Sub

    ''' <summary>
    ''' Examples: "Categories" becomes "Category", "Branches" becomes "Branch", "Boxes" becomes
    ''' "Box" and "Units" becomes "Unit". "Class" is returned unchanged. "Campus" and "Campuses" are
    ''' matched after trimming and lower-casing, and both return the singular.
    ''' </summary>
    Public Function Singular(ByVal pluralName As String) As String
        If pluralName.Trim.ToLower = "campuses" Then
            Singular = "Campus"
        ElseIf pluralName.Trim.ToLower = "campus" Then
            Singular = pluralName
        Else
            If Strings.Right(pluralName, 3) = "ies" Then
                Singular = Strings.Left(pluralName, pluralName.Length - 3) & "y"
            ElseIf Strings.Right(pluralName, 4) = "ches" Or Strings.Right(pluralName, 3) = "xes" Then
                Singular = Strings.Left(pluralName, pluralName.Length - 2)
            ElseIf Strings.Right(pluralName, 1) = "s" And Not Strings.Right(pluralName, 2) = "ss" Then
                Singular = Strings.Left(pluralName, pluralName.Length - 1)
            Else
                Singular = pluralName
            End If
        End If
    End Function
    Public Sub AdjustLVWidths(ByRef lv As ListView)
        For i As Integer = 0 To lv.Columns.Count - 1
            Dim c As ColumnHeader = lv.Columns.Item(i)
            Dim nHeaderWidth As Integer = 0

            ' Get the width of the column header.
            c.Width = -1
            ' In WinForms, Width -1 sizes the column to its longest item and -2 sizes it to its
            ' header text. Reading Width after each gives the two measured widths, and the larger
            ' one plus 5 pixels is kept.
            nHeaderWidth = c.Width

            ' Get the width of the column contents.
            c.Width = -2

            ' Adjust appropriately.
            c.Width = Math.Max(nHeaderWidth, c.Width) + 5
        Next
    End Sub
    ''' <summary>
    ''' Splits text into a non-numeric prefix, an integer with an optional sign, and the rest. For
    ''' example, "AB-12cd" gives "AB", -12 and "cd", and "1.5" gives "", 1 and ".5". remainder is
    ''' set only when a non-digit follows the number, and an empty origString assigns none of the
    ''' ByRef outputs.
    ''' </summary>
    Public Sub Val(ByVal origString As String, ByRef leadingString As String, ByRef leadingNumber As Decimal, ByRef remainder As String)
        If origString <> "" Then
            Dim s As Char = origString.Chars(0)
            Dim T1 As String = ""
            Dim T2 As String = ""
            ' A leading sign or digit means there is no prefix, and the sign becomes the first
            ' character of T2.
            If "-+0123456789".Contains(s) Then
                'must start as a numeric
                T1 = "" 'there is no leading string
                T2 = T2 & s.ToString

                For i As Int32 = 1 To origString.Length - 1
                    s = origString.Chars(i)
                    If "0123456789".Contains(s) Then
                        T2 = T2 & s.ToString
                    Else
                        remainder = origString.Substring(i)
                        Exit For
                    End If
                Next
            Else
                T1 = T1 & s.ToString
                'first character IS a leadingstring
                For i As Int32 = 1 To origString.Length - 1
                    s = origString.Chars(i)
                    ' The first sign or digit after the prefix starts the number. Any later sign
                    ' ends it, because only digits continue it.
                    If "-+0123456789".Contains(s) Then
                        'we have found the start of number
                        T2 = T2 & s.ToString
                        'T2 already started with sign character, so from start of T2 has >= 2 chars
                        For j As Int32 = i + 1 To origString.Length - 1
                            s = origString.Chars(j)
                            If "0123456789".Contains(s) Then
                                T2 = T2 & s.ToString
                            Else
                                remainder = origString.Substring(j)
                                ' Jumps past both loops once the remainder is captured.
                                GoTo FinishedLooking
                            End If
                        Next
                        Exit For 'string is completely complete
                    Else
                        T1 = T1 & s.ToString
                    End If
                Next
            End If
FinishedLooking:
            leadingString = T1
            Try
                ' T2 is empty when no number was found, as in "abc", and holds a bare sign in
                ' cases such as "x-". CDec throws in both cases, and the Catch turns the result
                ' into 0.
                leadingNumber = CDec(T2)
            Catch ex As Exception
                leadingNumber = CDec(0)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Resources are looked up under the gAppName prefix. Any failure, including a missing
    ''' resource, is swallowed and leaves gLockIcon and gUnlockIcon as they were.
    ''' </summary>
    Public Sub LoadLockImages()
        Try
            gLockIcon = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".lock.jpg"))
            gUnlockIcon = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".unlock.jpg"))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Formats with the VB runtime FormatCurrency, which uses the current culture's symbol, then
    ''' swaps "$" for CurrencySymbol. For example, with a "$" culture, 1234.5 and "£" give
    ''' "£1,234.50". The swap has an effect only when the formatted text contains "$".
    ''' </summary>
    Public Function FormatCurrency(Expression As [Object], Optional NumDigitsAfterDecimal As Integer = -1, Optional IncludeLeadingDigit As TriState = TriState.UseDefault, _
         Optional UseParensForNegativeNumbers As TriState = TriState.UseDefault, Optional GroupDigits As TriState = TriState.UseDefault, _
         Optional CurrencySymbol As String = "$") As String


        If IsNumeric(Expression) Then
            Dim formattedString As String = Microsoft.VisualBasic.Strings.FormatCurrency(Expression, NumDigitsAfterDecimal, IncludeLeadingDigit, UseParensForNegativeNumbers, GroupDigits)
            If CurrencySymbol <> "" And CurrencySymbol <> "$" Then
                Return formattedString.Replace("$", CurrencySymbol)
            End If
            Return formattedString
        End If
        ' Non-numeric input always returns CurrencySymbol followed by "0.00" and ignores
        ' NumDigitsAfterDecimal. With an empty CurrencySymbol it returns just "0.00".
        Return CurrencySymbol & "0.00"
    End Function


End Module
