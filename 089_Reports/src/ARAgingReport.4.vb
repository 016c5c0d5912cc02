' Adds to ARAgingReport a helper that joins a row's Address1 and Address2 into one display string.
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports ControlsLib.CurrencyBox
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Linq.Expressions

Partial Public Class ARAgingReport
    Inherits ReportBase

    ' Helper functions
Private Function GetAddress(dr As DataRow) As String
' Starting empty means a row where both fields come back blank from sNull returns "".
Dim ts As String = ""
If xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then ts &= xNullFunctions.sNull(dr("Address1"), 0, True)
' A separating space is added only after Address1 text, so a blank Address1 with Address2 "Suite
' 4" yields "Suite 4".
If xNullFunctions.sNull(dr("Address2"), 0, True) <> "" Then ts = ts & IIf(ts = "", "", " ") & xNullFunctions.sNull(dr("Address2"), 0, True)
Return ts
End Function

End Class
