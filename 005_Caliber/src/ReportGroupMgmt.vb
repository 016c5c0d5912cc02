' Runs report groups for one or more clients and holds small helper types used for sorting and
' sparse storage. ReportGroupMgmt gathers clients and report IDs, either through a chain of
' dialogs (ad-hoc) or from the "CRG" table of a supplied DataSet (saved group). It builds one
' ClientMassReportObject per client, filled with that client's retained-earnings GL accounts,
' fiscal-year start month and main module, and hands the list to MassReportGenerator. The last
' chosen output folder is kept in PDFPath.ini under the user's application data folder, read by
' GetPDFPath and written by SetPDFPath. Each public function of ReportGroupMgmt calls
' MethodTimeLogger Enter on entry, Fault and rethrow on an exception, and Log with the elapsed
' milliseconds in Finally.
Imports Common_Objects
Imports System.IO
Imports ReportsProject
Imports Reports
Imports System.Collections.Generic
Imports CommonClasses
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Public Class ReportGroupMgmt
    ''' <summary>
    ''' Set to Nothing just before RunReportGroup starts generating and assigned only when
    ''' GenerateReports returns True, so after a failed generation EmailResults reads Nothing rather
    ''' than an earlier run's results.
    ''' </summary>
    Dim mEmailResults As List(Of CommonClasses.RREmailResult)
    ''' <summary>
    ''' Shows the management dialog modally and returns True once it closes; any exception is logged
    ''' as a fault and rethrown to the caller.
    ''' </summary>
    Public Function ManageReportGroups() As Boolean
        ' An empty Type array makes GetMethod pick the parameterless overload; the same lookup is
        ' repeated for Fault and Log so all three log calls name the same method.
        LoggingService.MethodTimeLogger.Enter(GetType(ReportGroupMgmt).GetMethod("ManageReportGroups", New Type() {}), "Reports.Run Report Group", False)
        Dim sw = Stopwatch.StartNew()

        Try

            Dim frm As New frmManageReportGroups(0, "", gMgmtCO.UseCaliberWeb2, CustomerID, AlmeVo.Enums.CaliberMainModules.None)
            frm.ShowDialog()
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ReportGroupMgmt).GetMethod("ManageReportGroups", New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ReportGroupMgmt).GetMethod("ManageReportGroups", New Type() {}), sw.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try

    End Function

    ''' <summary>
    ''' Walks four dialogs in turn: report selection, client selection, date options and output
    ''' folder. Cancelling any of them returns True without generating anything, so True does not
    ''' prove that reports were produced. Failures inside that chain return False with the message
    ''' in erMsg.
    ''' </summary>
    Public Function RunAdHocReportGroup(ByVal arVisibleClients As ArrayList, ByRef erMsg As String) As Boolean
        ' The argument array captures erMsg as it is on entry, before generation can change it.
        LoggingService.MethodTimeLogger.Enter(GetType(ReportGroupMgmt).GetMethod("RunAdHocReportGroup", New Type() {GetType(ArrayList), GetType(String).MakeByRefType()}), "Reports.Run Ad-Hoc Report Group", New Object() {arVisibleClients, erMsg}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim sOutputDirectory As String = ""
            Dim bCombineReport As Boolean = False
            Dim sCombinedReportName As String = ""
            Try
                Dim arMassReportRunIDS As ArrayList
                Dim frmMassReportRun As New Reports.frmMassReportRun
                If frmMassReportRun.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return True
                Dim bShowTOC As Boolean = frmMassReportRun.ShowTOC
                arMassReportRunIDS = frmMassReportRun.SelectedReportIDS
                ' Reverses the selected IDs in place, so a selection of 3, 7, 9 is added to each
                ' client's ReportList as 9, 7, 3.
                arMassReportRunIDS.Reverse()
                bCombineReport = frmMassReportRun.CombineReport
                Dim frmRunReportGroup As New Reports.frmRunReportGroup(arVisibleClients, gcore.Clients.GetAllClients, True)
                If frmRunReportGroup.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return True

                Dim arClients As ArrayList = frmRunReportGroup.Clients
                Dim frmReportOptions As New frmReportOptions(True, False, False, False, False, False, False)
                frmReportOptions.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                Dim bUseCondensedCurrencyFormatting As Boolean = frmReportOptions.UseCondensedCurrencyFormatting
                If frmReportOptions.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return True
                Dim dStartDate As Date = frmReportOptions.FromDate
                Dim dEndDate As Date = frmReportOptions.ToDate
                ' The folder saved by the previous run pre-selects the browser, and the new choice
                ' is written back before generation starts, so it is remembered even when
                ' generation then fails.
                Dim selPath As String = Me.GetPDFPath
                Dim fd As New Windows.Forms.FolderBrowserDialog
                fd.SelectedPath = selPath
                If fd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return True
                sOutputDirectory = fd.SelectedPath
                Me.SetPDFPath(sOutputDirectory)
                Dim arClientReportInfo As New ArrayList
                ' i is never incremented, so every client object gets 0 in the constructor
                ' position that RunReportGroup fills with the cover sheet ID.
                Dim i As Integer = 0
                For Each co As SharedObjects.ComboObj In frmRunReportGroup.Clients
                    Dim OneClientList As New ReportGenUtility.ClientMassReportObject(co.ID, CStr(co.Tag), co.Text, 0, i, dStartDate, dEndDate)

                    For Each iReportID As Integer In arMassReportRunIDS
                        ' The Contains check drops repeated IDs and keeps the first occurrence, so
                        ' 9, 7, 9 becomes 9, 7.
                        If Not OneClientList.ReportList.Contains(iReportID) Then OneClientList.ReportList.Add(iReportID)
                    Next
                    ' A client with an empty report list is neither loaded nor passed to the
                    ' generator.
                    If OneClientList.ReportList.Count > 0 Then
                        ' A full client load supplies the retained-earnings accounts, fiscal-year
                        ' start month and main module copied onto the report object.
                        Dim c As Client = gcore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, co.ID)
                        OneClientList.REOperatingGLAccountID = c.RetainedEarningsOperatingGLAccountID
                        OneClientList.REReserveGLAccountID = c.RetainedEarningsReserveGLAccountID
                        OneClientList.FYStartMonth = c.FYStartMonth
                        OneClientList.ClientMM = c.MainModule
                        arClientReportInfo.Add(OneClientList)
                    End If
                Next
                Dim rg As New ReportGenUtility.MassReportGenerator(arClientReportInfo)
                ' sCombinedReportName starts empty and is passed to the generator; after a
                ' successful run it is used as the file to open or view.
                If Not rg.GenerateAdHocReports(sOutputDirectory, bCombineReport, sCombinedReportName, bShowTOC, erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try


            ' Lets pending window messages run, such as repaints left by the closed dialogs,
            ' before the modal message box appears.
            Application.DoEvents()
            MsgBox("Report process has completed successfully.", MsgBoxStyle.Information, gBrandName)
            ' A combined report is opened through the shell's file association. Otherwise the
            ' built-in viewer is tried, and if creating or showing it throws, the output folder is
            ' opened instead. An exception from Process.Start here is logged and rethrown rather
            ' than returned as False.
            If bCombineReport Then
                System.Diagnostics.Process.Start(sCombinedReportName)
            Else
                Try
                    Dim frmViewer As New PDFViewer.frmPDFReportViewer(sCombinedReportName, Globals.DT, gUsr, "")
                    frmViewer.Show()
                Catch ex As Exception
                    System.Diagnostics.Process.Start(sOutputDirectory)
                End Try
            End If

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ReportGroupMgmt).GetMethod("RunAdHocReportGroup", New Type() {GetType(ArrayList), GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ReportGroupMgmt).GetMethod("RunAdHocReportGroup", New Type() {GetType(ArrayList), GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Reports.Run Ad-Hoc Report Group")
        End Try
    End Function

    ''' <summary>
    ''' Returns the first line of the settings file, or "" when the file does not exist.
    ''' StreamReader.ReadLine returns Nothing for an empty file.
    ''' </summary>
    Public Function GetPDFPath() As String
        LoggingService.MethodTimeLogger.Enter(GetType(ReportGroupMgmt).GetMethod("GetPDFPath", New Type() {}), "Reports.Run Report Group", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim retPath As String = ""
            ' The path is joined with a literal backslash under the roaming application data
            ' folder.
            Dim iniFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\PDFPath.ini"
            If File.Exists(iniFileName) Then
                Dim sr As New StreamReader(iniFileName)
                retPath = sr.ReadLine
                sr.Close()
                sr.Dispose()
            End If
            Return retPath
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ReportGroupMgmt).GetMethod("GetPDFPath", New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ReportGroupMgmt).GetMethod("GetPDFPath", New Type() {}), sw.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try

    End Function

    ''' <summary>
    ''' Overwrites the settings file with a single line holding selPath. Any I/O error, such as a
    ''' missing Caliber folder, which FileStream does not create, is swallowed, so the method
    ''' returns True whenever it returns.
    ''' </summary>
    Public Function SetPDFPath(selPath As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(ReportGroupMgmt).GetMethod("SetPDFPath", New Type() {GetType(String)}), "Reports.Run Report Group", New Object() {selPath}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Try
                Dim iniFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\PDFPath.ini"
                ' FileMode.Create truncates an existing file, so only the newest path is kept.
                Dim fStream As New FileStream(iniFileName, FileMode.Create, FileAccess.Write)
                Dim writer As New StreamWriter(fStream)
                writer.WriteLine(selPath)
                ' The writer is flushed before the stream so buffered text reaches the file.
                ' Closing the StreamWriter also closes fStream, which makes the later Close and
                ' Dispose calls on fStream no-ops.
                writer.Flush()
                fStream.Flush()
                writer.Close()
                fStream.Close()
                writer.Dispose()
                fStream.Dispose()
            Catch ex As Exception
            End Try

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ReportGroupMgmt).GetMethod("SetPDFPath", New Type() {GetType(String)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ReportGroupMgmt).GetMethod("SetPDFPath", New Type() {GetType(String)}), sw.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try

    End Function

    ''' <summary>
    ''' Runs a saved group without any dialogs. Reports for each client come from the rows of
    ''' dsReportGroup's "CRG" table that match the group and client. Returns False with erMsg set on
    ''' failure, and EmailResults is filled after a successful run.
    ''' </summary>
    Public Function RunReportGroup(ByVal arClients As ArrayList, ByVal dsReportGroup As DataSet,
                                   ByVal iReportGroupID As Integer, ByVal iCoverSheetID As Integer,
                                   ByVal sReportGroupName As String, ByVal dStartDate As Date, ByVal dEndDate As Date,
                                   ByVal sInputDirectory As String, ByVal bShowTOC As Boolean, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(ReportGroupMgmt).GetMethod("RunReportGroup", New Type() {GetType(ArrayList), GetType(DataSet), GetType(Integer), GetType(Integer), GetType(String), GetType(Date), GetType(Date), GetType(String), GetType(Boolean), GetType(String).MakeByRefType()}), "Reports.Run Report Group", New Object() {arClients, dsReportGroup, iReportGroupID, iCoverSheetID, sReportGroupName, dStartDate, dEndDate, sInputDirectory, bShowTOC, erMsg}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim arClientReportInfo As New ArrayList
                For Each co As SharedObjects.ComboObj In arClients
                    ' Unlike the ad-hoc path, the group and cover sheet IDs are passed so the
                    ' generator can use them for this run.
                    Dim OneClientList As New ReportGenUtility.ClientMassReportObject(co.ID, CStr(co.Tag), co.Text, iReportGroupID, iCoverSheetID, dStartDate, dEndDate)
                    Dim dar As DataRow()
                    ' The filter is built by string concatenation from the two IDs, and the rows
                    ' come back sorted ascending by DisplayIndex.
                    dar = dsReportGroup.Tables("CRG").Select("ReportGroupID = " & xNullFunctions.iNull(iReportGroupID, 1) & " AND ClientID =" & xNullFunctions.iNull(co.ID, 1), "DisplayIndex")
                    For i As Integer = 0 To dar.Length - 1
                        Dim row As DataRow = dar(i)
                        Try
                            ' If reading ReportGroupReportsID throws, for example because the
                            ' table has no such column and the DataRow indexer raises
                            ' ArgumentException, the entry is added with 0 and the same ReportID.
                            OneClientList.NewReportList.Add(New ReportGenUtility.ReportListObject(xNullFunctions.iNull(row("ReportGroupReportsID")), xNullFunctions.iNull(row("ReportID"))))
                        Catch
                            OneClientList.NewReportList.Add(New ReportGenUtility.ReportListObject(0, xNullFunctions.iNull(row("ReportID"))))
                        End Try
                    Next
                    ' Reversal turns rows ordered by DisplayIndex 1, 2, 3 into a list of 3, 2, 1,
                    ' matching the reversal done on the ad-hoc path.
                    OneClientList.NewReportList.Reverse()
                    If OneClientList.NewReportList.Count > 0 Then
                        Dim c As Client = gcore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, co.ID)
                        OneClientList.REOperatingGLAccountID = c.RetainedEarningsOperatingGLAccountID
                        OneClientList.REReserveGLAccountID = c.RetainedEarningsReserveGLAccountID
                        OneClientList.FYStartMonth = c.FYStartMonth
                        OneClientList.ClientMM = c.MainModule
                        arClientReportInfo.Add(OneClientList)
                    End If
                Next
                mEmailResults = Nothing
                Dim rg As New ReportGenUtility.MassReportGenerator(arClientReportInfo)
                Try
                    If Not rg.GenerateReports(sInputDirectory, sReportGroupName, iReportGroupID, iCoverSheetID, bShowTOC, erMsg) Then
                        Return False
                    End If
                    mEmailResults = rg.EmailResults
                Finally
                    rg.Dispose()
                End Try
            Catch ex As Exception
                ' Any exception here returns False with its message in erMsg, without reaching the
                ' outer fault logger.
                erMsg = ex.Message
                Return False
            End Try


            ' Drains pending window messages before returning to the caller.
            Application.DoEvents()
            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ReportGroupMgmt).GetMethod("RunReportGroup", New Type() {GetType(ArrayList), GetType(DataSet), GetType(Integer), GetType(Integer), GetType(String), GetType(Date), GetType(Date), GetType(String), GetType(Boolean), GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ReportGroupMgmt).GetMethod("RunReportGroup", New Type() {GetType(ArrayList), GetType(DataSet), GetType(Integer), GetType(Integer), GetType(String), GetType(Date), GetType(Date), GetType(String), GetType(Boolean), GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

    ''' <summary>
    ''' Returns whatever the generator exposed after the last successful RunReportGroup, and Nothing
    ''' before any run or after a failed generation.
    ''' </summary>
    Public ReadOnly Property EmailResults As List(Of CommonClasses.RREmailResult)
        Get
            Return mEmailResults
        End Get
    End Property

End Class

''' <summary>
''' Wraps one row that has the columns RolePropertyName, RolePropertyID, Description and
''' AccountingFunction; a row missing any of these makes the constructor throw. ToString returns the
''' name, so lists and combo boxes show it by name.
''' </summary>
Public Class RoleProperty
    Private mID As Integer, mText As String
    Private mDescription As String
    Private mAccountingFunction As Boolean = False

    Public Sub New(ByVal dr As DataRow)
        mText = sNull(dr("RolePropertyName"))
        mID = iNull(dr("RolePropertyID"))
        mDescription = sNull(dr("Description"))
        mAccountingFunction = bNull(dr("AccountingFunction"))
    End Sub

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property
    Public Property AccountingFunction() As Boolean
        Get
            Return mAccountingFunction
        End Get
        Set(ByVal Value As Boolean)
            mAccountingFunction = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mText
    End Function
End Class
''' <summary>
''' mSortIndex selects the sort key: 0 treats all labels as equal, 1 sorts by account number, 2 by
''' address and then unit, 3 by display name, 4 by last name and then display name, 5 by lot number
''' and 6 by unit number.
''' </summary>
Public Class AddressLabelSorter
    Implements IComparer

    Dim mSortIndex As Integer = 0
    Sub New(ByVal idx As Integer)
        mSortIndex = idx
    End Sub

    ''' <summary>
    ''' Arguments that are not AddLabelInfo make the cast throw, and the pair compares as equal.
    ''' </summary>
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Try
            Dim mo As Common_Objects.AddLabelInfo = CType(x, Common_Objects.AddLabelInfo)
            Dim oo As Common_Objects.AddLabelInfo = CType(y, Common_Objects.AddLabelInfo)

            Dim teller As Integer
            Dim noemer As Integer
            Dim success As Boolean
            ' An index outside 0 to 6 matches no Case and the function ends without a Return, so
            ' VB returns the Integer default of 0.
            Select Case mSortIndex
                Case 0
                    Return 0
                Case 1
                    If mo.AccountNumber > oo.AccountNumber Then
                        Return 1
                    ElseIf mo.AccountNumber < oo.AccountNumber Then
                        Return -1
                    End If
                    Return 0
                Case 2 'address
                    ' The string relational operators follow the file's Option Compare setting,
                    ' not String.Compare.
                    If mo.Address1 > oo.Address1 Then
                        Return 1
                    ElseIf mo.Address1 < oo.Address1 Then
                        Return -1
                    End If
                    ' Labels with the same Address1 are ordered by UnitNumber.
                    If mo.UnitNumber > oo.UnitNumber Then
                        Return 1
                    ElseIf mo.UnitNumber < oo.UnitNumber Then
                        Return -1
                    End If
                    Return 0
                Case 3 'name
                    If mo.DisplayName > oo.DisplayName Then
                        Return 1
                    ElseIf mo.DisplayName < oo.DisplayName Then
                        Return -1
                    End If
                    Return 0
                Case 4
                    ' Labels with the same last name are ordered by display name.
                    If mo.LastName > oo.LastName Then
                        Return 1
                    ElseIf mo.LastName < oo.LastName Then
                        Return -1
                    End If
                    If mo.DisplayName > oo.DisplayName Then
                        Return 1
                    ElseIf mo.DisplayName < oo.DisplayName Then
                        Return -1
                    End If
                    Return 0
                Case 5
                    ' Numeric order is used only when both lot numbers parse as integers, for
                    ' example "12" after "9". A lot number that parses sorts before one that does
                    ' not. Otherwise String.Compare orders the values with the current culture,
                    ' for example "12A" before "9A", and an empty value before a non-empty one.
                    success = True
                    ' Integer.Parse throws on empty, Nothing, non-digit or overflowing text, which
                    ' clears success. Text such as "007" parses as 7 and compares equal to "7".
                    Try
                        teller = Integer.Parse(mo.LotNumber)
                    Catch ex As Exception
                        success = False
                    End Try
                    Try
                        noemer = Integer.Parse(oo.LotNumber)
                    Catch ex As Exception
                        success = False
                    End Try
                    If success Then
                        If teller > noemer Then
                            Return 1
                        ElseIf teller < noemer Then
                            Return -1
                        Else
                            Return 0
                        End If
                    Else
                        ' This branch runs only when at least one value failed to parse, so both
                        ' flags are never True here. For example, "9" against "B" returns -1.
                        Dim moNumeric As Boolean = Integer.TryParse(mo.LotNumber, teller)
                        Dim ooNumeric As Boolean = Integer.TryParse(oo.LotNumber, noemer)
                        If moNumeric Then Return -1
                        If ooNumeric Then Return 1
                        ' VB string comparison treats Nothing as equal to "", so two missing lot
                        ' numbers compare as equal.
                        If mo.LotNumber <> "" Or oo.LotNumber <> "" Then
                            Return String.Compare(mo.LotNumber, oo.LotNumber)
                        End If
                        Return 0
                    End If

                ' Unlike lot numbers, no numeric-first rule applies here: "5" against "A" and "12"
                ' against "9A" are both decided by the culture-aware String.Compare.
                Case 6
                    ' Numeric order when both UnitNumber values parse, otherwise String.Compare.
                    success = True
                    Try
                        teller = Integer.Parse(mo.UnitNumber)
                    Catch ex As Exception
                        success = False
                    End Try
                    Try
                        noemer = Integer.Parse(oo.UnitNumber)
                    Catch ex As Exception
                        success = False
                    End Try
                    If success Then
                        If teller > noemer Then
                            Return 1
                        ElseIf teller < noemer Then
                            Return -1
                        Else
                            Return 0
                        End If
                    Else
                        If mo.UnitNumber <> "" Or oo.UnitNumber <> "" Then
                            Return String.Compare(mo.UnitNumber, oo.UnitNumber)
                        End If
                        Return 0
                    End If
            End Select

        Catch ex As Exception
            ' A failed cast or any other exception makes the pair compare as equal.
            Return 0
        End Try

    End Function
End Class


''' <summary>
''' Orders ColSetting objects ascending by DisplayIndex. Arguments of any other type make the cast
''' throw, and the pair compares as equal.
''' </summary>
Public Class ColSorter
    Implements IComparer
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Try
            If CType(x, Common_Objects.ColumnSettings.ColSetting).DisplayIndex > CType(y, Common_Objects.ColumnSettings.ColSetting).DisplayIndex Then
                Return 1
            ElseIf CType(x, Common_Objects.ColumnSettings.ColSetting).DisplayIndex < CType(y, Common_Objects.ColumnSettings.ColSetting).DisplayIndex Then
                Return -1
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function
End Class

''' <summary>
''' Orders grid columns ascending by VisibleIndex. Hidden columns, whose VisibleIndex is -1, sort
''' before visible ones. The stored view is not read by Compare.
''' </summary>
Public Class DXDisplayColumnSorter
    Implements IComparer(Of DevExpress.XtraGrid.Columns.GridColumn)
    Private _gv As DevExpress.XtraGrid.Views.Grid.GridView

    Public Sub New(ByRef gv As DevExpress.XtraGrid.Views.Grid.GridView)
        _gv = gv
    End Sub

    Public Function Compare(x As DevExpress.XtraGrid.Columns.GridColumn, y As DevExpress.XtraGrid.Columns.GridColumn) As Integer Implements IComparer(Of DevExpress.XtraGrid.Columns.GridColumn).Compare

        If x.VisibleIndex > y.VisibleIndex Then
            Compare = 1
        ElseIf x.VisibleIndex < y.VisibleIndex Then
            Compare = -1
        Else
            Compare = 0
        End If

    End Function
End Class

''' <summary>
''' With isTopBottom True the panels are ordered by Location.Y, otherwise by Location.X. dir True
''' puts the smaller coordinate first, so panels at Y 10 and Y 200 sort with Y 10 first; dir False
''' reverses this.
''' </summary>
Public Class DockPanelSorter
    Implements IComparer(Of DevExpress.XtraBars.Docking.DockPanel)
    Private _dir As Boolean = False
    Private _IsTopBottom As Boolean = True

    Sub New(ByVal dir As Boolean, ByVal isTopBottom As Boolean)
        _dir = dir
        _IsTopBottom = isTopBottom
    End Sub
    Public Function Compare(x As DevExpress.XtraBars.Docking.DockPanel, y As DevExpress.XtraBars.Docking.DockPanel) As Integer Implements IComparer(Of DevExpress.XtraBars.Docking.DockPanel).Compare
        'Choose top-down or left-right sort
        If _IsTopBottom Then
            'Then choose highest first
            If x.Location.Y < y.Location.Y Then
                ' IIf evaluates both branches and returns Object, which is converted to the
                ' Integer result.
                Compare = IIf(_dir, -1, 1)
            ElseIf x.Location.Y > y.Location.Y Then
                Compare = IIf(_dir, 1, -1)
            Else
                Compare = 0
            End If
        Else
            'Then choose left most location for first
            If x.Location.X < y.Location.X Then
                Compare = IIf(_dir, -1, 1)
            ElseIf x.Location.X > y.Location.X Then
                Compare = IIf(_dir, 1, -1)
            Else
                Compare = 0
            End If
        End If
    End Function

End Class

''' <summary>
''' Orders rows by their position in their own table's Rows collection. IndexOf searches linearly,
''' so each comparison scans the table. A row not present in Rows gets -1 and sorts first.
''' </summary>
Public Class DXRowIndexSorter
    Implements IComparer(Of DataRow)

    Public Function Compare(x As DataRow, y As DataRow) As Integer Implements IComparer(Of DataRow).Compare

        If x.Table.Rows.IndexOf(x) > y.Table.Rows.IndexOf(y) Then
            Compare = 1
        ElseIf x.Table.Rows.IndexOf(x) < y.Table.Rows.IndexOf(y) Then
            Compare = -1
        Else
            Compare = 0
        End If
    End Function
End Class

''' <summary>
''' Orders rows ascending by their TemplateID value after conversion through iNull.
''' </summary>
Public Class DXViolationRowTemplateSorter
    Implements IComparer(Of DataRow)

    Public Function Compare(x As DataRow, y As DataRow) As Integer Implements IComparer(Of DataRow).Compare

        Dim xCount As Integer = xNullFunctions.iNull(x("TemplateID"))
        Dim yCount As Integer = xNullFunctions.iNull(y("TemplateID"))

        If xCount > yCount Then
            Compare = 1
        ElseIf xCount < yCount Then
            Compare = -1
        Else
            Compare = 0
        End If
    End Function
End Class

''' <summary>
''' Only indices that have been set take space in the dictionary. Reading an unset index returns
''' Nothing, which is the default of T: 0 for Integer and a null reference for reference types.
''' </summary>
Public Class SparseVector(Of T)
    Private store As Dictionary(Of Integer, T)
    Public Property CurrentIndex As Integer
    Public Sub New()
        store = New Dictionary(Of Integer, T)
        CurrentIndex = 0
    End Sub
    ''' <summary>
    ''' Reads and writes the slot at CurrentIndex, so CurrentIndex must be moved before the value is
    ''' accessed.
    ''' </summary>
    Public Property CurrentValue As Object
        Get
            Return GetValue(CurrentIndex)
        End Get
        Set(ByVal value As Object)
            SetValue(CurrentIndex, value)
        End Set
    End Property
    Public Function GetValue(index As Integer) As T
        If store.ContainsKey(index) Then
            Return store(index)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Storing Nothing removes the entry rather than keeping it. For a value-type T, Is Nothing is
    ''' always False, so a value such as 0 is stored instead of removed.
    ''' </summary>
    Public Sub SetValue(index As Integer, ByRef value As T)
        If value Is Nothing Then
            If store.ContainsKey(index) Then
                store.Remove(index)
            End If
        Else
            store(index) = value
        End If
    End Sub
End Class
