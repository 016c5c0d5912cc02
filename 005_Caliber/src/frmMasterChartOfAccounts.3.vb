' Adds one progress-label field to the form class, declared WithEvents so class methods can bind
' to its events with Handles clauses.
Imports DevExpress.XtraEditors.Repository
Imports System.Data.OleDb
Imports DevExpress.Utils
Imports DevExpress.XtraGrid

Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing.Printing
Imports APApplicationLayer
Imports APClasses

Partial Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reassigning this field moves any Handles-bound methods to the new label.
    ''' </summary>
    Private WithEvents lblProgress As ControlsLib.DJProgressLabel
End Class
