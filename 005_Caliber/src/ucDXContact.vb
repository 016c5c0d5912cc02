' Declares the state for a DevExpress user control that composes phone, email, family, pet and
' change-log child controls, a mail matrix grid, opt-out and check-all boxes and a
' preferred-language combo. It also holds private fields for the current unit, contact, object
' state, directory settings and data sources.
Imports AlmeVo.Enums
Imports CaliberData
Imports CommonClasses
Imports System.IO
Imports UtilityClasses.Directory
Imports System.ComponentModel
Imports Caliber.Desktop.Controls.Classes
Imports Newtonsoft.Json.Linq
Imports Common_Objects
Imports Caliber.Desktop.Controls
Imports CDSharedComponents
Imports MCBClasses.Processing.Delinquency
Imports Caliber.Base.Objects.Models
Imports ControlsLib
Imports AlmeVo
Imports Caliber.Public.Common.Utilities
Imports Caliber.Validation
Imports Caliber.API.Utility
Imports Caliber.Base.Utility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can attach to these controls, and assigning a
    ''' new instance moves those handlers to it.
    ''' </summary>
    Friend WithEvents uPhones As ucDXPhone
    Friend WithEvents uEmail As ucDXEmail
    ''' <summary>
    ''' The grid control hosts the data, while gvMailMatrix is the view that lays out its rows and
    ''' columns.
    ''' </summary>
    Friend WithEvents gcMailMatrix As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMailMatrix As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents uFamily As ucDXFamilyMembers
    Friend WithEvents uPets As ucDXPets
    Friend WithEvents uAPIChangeLog As ucDXAPIChangeLog
    Friend WithEvents chkDOOOptOutName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pbHelpAlternateAddresses As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkCheckAllMail As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckAllEmail As System.Windows.Forms.CheckBox
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbPreferredLanguage As DevExpress.XtraEditors.ComboBoxEdit

    Private _CurUnit As Common_Objects.Unit

    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private _ForceReadOnly As Boolean

    Private _Contact As CommonClasses.Contact

    Private _State As AlmeVo.Enums.ObjectStates

    Private _DirectoryMasterSettings As UtilityClasses.Directory.DirectorySetting
    ''' <summary>
    ''' Has the same type as the master settings field but is kept as a separate instance.
    ''' </summary>
    Private _DirectoryClientSettings As UtilityClasses.Directory.DirectorySetting

    ''' <summary>
    ''' Typed String, not Boolean, so it starts as Nothing.
    ''' </summary>
    Private _IsPersonOriginally As String

    Private _PreferredLanguages As DataTable

#Region "Class Event Instances"
#End Region

    ''' <summary>
    ''' Stays Nothing until assigned.
    ''' </summary>
    Private _MMDS As DataSet

End Class
