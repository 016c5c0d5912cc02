' Keeps two child forms in WithEvents fields, so this partial class can handle their events
' through Handles clauses.
Imports Caliber.ChangeTracking
Imports Caliber.DataModeling
Imports Caliber.SharedFunctions
Imports Caliber.TempFileManager
Imports CommonObjects
Imports DevExpress.XtraEditors
Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Assigning a new form here moves any Handles-bound handlers off the old instance and onto the
    ''' new one.
    ''' </summary>
    Private WithEvents fCus As frmChangeUnitInformation
    Private WithEvents fV As frmViolation
End Class
