' Wraps a caller-supplied title and HTML string as a CUSTOM_REPORT-type ReportBase, fixing the
' type in the constructor.
Option Strict On

Imports System.Data.SqlClient
Imports CaliberData
Imports CommonClasses
Imports AlmeVo

Public Class GenericReportHolder
	Inherits CommonClasses.ReportBase

#Region "Constructors"

	Public Sub New(_cp As ConnectionParameters, rptName As String, sHTML As String)
		MyBase.New(_cp, Enums.ReportTypes.CUSTOM_REPORT)
		' ReportTitle is later passed through Functions.FilterFilename to produce ReportName.
		ReportTitle = rptName
		mHTML = sHTML

	End Sub

#End Region

#Region "Methods"

	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
	End Function

	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
	End Function

#End Region

#Region "Properties"

	Public Overrides ReadOnly Property ReportName As String
		Get
			' Computed on every read, so changing ReportTitle after construction also changes the
			' name.
			Return Functions.FilterFilename(ReportTitle)
		End Get
	End Property

#End Region

End Class
