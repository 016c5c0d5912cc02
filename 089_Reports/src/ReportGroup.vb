' Holds one report group: its name, cover sheet, delivery settings and list of child reports,
' plus, when loaded for a client, the master group's child reports to compare against. The DataRow
' constructor builds the child list from a DataSet and attaches to each child either its own
' override parameter rows or the default rows. AddChildReport and RemoveChildReport edit the list
' in memory and record removals, and most setters mark the object changed. Save or SaveOverride
' then runs a stored procedure for the group and passes each kept and removed child to
' SaveChildReport, which stamps the current group ID onto the child before the child writes
' itself.
Imports System.Data.OleDb
Imports Reports.ReportsData
Imports CaliberData
Imports AlmeVo
Imports SharedObjects.Globals
Imports LoggingService

Public Class ReportGroup

#Region "Private Vars"
    ''' <summary>
    ''' Client the group is loaded for. A value above 0 switches on the master load in the
    ''' constructor and the master-list comparison in Save, and the value is passed to every child
    ''' save.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mReportGroupID As Integer
    Private mReportGroupName As String = ""
    Private mIsDeleted As Boolean = False
    Private mIsLoaded As Boolean = False
    ''' <summary>
    ''' Children currently in the group, as ChildReportGroup objects. ChildReports hands out this
    ''' same list, so callers that edit it directly bypass change tracking.
    ''' </summary>
    Private mARChildReports As ArrayList
    ''' <summary>
    ''' Child reports of the master group. The DataRow constructor fills it only when given a client
    ''' ID above 0. Save and SaveOverride use it only to decide how a child or a removal is written.
    ''' </summary>
    Private mARMasterChildReports As ArrayList
    ''' <summary>
    ''' Holds the ReportComboObj items passed to RemoveChildReport, not ChildReportGroup objects. It
    ''' stays Nothing until the first removal, so every reader checks for Nothing first.
    ''' </summary>
    Private mARRemovedReports As ArrayList 'Keep track of removed reports
    ''' <summary>
    ''' Dirty flag that gates Save and SaveOverride. Value-changing setters, list edits and the
    ''' new-group constructor set it. Nothing in this class clears it; callers do that through
    ''' Changed.
    ''' </summary>
    Private mBChanged As Boolean = False
    Private mCoverSheetID As Integer = 0
    ''' <summary>
    ''' E-mail this report to these address(es)
    ''' </summary>
    Private mSendEmail As Boolean
    Private mEmailAddresses As String
    Private mPostToWeb As Boolean
    Private mWebCategoryID As Integer
    Private mUseDynamicFolder As Boolean
    Private mDynamicFolderFormat As String
    Private mResale As Boolean
    Private mOverwriteReport As Boolean
#End Region

#Region "Properties"
    Public ReadOnly Property ChildReports() As ArrayList
        Get
            Return mARChildReports
        End Get
    End Property

    Public Property CoverSheetID() As Integer
        Get
            Return mCoverSheetID
        End Get
        Set(ByVal Value As Integer)
            ' Only a real change marks the group dirty, so assigning the same value back leaves
            ' Changed as it was.
            If mCoverSheetID <> Value Then
                mBChanged = True
            End If
            mCoverSheetID = Value
        End Set
    End Property

    Public Property ReportGroupID() As Integer
        Get
            Return mReportGroupID
        End Get
        Set(ByVal Value As Integer)
            ' Unlike the other setters this one does not touch mBChanged. Save also overwrites the
            ' field with the ID the stored procedure returns.
            mReportGroupID = Value
        End Set
    End Property

    Public Property ReportGroupName() As String
        Get
            Return mReportGroupName
        End Get
        Set(ByVal Value As String)
            If mReportGroupName <> Value Then
                mBChanged = True
            End If
            mReportGroupName = Value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If mIsDeleted <> Value Then
                mBChanged = True
            End If
            mIsDeleted = Value
        End Set
    End Property

    Public Property IsLoaded() As Boolean
        Get
            Return mIsLoaded
        End Get
        Set(ByVal Value As Boolean)
            mIsLoaded = Value
        End Set
    End Property

    Public Property Changed() As Boolean
        Get
            Return mBChanged
        End Get
        Set(ByVal Value As Boolean)
            mBChanged = Value
        End Set
    End Property

