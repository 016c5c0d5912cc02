' Exposes the unit account behind the first selected grid row, and reloads the account list and
' permissions, announcing the selection only when a row is still selected afterwards.
Imports DevExpress.XtraBars
Imports Common_Objects
Imports Common_Objects.Extensions

Partial Public Class frmRentalOwnerAccounts
    Inherits Common_Objects.ToolboxBase

    Public WithEvents fCOOW As frmChangeOwnerWizard

    Private WithEvents bwLoadEscrowDoc As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus

    Public ReadOnly Property CurrentUnitAccount As Common_Objects.UnitAccount
        Get
            ' Gives Nothing when no row is selected; otherwise each row's Tag must hold a
            ' UnitAccount for the cast to succeed.
            If dgAccounts.SelectedRows.Count > 0 Then
                Return CType(dgAccounts.SelectedRows(0).Tag, Common_Objects.UnitAccount)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub SelectUnit()

        Logger.Info("SELECT UNIT DASHBOARD")
        bLoading = True
        LoadUnitAccounts()
        LoadPermissions()       ' v6.2.1 - 12/17/18 - moved from above LoadUnitAccounts
        bLoading = False

        ' Raised only after bLoading is cleared.
        If dgAccounts.SelectedRows.Count > 0 Then
            RaiseEvent SelectedUnitAccountChanged()
        End If
        Logger.Info("END SELECT UNIT DASHBOARD")

        Return


    End Sub

End Class
