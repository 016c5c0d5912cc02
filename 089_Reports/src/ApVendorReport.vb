' Loads a Vendors table into mDS, can rewrite its ClientID column into a string form, and renders
' the table through DataTableReport into mHTML. RunReport fills mDS and then calls RunHTMLReport.
' RunHTMLReport only reads mDS, so calling it before RunReport has filled mDS gives False with an
' error message.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.Enums
Imports LoggingService
Imports System.Reflection
Imports Common_Objects.Globals

Public Class ApVendorReport
	Inherits ReportBase
#Region "Private Members"
	Private cp As CaliberData.ConnectionParameters
	''' <summary>
	''' This flag is set once in the constructor; when it is True, RunReport replaces every ClientID
	''' with the value built by BuildVeltalixUniqueClientId.
	''' </summary>
	Private ReadOnly mUseUniqueClientFormat As Boolean

	
	''' <summary>
	''' mDS is shared by both report methods and stays Nothing until RunReport runs.
	''' </summary>
	Private mDS As DataSet
#End Region

#Region "Constructor"
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String, Optional useUniqueClientFormat As Boolean = False)
		MyBase.New(_cp, ReportTypes.APVendorReport)
		cp = _cp
		mUseUniqueClientFormat = useUniqueClientFormat
		Me.ReportTitle = sReportName
	End Sub
#End Region

#Region "Report Specific"

	Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ApVendorReport"
        End Get
    End Property

#End Region

#Region "Report Overrides"

	Public Overrides Function RunReport(ByRef eMsg As String) As Boolean

		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Try
	            Dim bSuccess As Boolean
	            mDS = New DataSet
	            bSuccess = DT.ExecuteSPFill("[RPT_MutualPayVendors]", "Vendors", mDS, eMsg)
	            ' On a False result, eMsg is whatever the ByRef call left in it.
	            If bSuccess = False Then Return False

				If mUseUniqueClientFormat Then
					' A DataColumn's type cannot be changed once the table holds rows, so the
					' original column is renamed, a new String ClientID column is added and filled
					' from it, and the old column is then removed.
					Dim tempClientIdColumnName = "TempClientID"
					mDS.Tables("Vendors").Columns("ClientID").ColumnName = tempClientIdColumnName
					mDS.Tables("Vendors").Columns.Add(New DataColumn("ClientID", GetType(String)))
					For Each row As DataRow In mDS.Tables("Vendors").Rows
						row("ClientID") = BuildVeltalixUniqueClientId(CStr(row(tempClientIdColumnName)))
					Next
					mDS.Tables("Vendors").Columns.Remove(tempClientIdColumnName)
					' Moving the column to position 0 makes ClientID the first column of the
					' rendered table, because the rebuilt column would otherwise come last.
					mDS.Tables("Vendors").Columns("ClientID").SetOrdinal(0)

				End If

	            bSuccess = Me.RunHTMLReport(eMsg)

	            If bSuccess = False Then Return False
	        Catch ex As Exception
				eMsg = ex.Message
				Return False
			End Try
	        Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

	End Function
#End Region

#Region "HTML Report Overrides"

    Public Overrides Function RunHTMLReport(ByRef eMsg As String) As Boolean

		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim mReport As DataTableReport
			Dim bSuccess As Boolean
			Try
                ' If mDS is Nothing or has no Vendors table, the resulting exception is caught
                ' below and turned into False with its message.
                mReport = New DataTableReport(cp, mDS.Tables("Vendors"), Me.ReportTitle, "")
                bSuccess = mReport.RunHTMLReport(eMsg)
                If bSuccess = False Then Return False
                ' The HTML is copied only after DataTableReport has succeeded, so a failed run
                ' leaves mHTML unchanged.
                Me.mHTML = mReport.ReportHTML
			Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try
			Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

#End Region
End Class
