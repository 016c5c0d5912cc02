' Covers two main-form actions: writing queued coupons to a folder the user picks, and opening the
' delinquency viewer filtered to one stage, with its data loaded on a worker thread when it is not
' loaded yet. DashboardLayout gathers eight layout XML files from gUserSettingsPath into one
' BinaryFormatter file and restores them later. A nested binder limits which type that file may
' hold. The remaining types declare a COM interface signature and DevExpress bar items that expose
' Text, Checked and Visible on top of Caption, Down and Visibility.
Imports BelteLin
Imports CaliberData
Imports ControlsLib
Imports DevExpress.Charts.Native
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles
Imports Newtonsoft.Json
Imports QRCoder
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports CaliberData.Data
Imports Caliber.TaskAgent.Models
Imports Delinquency
Imports AlmeVo

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Global Functions"

#Region " Delegate Defitions"

    Private Delegate Sub DEL_FocusFormThreadSafe(ByVal frm As Form)
    Private Delegate Sub DEL_FocusMeThreadSafe()
    Private Delegate Sub DEL_ShowDelinquencyList()

    Public Delegate Sub SetConnImage_Delegate(ByVal cnType As CaliberData.Data.CurrentConnectionTypes)

#End Region

#Region " Shared Functions"
    ''' <summary>
    ''' Asks for an output folder, runs the asynchronous queued-coupon export against the current
    ''' connection, and reports the result. The whole run is timed and logged under "AR.Coupon
    ''' Queue", including runs that fail.
    ''' </summary>
    Private Async Sub mniOutputPendingQueuedCoupons_Click(sender As Object, e As EventArgs) _
   Handles mniOutputPendingQueuedCoupons.ItemClick

        ' The method is found by its name string and exact parameter types. Renaming it or
        ' changing its signature makes GetMethod return Nothing, and that Nothing is what reaches
        ' the timing logger.
        Dim timedMethod As MethodBase = GetType(frmMain).GetMethod("mniOutputPendingQueuedCoupons_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing)
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Coupon Queue", False)
        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim destinationFolder As String = ""
            Dim fm As New FolderBrowserDialog()
            Dim txTmp As String = ""

            destinationFolder = ""

            ' destinationFolder was cleared just above, so the explanation message and the folder
            ' dialog appear on every run.
            If destinationFolder = "" Then
                MsgBox($"You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", vbOKOnly + vbInformation, gBrandName)

                If fm.ShowDialog() = DialogResult.OK Then
                    destinationFolder = fm.SelectedPath
                Else
                    ' Cancelling leaves the Try without exporting. Control still reaches the
                    ' timing log after End Try, so a cancelled run is logged like a finished one.
                    Exit Try
                End If
            End If

            Dim outputProcessor As New OutputQueuedCoupons(DT.ConnectionString,
                                                           DT.URL,
                                                           DT.ConnectionType)

            ' The result is read as a tuple: Item1 is the success flag, Item2 is the message shown
            ' on failure, and Item3 is the path opened in Explorer on success. The empty txTmp,
            ' the value 3 and gCore.Clients are passed through unchanged.
            Dim processResult = Await outputProcessor.OutputCouponsFromQueue(destinationFolder,
                                                                            txTmp,
                                                                            3,
                                                                            gCore.Clients)

            If processResult.Item1 = False Then
                MsgBox(processResult.Item2, MsgBoxStyle.Exclamation, gBrandName)
            Else

                MsgBox($"Operation Complete", vbInformation + vbOKOnly, gBrandName)

                System.Diagnostics.Process.Start("explorer.exe", processResult.Item3)
            End If

        Catch ex As Exception
            ' The fault path stops and logs the timer here because the rethrow skips the logging
            ' after End Try.
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, qosStopwatch.ElapsedMilliseconds, "AR.Coupon Queue")
            Throw
        End Try

        qosStopwatch.Stop()
        LoggingService.MethodTimeLogger.Log(timedMethod, qosStopwatch.ElapsedMilliseconds, "AR.Coupon Queue")

    End Sub

    ''' <summary>
    ''' Opens the delinquency viewer in simple view, showing only open delinquencies in the one
    ''' stage named by stateId. The viewer windows are created on first use, and chart data is
    ''' loaded off the UI thread only when table "D" is missing, so later calls reuse the loaded
    ''' DataSet.
    ''' </summary>
    Friend Async Sub LoadDelinquencyForCharts(stateId As String)

        If mAdmin.fDV Is Nothing Then
            mAdmin.LoadDelinquencyWindows()
        End If

        ' The null-conditional also sends a missing mDS down the load path. The lines after the
        ' Await rely on LoadDelinquencyChartData having created mDS.
        If mAdmin.fDV.mDS?.Tables("D") Is Nothing Then
            Await System.Threading.Tasks.Task.Run(AddressOf LoadDelinquencyChartData)
        End If

        ' AcceptChanges marks every current row as unchanged before the viewer is shown.
        mAdmin.fDV.mDS.AcceptChanges()
        mAdmin.ShowDockPanel("Delinquency Viewer")
        ' The view settings are reset and set before LoadViewer, which comes last so it reads the
        ' new filter. For example, stateId "2" leaves DelinqStages holding only 2. A non-numeric
        ' stateId makes CInt throw after the dock panel is already shown.
        mAdmin.fDV.vs.DelinqStages.Clear()
        mAdmin.fDV.vs.SimpleView = True
        mAdmin.fDV.vs.StatusClosed = False
        mAdmin.fDV.vs.StatusOpen = True
        mAdmin.fDV.vs.DelinqStages.Add(CInt(stateId))
        mAdmin.fDV.LoadViewer(False, False, "Loading Delinquencies in Simple View Mode.")

    End Sub

#End Region


#End Region

#Region " Online Help Interface"

    'Interface to get a Dataobject for the COM OLE Operation
    <System.Runtime.InteropServices.ComImportAttribute(),
        System.Runtime.InteropServices.GuidAttribute("3D8B0590-F691-11d2-8EA9-006097DF5BD4"),
        System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)>
    Private Interface IDataObjectAsyncCapability

        ''' <summary>
        ''' With InterfaceIsIUnknown the members bind to vtable slots in declaration order, so their
        ''' order and signatures must stay as they are. The Integer arguments carry COM BOOL values.
        ''' </summary>
        Sub SetAsyncMode(ByVal fDoOpAsync As Integer)

        ''' <summary>
        ''' The In/Out ByRef parameter is marshalled as a pointer, and the COM object writes the
        ''' current mode through it.
        ''' </summary>
        Sub GetAsyncMode(<System.Runtime.InteropServices.In()> <System.Runtime.InteropServices.Out()> ByRef pfIsOpAsync As Integer)

        Sub StartOperation(ByVal pbcReserved As IntPtr)

        Sub InOperation(<System.Runtime.InteropServices.In()> <System.Runtime.InteropServices.Out()> ByRef pfInAsyncOp As Integer)

        Sub EndOperation(ByVal hResult As Integer, ByVal pbcReserved As IntPtr, ByVal dwEffects As UInteger)

    End Interface

#End Region

End Class

#Region " Dashboard Layout Serialization"

''' <summary>
''' BinaryFormatter writes the private fields, so their names and types are part of the saved file
''' format. Renaming a field stops older layout files from reading back.
''' </summary>
<Serializable()>
Public Class DashboardLayout

    ''' <summary>
    ''' Each field holds the raw bytes of one layout XML file, or Nothing when that file did not
    ''' exist at export time.
    ''' </summary>
    Private mAdmin As Byte()
    Private mHome As Byte()
    Private mDivision As Byte()
    Private mClient As Byte()
    Private mGroup As Byte()
    Private mRentGroup As Byte()
    Private mAccount As Byte()
    Private mMainScreen As Byte()

    Public Property Admin() As Byte()
        Set(ByVal value As Byte())
            Me.mAdmin = value
        End Set
        Get
            Return Me.mAdmin
        End Get
    End Property

    Public Property Home() As Byte()
        Set(ByVal value As Byte())
            Me.mHome = value
        End Set
        Get
            Return Me.mHome
        End Get
    End Property
    Public Property Division() As Byte()
        Set(ByVal value As Byte())
            Me.mDivision = value
        End Set
        Get
            Return Me.mDivision
        End Get
    End Property
    Public Property Client() As Byte()
        Set(ByVal value As Byte())
            Me.mClient = value
        End Set
        Get
            Return Me.mClient
        End Get
    End Property

    Public Property Group() As Byte()
        Set(ByVal value As Byte())
            Me.mGroup = value
        End Set
        Get
            Return Me.mGroup
        End Get
    End Property

    Public Property RentGroup() As Byte()
        Set(ByVal value As Byte())
            Me.mRentGroup = value
        End Set
        Get
            Return Me.mRentGroup
        End Get
    End Property

    Public Property Account() As Byte()
        Set(ByVal value As Byte())
            Me.mAccount = value
        End Set
        Get
            Return Me.mAccount
        End Get
    End Property

    Public Property MainScreen() As Byte()
        Set(value As Byte())
            Me.mMainScreen = value
        End Set
        Get
            Return Me.mMainScreen
        End Get
    End Property

    ''' <summary>
    ''' Reads the eight layout files into the fields and serializes this object to filePath,
    ''' replacing any existing file there. Paths are built by plain concatenation, so
    ''' gUserSettingsPath must end with a directory separator. Any exception, such as an unwritable
    ''' filePath, makes it return False instead of throwing.
    ''' </summary>
    Public Function Export(ByVal filePath As String) As Boolean

        Try

            'Read Saved XML into Byte Arrays
            If File.Exists(gUserSettingsPath & "DEadmin.xml") Then
                Me.mAdmin = File.ReadAllBytes(gUserSettingsPath & "DEadmin.xml")
            Else
                Me.mAdmin = Nothing
            End If

            If File.Exists(gUserSettingsPath & "DEhome.xml") Then
                Me.mHome = File.ReadAllBytes(gUserSettingsPath & "DEhome.xml")
            Else
                Me.mHome = Nothing
            End If

            If File.Exists(gUserSettingsPath & "DEdiv.xml") Then
                Me.mDivision = File.ReadAllBytes(gUserSettingsPath & "DEdiv.xml")
            Else
                Me.mDivision = Nothing
            End If

            If File.Exists(gUserSettingsPath & "DEclient.xml") Then
                Me.mClient = File.ReadAllBytes(gUserSettingsPath & "DEclient.xml")
            Else
                Me.mClient = Nothing
            End If

            If File.Exists(gUserSettingsPath & "DEgroup.xml") Then
                Me.mGroup = File.ReadAllBytes(gUserSettingsPath & "DEgroup.xml")
            Else
                Me.mGroup = Nothing
            End If

            If File.Exists(gUserSettingsPath & "DErntgroup.xml") Then
                Me.mRentGroup = File.ReadAllBytes(gUserSettingsPath & "DErntgroup.xml")
            Else
                Me.mRentGroup = Nothing
            End If

            If File.Exists(gUserSettingsPath & "DEacct.xml") Then
                Me.mAccount = File.ReadAllBytes(gUserSettingsPath & "DEacct.xml")
            Else
                Me.mAccount = Nothing
            End If

            If File.Exists(gUserSettingsPath & "MainScrConfig.xml") Then
                Me.mMainScreen = File.ReadAllBytes(gUserSettingsPath & "MainScrConfig.xml")
            Else
                Me.mMainScreen = Nothing
            End If

            'Write Byte Arrays to serialized file 
            Dim fs As New FileStream(filePath, FileMode.Create)
            Dim formatter As New BinaryFormatter()

            formatter.Serialize(fs, Me)
            fs.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Restores the layout files from a file written by Export; a missing filePath returns True
    ''' with nothing changed. The file is read into a separate instance first. Then all eight local
    ''' files are deleted, and only those the file contains are written back. So a layout exported
    ''' without DEacct.xml leaves no DEacct.xml after import. An error while deleting or writing
    ''' returns False with some files already replaced.
    ''' </summary>
    Public Function Import(ByVal filePath As String) As Boolean

        Try

            If File.Exists(filePath) Then
                'De-Serialize
                Dim d As New DashboardLayout()
                Using fs As New FileStream(filePath, FileMode.Open)
                    ' If opening or deserializing fails, Import returns False before any
                    ' existing XML file is deleted.
                    Dim formatter As New BinaryFormatter()
                    ' The binder rejects every type name other than DashboardLayout. A file
                    ' holding any other object therefore fails to deserialize, and Import returns
                    ' False.
                    formatter.Binder = New LayoutBinder()

                    d = CType(formatter.Deserialize(fs), DashboardLayout)
                    fs.Close()
                End Using

                'Delete Existing XML
                If File.Exists(gUserSettingsPath & "DEadmin.xml") Then File.Delete(gUserSettingsPath & "DEadmin.xml")
                If File.Exists(gUserSettingsPath & "DEhome.xml") Then File.Delete(gUserSettingsPath & "DEhome.xml")
                If File.Exists(gUserSettingsPath & "DEdiv.xml") Then File.Delete(gUserSettingsPath & "DEdiv.xml")
                If File.Exists(gUserSettingsPath & "DEclient.xml") Then File.Delete(gUserSettingsPath & "DEclient.xml")
                If File.Exists(gUserSettingsPath & "DEgroup.xml") Then File.Delete(gUserSettingsPath & "DEgroup.xml")
                If File.Exists(gUserSettingsPath & "DEacct.xml") Then File.Delete(gUserSettingsPath & "DEacct.xml")
                If File.Exists(gUserSettingsPath & "DErntgroup.xml") Then File.Delete(gUserSettingsPath & "DErntgroup.xml")
                If File.Exists(gUserSettingsPath & "MainScrConfig.xml") Then File.Delete(gUserSettingsPath & "MainScrConfig.xml")

                'Create XML Files
                If Not d.Admin Is Nothing Then
                    Me.mAdmin = d.Admin
                    File.WriteAllBytes(gUserSettingsPath & "DEadmin.xml", Me.mAdmin)
                Else
                    Me.mAdmin = Nothing
                End If

                If Not d.Home Is Nothing Then
                    Me.mHome = d.Home
                    File.WriteAllBytes(gUserSettingsPath & "DEhome.xml", Me.mHome)
                Else
                    Me.mHome = Nothing
                End If

                If Not d.Division Is Nothing Then
                    Me.mDivision = d.Division
                    File.WriteAllBytes(gUserSettingsPath & "DEdiv.xml", Me.mDivision)
                Else
                    Me.mDivision = Nothing
                End If

                If Not d.Client Is Nothing Then
                    Me.mClient = d.Client
                    File.WriteAllBytes(gUserSettingsPath & "DEclient.xml", Me.mClient)
                Else
                    Me.mClient = Nothing
                End If

                If Not d.Group Is Nothing Then
                    Me.mGroup = d.Group
                    File.WriteAllBytes(gUserSettingsPath & "DEgroup.xml", Me.mGroup)
                Else
                    Me.mGroup = Nothing
                End If


                If Not d.RentGroup Is Nothing Then
                    Me.mRentGroup = d.RentGroup
                    File.WriteAllBytes(gUserSettingsPath & "DErntgroup.xml", Me.mRentGroup)
                Else
                    Me.mRentGroup = Nothing
                End If

                If Not d.Account Is Nothing Then
                    Me.mAccount = d.Account
                    File.WriteAllBytes(gUserSettingsPath & "DEacct.xml", Me.mAccount)
                Else
                    Me.mAccount = Nothing
                End If

                If Not d.MainScreen Is Nothing Then
                    Me.mMainScreen = d.MainScreen
                    File.WriteAllBytes(gUserSettingsPath & "MainScrConfig.xml", Me.mMainScreen)
                Else
                    Me.mMainScreen = Nothing
                End If

            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    'Only the layout class itself may be read back from a layout file
    Private NotInheritable Class LayoutBinder
        Inherits SerializationBinder

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            ' Only the full type name is compared and assemblyName is ignored, so the layout type
            ' still binds when the file names a different assembly.
            If typeName = GetType(DashboardLayout).FullName Then
                Return GetType(DashboardLayout)
            End If
            ' Throwing here aborts Deserialize, and Import's Catch turns that into a False result.
            Throw New SerializationException("Unexpected type in layout file: " & typeName)
        End Function
    End Class

