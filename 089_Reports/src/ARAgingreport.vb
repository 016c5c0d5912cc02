' Sets up an accounts-receivable aging report on top of ReportBase, fixing the report type and
' holding the client, title, as-of date and option flags used to build it. Either constructor
' records the settings; the second also keeps a UserReportDefinition and takes its owner-inclusion
' choices from it. Running sums and counts start at zero.
Imports CommonClasses
Imports CaliberData
Imports CommonObjects
Imports Integrations
Imports AlmeVo
Imports AlmeVo.Enums
Imports StaticObjects
Imports ControlsLib
Imports ToolTips
Imports System.Web.Services
Imports System.Data.SqlClient
Partial Public Class ARAgingReport
    Inherits CommonClasses.ReportBase



    Private mDS As DataSet
    Private mASOfDate As DateTime

    ''' <summary>
    ''' Both owner flags default to True; the first constructor sets them to True again, and the
    ''' second overwrites them from the UserReportDefinition.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    Private mTotalCount As Integer = 0

    Private mTotalSum As Decimal = 0D
    Private mCurrSum As Decimal = 0D
    Private m30Sum1 As Decimal = 0D

    Private m60Sum As Decimal = 0D
    Private m90Sum As Decimal = 0D
    Private m30count As Integer = 0

    Private m60count As Integer = 0
    Private m90count As Integer = 0
    Private mCurrcount As Integer = 0

    Private mPostingCodeObjects As ArrayList

    ''' <summary>
    ''' Only the second constructor sets this, so after the first it stays Nothing.
    ''' </summary>
    Private mURD As UserReportDefinition

    Private mByCostCenter As Boolean = False

    Private mARCC As ARAgingReportByCC

    Private mTestingStyle As Integer = 0

    Private ShowCounts As Boolean
    Private mbRentalClient As Boolean = False

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "AR Aging Report"
        End Get
    End Property

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal byCostCenter As Boolean, ByVal bShowCounts As Boolean, ByVal bRental As Boolean)
        ' Both constructors pass ReportTypes.ARAging to the base, so the report type is fixed
        ' whatever title arrives in sReportName.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARAging)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mIncludePrior = True
        Me.mIncludeCurrent = True
        Me.mASOfDate = dAsOfDate
        Me.mByCostCenter = byCostCenter
        ShowCounts = bShowCounts
        mbRentalClient = bRental
    End Sub

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal udr As UserReportDefinition, ByVal byCostCenter As Boolean, ByVal bShowCounts As Boolean, ByVal bRental As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARAging)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mASOfDate = dAsOfDate
        Me.mURD = udr
        ' udr must not be Nothing here, because its properties are read directly with no check.
        Me.mIncludePrior = udr.IncludePriorOwners
        Me.mIncludeCurrent = udr.IncludeCurrentOwners
        Me.mByCostCenter = byCostCenter
        ShowCounts = bShowCounts
        mbRentalClient = bRental
    End Sub
End Class