#Region "Overrides"
    Public Property SendEmail() As Boolean
        Get
            Return mSendEmail
        End Get
        Set(ByVal value As Boolean)
            ' The delivery settings follow the same change rule as CoverSheetID. They reach the
            ' database only through LoadOverrideDBParams, so Save alone does not write them.
            If mSendEmail <> value Then mBChanged = True
            mSendEmail = value
        End Set
    End Property

    Public Property EmailAddresses() As String
        Get
            Return mEmailAddresses
        End Get
        Set(ByVal value As String)
            If mEmailAddresses <> value Then mBChanged = True
            mEmailAddresses = value
        End Set
    End Property

    Public Property PostToWeb() As Boolean
        Get
            Return mPostToWeb
        End Get
        Set(ByVal value As Boolean)
            If mPostToWeb <> value Then mBChanged = True
            mPostToWeb = value
        End Set
    End Property

    Public Property WebCategoryID() As Integer
        Get
            Return mWebCategoryID
        End Get
        Set(ByVal value As Integer)
            If mWebCategoryID <> value Then mBChanged = True
            mWebCategoryID = value
        End Set
    End Property

    Public Property UseDynamicFolder() As Boolean
        Get
            Return mUseDynamicFolder
        End Get
        Set(ByVal value As Boolean)
            If mUseDynamicFolder <> value Then mBChanged = True
            mUseDynamicFolder = value
        End Set
    End Property

    Public Property DynamicFolderFormat() As String
        Get
            Return mDynamicFolderFormat
        End Get
        Set(ByVal value As String)
            If mDynamicFolderFormat <> value Then mBChanged = True
            mDynamicFolderFormat = value
        End Set
    End Property

    Public Property Resale() As Boolean
        Get
            Return mResale
        End Get
        Set(ByVal value As Boolean)
            If mResale <> value Then mBChanged = True
            mResale = value
        End Set
    End Property

    Public Property OverwriteReport() As Boolean
        Get
            Return mOverwriteReport
        End Get
        Set(ByVal value As Boolean)
            If mOverwriteReport <> value Then mBChanged = True
            mOverwriteReport = value
        End Set
    End Property