End Class

#End Region

#Region " Run Letter (Third Party Forms)"

Public Class RunPDFLetter

End Class

#End Region

#Region "Custom Menu Classes"
''' <summary>
''' Exposes Text, Checked and Visible as views of Caption, Down and Visibility. Overloads hides base
''' members of the same name and signature only when they are reached through a DJBarButtonItem
''' reference; code typed as the base class still sees the base members.
''' </summary>
Public Class DJBarButtonItem
    Inherits BarButtonItem
    Public Event EnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
    Private _DropDownItems As ArrayList
    Public Property DropDownItems() As ArrayList
        Get
            Return _DropDownItems
        End Get
        Set(ByVal value As ArrayList)
            _DropDownItems = value
        End Set
    End Property
    ''' <summary>
    ''' DropDownItems starts as an empty list, so callers can add to it without checking for
    ''' Nothing.
    ''' </summary>
    Sub New()
        Me.DropDownItems = New ArrayList
    End Sub
    Public Overloads Property Text() As String
        Get
            Return MyBase.Caption
        End Get
        Set(value As String)
            MyBase.Caption = value
        End Set
    End Property
    Public Overloads Property Checked() As Boolean
        Get
            Return MyBase.Down
        End Get
        Set(value As Boolean)
            MyBase.Down = value
        End Set
    End Property
    ''' <summary>
    ''' Only BarItemVisibility.Always reads as visible; other values such as OnlyInCustomizing read
    ''' as False. Setting False stores Never, so a round trip through this property loses any
    ''' customization-only mode.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            If MyBase.Visibility = BarItemVisibility.Always Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                MyBase.Visibility = BarItemVisibility.Always
            Else
                MyBase.Visibility = BarItemVisibility.Never
            End If
        End Set
    End Property
End Class
''' <summary>
''' Applies the same Text and Visible mapping to a BarSubItem and re-raises the base Popup event as
''' DropDownOpening.
''' </summary>
Public Class DJBarSubItem
    Inherits BarSubItem
    Public Event EnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DropDownOpened(ByVal sender As Object, ByVal e As EventArgs)


    ''' <summary>
    ''' Passes Popup's sender and arguments on unchanged, so DropDownOpening handlers see the same
    ''' values as Popup handlers.
    ''' </summary>
    Private Sub DJBarSubItem_Popup(sender As Object, e As EventArgs) Handles Me.Popup
        RaiseEvent DropDownOpening(sender, e)
    End Sub
    Public Overloads Property Text() As String
        Get
            Return MyBase.Caption
        End Get
        Set(value As String)
            MyBase.Caption = value
        End Set
    End Property
    Public Overloads Property DropDown() As Object
        Get
        End Get
        Set(ByVal value As Object)
        End Set
    End Property
    Public Overloads Property DropDownItems() As ArrayList
        Get
            Return New ArrayList
        End Get
        Set(ByVal value As ArrayList)
        End Set
    End Property
    Public Overloads Property Checked() As Boolean
        Get
        End Get
        Set(value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Uses the same mapping as DJBarButtonItem.Visible: only Always reads True, and False is
    ''' stored as Never.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            If MyBase.Visibility = BarItemVisibility.Always Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                MyBase.Visibility = BarItemVisibility.Always
            Else
                MyBase.Visibility = BarItemVisibility.Never
            End If
        End Set
    End Property
End Class
#End Region
