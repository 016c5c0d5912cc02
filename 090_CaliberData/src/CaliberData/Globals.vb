' Caches the group-to-cost-center table loaded by the LoadGroupCostCenters procedure and answers
' lookups of a group's cost center ID or display name from it. Every lookup goes through the
' private GroupCostCenters property, which reloads the table when its cache is empty, using the
' caller's Data object or a new one for the load.
Imports System.Data.SqlClient
Imports System.Math
Imports AlmeVo.xNullFunctions
Imports Serilog
Imports SharedObjects
Imports LoggingService

Namespace CaliberData


    Module Globals
        Public gUserLoggedin As Boolean = False
        Public gASMXFileName As String = "/wsCaliber.asmx"

        Private mDSGroupCostCenters As DataSet = Nothing
        Private mStartTime As Date
        ''' <summary>
        ''' The cached set is dropped whenever the current time is at least a minute past
        ''' mStartTime, and the next read reloads it. If the GroupCC table is missing after the
        ''' load, this throws with the loader's error message.
        ''' </summary>
        Private Property GroupCostCenters(ByVal localDT As Data) As DataSet
            Get
                If Now >= mStartTime.AddMinutes(1) Then
                    mDSGroupCostCenters = Nothing
                End If
                Dim eMsg As String = ""
                Dim ds As DataSet = mDSGroupCostCenters
                If ds Is Nothing Then
                    ds = New DataSet
                    Dim SP As String = "EXEC [LoadGroupCostCenters]"
                    If localDT Is Nothing Then
                        localDT = New Data
                    End If
                    localDT.SelectFill(SP, "GroupCC", ds, eMsg)
                    If ds.Tables("GroupCC") Is Nothing Then
                        Throw New Exception(eMsg)
                    End If
                    mDSGroupCostCenters = ds
                End If
                Return ds


            End Get

            Set(ByVal value As DataSet)
                ' Any assignment, whatever its value, only clears the cache so the next read
                ' reloads.
                mDSGroupCostCenters = Nothing
            End Set
        End Property

        Public ReadOnly Property GetGroupCostCenter(ByVal GroupID As Integer) As Integer
            Get
                ' Select filters on GroupID, and the loop returns the CostCenterID of the first
                ' matching row; with no match, the result is Nothing, which for Integer is 0.
                Dim aDRs() As DataRow = GroupCostCenters(Nothing).Tables("GroupCC").Select("GroupID = " & iNull(GroupID))
                For I As Integer = 0 To aDRs.Length - 1
                    GetGroupCostCenter = iNull(aDRs(I).Item("CostCenterID"))
                    GoTo Done
                Next
                GetGroupCostCenter = Nothing
Done:
            End Get
        End Property

        ''' <summary>
        ''' Gives the same result as the two-argument GetGroupCostCenter; localDT is used only when
        ''' the table has to be loaded.
        ''' </summary>
        Public ReadOnly Property GetGroupCostCenterWithDT(ByVal GroupID As Integer, ByVal localDT As Data) As Integer
            Get
                Dim aDRs() As DataRow = GroupCostCenters(localDT).Tables("GroupCC").Select("GroupID = " & iNull(GroupID))
                For I As Integer = 0 To aDRs.Length - 1
                    GetGroupCostCenterWithDT = iNull(aDRs(I).Item("CostCenterID"))
                    GoTo Done
                Next
                GetGroupCostCenterWithDT = Nothing
Done:
            End Get
        End Property
        Public ReadOnly Property GetGroupCostCenterName(ByVal GroupID As Integer) As String
            Get
                Dim aDRs() As DataRow = GroupCostCenters(Nothing).Tables("GroupCC").Select("GroupID = " & iNull(GroupID))
                For I As Integer = 0 To aDRs.Length - 1
                    Dim dr As DataRow = aDRs(I)
                    ' Joins number and name with " - " only when both are present: 100 and Admin
                    ' give "100 - Admin", an empty number gives "Admin", and an empty name gives
                    ' "100".
                    GetGroupCostCenterName = sNull(dr.Item("CostCenterNumber")) & IIf(sNull(dr.Item("CostCenterNumber")) = "" Or sNull(dr.Item("CostCenterName")) = "", "", " - ") & sNull(dr.Item("CostCenterName"))
                    GoTo Done
                Next
                GetGroupCostCenterName = ""
Done:
            End Get
        End Property
        Public ReadOnly Property GetGroupCostCenter(ByVal GroupID As Integer, ByVal localDT As Data) As Integer
            Get
                Dim aDRs() As DataRow = GroupCostCenters(localDT).Tables("GroupCC").Select("GroupID = " & iNull(GroupID))
                For I As Integer = 0 To aDRs.Length - 1
                    GetGroupCostCenter = iNull(aDRs(I).Item("CostCenterID"))
                    GoTo Done
                Next
                GetGroupCostCenter = Nothing
Done:
            End Get
        End Property

        Public ReadOnly Property GetGroupCostCenterName(ByVal GroupID As Integer, ByVal localDT As Data) As String
            Get
                Dim aDRs() As DataRow = GroupCostCenters(localDT).Tables("GroupCC").Select("GroupID = " & iNull(GroupID))
                For I As Integer = 0 To aDRs.Length - 1
                    Dim dr As DataRow = aDRs(I)
                    GetGroupCostCenterName = sNull(dr.Item("CostCenterNumber")) & IIf(sNull(dr.Item("CostCenterNumber")) = "" Or sNull(dr.Item("CostCenterName")) = "", "", " - ") & sNull(dr.Item("CostCenterName"))
                    GoTo Done
                Next
                GetGroupCostCenterName = ""
Done:
            End Get
        End Property

    End Module

End Namespace
