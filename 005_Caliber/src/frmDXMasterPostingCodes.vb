' On load, fills uPostingCodes with zero, empty and False arguments; a pbHelp click passes the
' clicked control to ToolTipFunctions.GetNaviToolTip.
Imports ToolTips

Public Class frmDXMasterPostingCodes

    Private Sub frmDXMasterPostingCodes_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.uPostingCodes.LoadControl(0, "", False, CType(0, AlmeVo.Enums.CaliberMainModules))
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