#End Region

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Starts a new group with empty lists, marked loaded and changed so the first Save writes it.
    ''' mClientID and mReportGroupID keep their defaults of 0, so Save takes the branch without the
    ''' master-list comparison.
    ''' </summary>
    Public Sub New(iClientID As Integer)
        mARChildReports = New ArrayList
        mARMasterChildReports = New ArrayList
        mIsLoaded = True
        mBChanged = True
    End Sub

    ''' <summary>
    ''' Builds a group from a row of its own table plus a DataSet of related tables.
    ''' ReportGroup_Reports must be present. Params is checked for the group's own children, but
    ''' when iClientID is above 0 both MasterReportGroup_Reports and Params are read unchecked; the
    ''' Tables indexer gives Nothing for a missing name.
    ''' </summary>
    Public Sub New(dr As DataRow, ds As DataSet, iClientID As Integer)
        Dim i As Integer
        mClientID = iClientID
        mReportGroupID = iNull(dr("ReportGroupID"))
        mReportGroupName = sNull(dr("ReportGroupName"))

        mARChildReports = New ArrayList
        mARMasterChildReports = New ArrayList

        ' Optional columns are read only when the source table has them, so the same constructor
        ' serves queries that return just ID and name. Missing columns keep their defaults: False,
        ' 0, or Nothing for the two strings.
        If dr.Table.Columns.Contains("CoverSheetID") Then mCoverSheetID = iNull(dr("CoverSheetID"))
        If dr.Table.Columns.Contains("SendEmail") Then mSendEmail = bNull(dr("SendEmail"))
        If dr.Table.Columns.Contains("EmailAddresses") Then mEmailAddresses = sNull(dr("EmailAddresses"))
        If dr.Table.Columns.Contains("PostToWeb") Then mPostToWeb = bNull(dr("PostToWeb"))
        If dr.Table.Columns.Contains("WebCategoryID") Then mWebCategoryID = iNull(dr("WebCategoryID"))
        If dr.Table.Columns.Contains("UseDynamicFolder") Then mUseDynamicFolder = bNull(dr("UseDynamicFolder"))
        If dr.Table.Columns.Contains("DynamicFolderFormat") Then mDynamicFolderFormat = sNull(dr("DynamicFolderFormat"))
        If dr.Table.Columns.Contains("Resale") Then mResale = bNull(dr("Resale"))
        If dr.Table.Columns.Contains("OverwriteReport") Then mOverwriteReport = bNull(dr("OverwriteReport"))

        ' Each matching link row becomes one ChildReportGroup built from that row, with ReportID
        ' and DisplayIndex copied onto it and its Text left blank.
        Dim drReports() As DataRow = ds.Tables("ReportGroup_Reports").Select("ReportGroupID = " & iNull(mReportGroupID, 1))
        For Each dsdr As DataRow In drReports
            Dim cReportGroup As New ChildReportGroup(dsdr)
            cReportGroup.ReportID = iNull(dsdr("ReportID"))
            cReportGroup.DisplayOrder = iNull(dsdr("DisplayIndex"))
            cReportGroup.Text = ""

            If ds.Tables.Contains("Params") Then
                ' Two passes run over the same Params rows. The first only sets bIsOverrides when
                ' any row belongs to this exact child link, meaning its ReportGroupReportsID
                ' equals the child's ReportGroupReportID. The second pass then picks the rows to
                ' keep.
                Dim bIsOverrides As Boolean = False
                'load the overrides
                Dim dtr() As DataRow = ds.Tables("Params").Select("ReportID = " & iNull(cReportGroup.ReportID, 1) & " And ReportGroupID = " & iNull(mReportGroupID, 1))
                For i = 0 To dtr.Length - 1
                    Dim pmx As New ReportParam(dtr(i))
                    If pmx.ReportGroupReportsID = cReportGroup.ReportGroupReportID Then
                        bIsOverrides = True
                        Exit For
                    End If
                Next

                Dim drParams() As DataRow = ds.Tables("Params").Select("ReportID = " & iNull(cReportGroup.ReportID, 1) & " And ReportGroupID = " & iNull(mReportGroupID, 1))
                For i = 0 To drParams.Length - 1
                    Dim pm As New ReportParam(drParams(i))
                    ' VB evaluates Not before And and And before Or. A row is taken when it
                    ' belongs to this link, or when no override exists and it is a default row
                    ' with ReportGroupReportsID 0. Example: link 7 with rows tagged 0, 0 and 7
                    ' keeps only the 7 row; with rows tagged 0 and 0 it keeps both.
                    If pm.ReportGroupReportsID = cReportGroup.ReportGroupReportID Or Not bIsOverrides And pm.ReportGroupReportsID = 0 Then
                        ' A Landscape parameter only sets the child's Landscape flag and is never
                        ' added to ReportParams.
                        If pm.ParamType = ReportParam.ParamTypes.Landscape Then
                            cReportGroup.Landscape = True
                        Else : cReportGroup.ReportParams.Add(pm)
                        End If
                    End If
                Next
            End If

            mARChildReports.Add(cReportGroup)
        Next

        'Load Master Report
        If iClientID > 0 Then
            ' Master children are found by this group's ID in the master table. The same two-pass
            ' override rule picks their parameters.
            Dim drMasterRelay() As DataRow = ds.Tables("MasterReportGroup_Reports").Select("ReportGroupID = " & iNull(mReportGroupID, 1))
            For Each dsdr As DataRow In drMasterRelay
                Dim cReportGroup As New ChildReportGroup(dsdr)
                cReportGroup.ReportID = iNull(dsdr("ReportID"))
                cReportGroup.DisplayOrder = iNull(dsdr("DisplayIndex"))
                cReportGroup.Text = ""
                Dim bIsOverrides As Boolean = False
                'load the overrides
                Dim dtr() As DataRow = ds.Tables("Params").Select("ReportID = " & iNull(cReportGroup.ReportID, 1))
                For i = 0 To dtr.Length - 1
                    Dim pmx As New ReportParam(dtr(i))
                    If pmx.ReportGroupReportsID = cReportGroup.ReportGroupReportID Then
                        bIsOverrides = True
                        Exit For
                    End If
                Next

                Dim drParams() As DataRow = ds.Tables("Params").Select("ReportID = " & iNull(cReportGroup.ReportID, 1))
                For i = 0 To drParams.Length - 1
                    Dim pm As New ReportParam(drParams(i))
                    If pm.ReportGroupReportsID = cReportGroup.ReportGroupReportID Or Not bIsOverrides And pm.ReportGroupReportsID = 0 Then
                        If pm.ParamType = ReportParam.ParamTypes.Landscape Then
                            cReportGroup.Landscape = True
                        Else
                            cReportGroup.ReportParams.Add(pm)
                        End If
                    End If
                Next
                mARMasterChildReports.Add(cReportGroup)
            Next
        End If
    End Sub
#End Region

#Region "Sub/Function"

    ''' <summary>
    ''' Adds a combo selection as a child. Reusing the ChildReportGroup stored in Tag keeps whatever
    ''' was loaded for it; otherwise a fresh child is built from the combo's report type and this
    ''' group's current ID. No duplicate check is made, so adding the same report twice gives two
    ''' entries.
    ''' </summary>
    Public Sub AddChildReport(cbo As ReportComboObj)
        ' Each method here follows one pattern: log entry, time the body, log and rethrow any
        ' fault, and log the elapsed milliseconds in Finally.
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("AddChildReport", {GetType(ReportComboObj)}), "Reports.Run Report Group", New Object() {cbo}, False)
        Dim cReportGroup As ChildReportGroup
        Dim methodTimer = Stopwatch.StartNew()

        Try
            If TypeOf cbo.Tag Is ChildReportGroup Then
                cReportGroup = DirectCast(cbo.Tag, ChildReportGroup)
            Else
                cReportGroup = New ChildReportGroup(cbo.ReportType, ReportGroupID)
            End If

            cReportGroup.ReportID = cbo.ID
            cReportGroup.Text = cbo.Text

            mARChildReports.Add(cReportGroup)

            'Check if we had already removed it before, it was possible to remove a child report, then put it back in without saving, readding the child then removes it from list of removals
            If mARRemovedReports IsNot Nothing AndAlso mARRemovedReports.Contains(cbo) Then mARRemovedReports.Remove(cbo)

            mBChanged = True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("AddChildReport", {GetType(ReportComboObj)}), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("AddChildReport", {GetType(ReportComboObj)}), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

    Public Sub RemoveChildReport(cbo As ReportComboObj)
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("RemoveChildReport", {GetType(ReportComboObj)}), "Reports.Run Report Group", New Object() {cbo}, False)
        Dim cReportGroup As ChildReportGroup
        Dim methodTimer = Stopwatch.StartNew()

        Try
            ' Only the first child whose ReportID matches the combo's ID is removed. Exit For is
            ' required because continuing a For Each over an ArrayList after removing from it
            ' throws InvalidOperationException.
            For Each cReportGroup In mARChildReports
                If cbo.ID = cReportGroup.ReportID Then
                    mARChildReports.Remove(cReportGroup)
                    Exit For
                End If
            Next cReportGroup
            If mARRemovedReports Is Nothing Then mARRemovedReports = New ArrayList
            ' The combo is recorded even when no child matched. Contains compares with Equals, so
            ' an item already listed is not added twice.
            If Not mARRemovedReports.Contains(cbo) Then mARRemovedReports.Add(cbo)
            mBChanged = True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("RemoveChildReport", {GetType(ReportComboObj)}), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("RemoveChildReport", {GetType(ReportComboObj)}), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

    Public Function Save(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("Save", {GetType(String).MakeByRefType()}), "Reports.Run Report Group", New Object() {erMsg}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try
            ' This inner Try turns any exception into a False result with ex.Message in erMsg.
            ' Callers therefore learn of failures from the return value, and the first failing
            ' write stops the remaining ones.
            Try
                ' Only mBChanged gates the write. The delivery setters also set it when a value
                ' changes.
                If Not mBChanged Then Return True

                Dim prms() As OleDbParameter = LoadDBParams()
                If Not DT.ExecuteSP("[SaveReportGroup]", prms, erMsg) Then Return False
                ' The new ID is read from the last parameter, which relies on @NewID staying last
                ' in LoadDBParams. It is stored before the children are saved so that
                ' SaveChildReport stamps it onto each of them, which matters for a new group whose
                ' ID was 0.
                mReportGroupID = iNull(prms(prms.Length - 1).Value, 0)

                ' For a client, each child is matched against the master list. It is saved once
                ' per master entry with the same ReportID, or once if none matches, with the same
                ' flags either way. Example: report 5 listed once in the master gives one save,
                ' and report 9 absent from the master also gives one.
                If mClientID > 0 Then
                    For Each cReportGroup As ChildReportGroup In mARChildReports
                        Dim bExists As Boolean = False
                        For Each xcrp As ChildReportGroup In mARMasterChildReports
                            If xcrp.ReportID = cReportGroup.ReportID Then
                                If Not SaveChildReport(cReportGroup, False, False, erMsg) Then Return False
                                bExists = True
                            End If
                        Next
                        If Not bExists Then
                            If Not SaveChildReport(cReportGroup, False, False, erMsg) Then Return False
                        End If
                    Next
                Else
                    For Each cReportGroup As ChildReportGroup In mARChildReports
                        If Not SaveChildReport(cReportGroup, False, False, erMsg) Then Return False
                    Next cReportGroup
                End If

                If mARRemovedReports IsNot Nothing Then
                    For Each cbo As ReportComboObj In mARRemovedReports
                        Dim cReportGroup As ChildReportGroup
                        ' Reuses the child stored in Tag when there is one. Otherwise Tag is cast
                        ' to a report type to build a fresh child, which then gets the combo's ID.
                        If TypeOf cbo.Tag Is ChildReportGroup Then
                            cReportGroup = DirectCast(cbo.Tag, ChildReportGroup)
                        Else
                            cReportGroup = New ChildReportGroup(CType(cbo.Tag, Enums.ReportTypes), ReportGroupID)
                        End If
                        cReportGroup.ReportID = cbo.ID

                        Dim bExists As Boolean = False
                        ' A removed report that the client's master group also holds is saved with
                        ' the removed flag, and Continue For skips the deleted-flag call below.
                        If mClientID > 0 Then
                            For Each xcrp As ChildReportGroup In mARMasterChildReports
                                If xcrp.ReportID = cReportGroup.ReportID Then
                                    bExists = True
                                    If Not SaveChildReport(cReportGroup, False, True, erMsg) Then
                                        Return False
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next
                            If bExists Then Continue For
                        End If

                        ' Reached for every removal not matched in the master list, including all
                        ' removals when mClientID is 0. These are saved with the deleted flag set.
                        If Not SaveChildReport(cReportGroup, True, False, erMsg) Then Return False
                    Next
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("Save", {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("Save", {GetType(String).MakeByRefType()}), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

    ''' <summary>
    ''' Writes client-level settings through SaveReportGroupOverride, sending mReportGroupID and
    ''' mClientID as they stand and reading nothing back. It then saves the children the same way as
    ''' the client branch of Save.
    ''' </summary>
    Public Overloads Function SaveOverride(iClientid As Integer, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("SaveOverride", {GetType(Integer), GetType(String).MakeByRefType()}), "Reports.Run Report Group", New Object() {iClientid, erMsg}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try
            Try
                ' Same gate as Save: nothing is written unless a setter or a list edit marked the
                ' group changed.
                If Not mBChanged Then Return True

                Dim prms() As OleDbParameter = LoadOverrideDBParams()
                If Not DT.ExecuteSP("[SaveReportGroupOverride]", prms, erMsg) Then Return False

                For Each cReportGroup As ChildReportGroup In mARChildReports
                    Dim bExists As Boolean = False
                    For Each xcrp As ChildReportGroup In mARMasterChildReports
                        If xcrp.ReportID = cReportGroup.ReportID Then
                            If Not SaveChildReport(cReportGroup, False, False, erMsg) Then Return False
                            bExists = True
                        End If
                    Next
                    If Not bExists Then
                        If Not SaveChildReport(cReportGroup, False, False, erMsg) Then Return False
                    End If
                Next
                If mARRemovedReports IsNot Nothing Then
                    For Each cbo As ReportComboObj In mARRemovedReports
                        Dim cReportGroup As ChildReportGroup
                        If TypeOf cbo.Tag Is ChildReportGroup Then
                            cReportGroup = DirectCast(cbo.Tag, ChildReportGroup)
                        Else : cReportGroup = New ChildReportGroup(CType(cbo.Tag, Enums.ReportTypes), ReportGroupID)
                        End If
                        cReportGroup.ReportID = cbo.ID

                        Dim bExists As Boolean = False
                        ' Removals are written only when mClientID is above 0. With 0, the removed
                        ' list is walked without any save call.
                        If mClientID > 0 Then
                            For Each xcrp As ChildReportGroup In mARMasterChildReports
                                If xcrp.ReportID = cReportGroup.ReportID Then
                                    bExists = True
                                    If Not SaveChildReport(cReportGroup, False, True, erMsg) Then Return False Else Exit For
                                End If
                            Next
                            If Not bExists Then
                                If Not SaveChildReport(cReportGroup, True, False, erMsg) Then Return False
                            End If
                        End If
                    Next cbo
                End If
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("SaveOverride", {GetType(Integer), GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("SaveOverride", {GetType(Integer), GetType(String).MakeByRefType()}), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

#Region "Private Functions"

    Private Function LoadDBParams() As OleDbParameter()
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("LoadDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing), "Reports.Run Report Group", False)
        Dim methodTimer = Stopwatch.StartNew()

        Try
            ' ToArray with the element type turns the ArrayList into the OleDbParameter array that
            ' ExecuteSP receives.
            Return New ArrayList From {
                BuildParam.BuildParam(OleDbType.Integer, mReportGroupID, "@ReportGroupID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.VarChar, mReportGroupName, "@ReportGroupName", ParameterDirection.Input, 255),
                BuildParam.BuildParam(OleDbType.Integer, mCoverSheetID, "@CoverSheetID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            }.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("LoadDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("LoadDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

    Private Function LoadOverrideDBParams() As OleDbParameter()
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("LoadOverrideDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing), "Reports.Run Report Group", False)
        Dim methodTimer = Stopwatch.StartNew()

        Try
            Return New ArrayList From {
                BuildParam.BuildParam(OleDbType.Integer, mReportGroupID, "@ReportGroupID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, mCoverSheetID, "@CoverSheetID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, mSendEmail, "@SendEmail", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.LongVarChar, mEmailAddresses, "@EmailAddresses", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, mPostToWeb, "@PostToWeb", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, mWebCategoryID, "@WebCategoryID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, mUseDynamicFolder, "@UseDynamicFolder", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.VarChar, mDynamicFolderFormat, "@DynamicFolderFormat", ParameterDirection.Input, 200),
                BuildParam.BuildParam(OleDbType.Boolean, mResale, "@Resale", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, mOverwriteReport, "@OverwriteReport", ParameterDirection.Input)
            }.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("LoadOverrideDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("LoadOverrideDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

    Private Function SaveChildReport(cboChildReport As ChildReportGroup, bIsDeleted As Boolean, bIsRemoved As Boolean, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("SaveChildReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(ChildReportGroup), GetType(Boolean), GetType(Boolean), GetType(String).MakeByRefType()}, Nothing), "Reports.Run Report Group", New Object() {cboChildReport, bIsDeleted, bIsRemoved, erMsg}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try
            Try
                ' Stamping the current ID first means children added to a brand-new group carry
                ' the ID that Save has just received rather than the 0 they were built with.
                cboChildReport.ReportGroupID = mReportGroupID
                ' mClientID and both flags pass through unchanged. A False result or an exception
                ' both come back to the caller as False with erMsg set.
                If Not cboChildReport.SaveChildReport(mClientID, bIsDeleted, bIsRemoved, erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("SaveChildReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(ChildReportGroup), GetType(Boolean), GetType(Boolean), GetType(String).MakeByRefType()}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("SaveChildReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(ChildReportGroup), GetType(Boolean), GetType(Boolean), GetType(String).MakeByRefType()}, Nothing), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

#End Region

#End Region

    ''' <summary>
    ''' The group's text is its name, so a group built with the client-ID constructor shows an empty
    ''' string until it is named.
    ''' </summary>
    Public Overrides Function ToString() As String
        MethodTimeLogger.Enter(GetType(ReportGroup).GetMethod("ToString", Type.EmptyTypes), "Reports.Run Report Group", False)
        Dim methodTimer = Stopwatch.StartNew()

        Try
            Return mReportGroupName
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ReportGroup).GetMethod("ToString", Type.EmptyTypes), ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(GetType(ReportGroup).GetMethod("ToString", Type.EmptyTypes), methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function
End Class
