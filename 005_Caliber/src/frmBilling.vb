' Declares only the private fields of this part of the partial frmBilling class, with no methods
' or initial values.
Imports CaliberData
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports APVBCheckPrinting
Imports CaliberData.DataMethods
Imports Newtonsoft.Json

Partial Public Class frmBilling

    Private mDSClients As DataSet

    Private fStat As Common_Objects.frmStatus
    ''' <summary>
    ''' ArrayList is untyped, so each item read from it must be cast back to its real type.
    ''' </summary>
    Private mARNotPostedDRS As ArrayList

    Private mARPostingCodes As List(Of PostingCode)

    Private afs As AutoFillSettings

End Class
