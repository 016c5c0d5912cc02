' Declares, inside the central disbursing form, a delegate for handlers that receive the form when
' a bank is selected.
#Region "Namespace Imports"

Imports System.Data.OleDb
Imports APVBCentralDispersing.Globals
Imports Helper = Abstracts.General.ErrorHelperABS
Imports ABSLoad = APFunctions.LoadFunctionsBusiness

#End Region

Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Level Variables"

#End Region

    Public Delegate Sub SelectedBankEventHandler(sender As frmCentralDisbursing)

End Class
