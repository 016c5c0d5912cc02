' Declares the controls and private state of a DevExpress XtraForm: a payee combo box with its
' labels, three panels, two pairs of accrual and cash radio buttons, and fields for a coupon
' setting, a list and a vendor.
Imports Caliber.Business
Imports Caliber.Data
Imports Caliber.Data.DataObjects
Imports Caliber.Data.Enumerations
Imports Caliber.BusinessObjects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports EO.EOWeb
Imports Caliber.Application.Utility

Imports AlmeVo.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmChangeCorpClientAccountingInfo
    Inherits DevExpress.XtraEditors.XtraForm

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlTax As System.Windows.Forms.Panel
    Friend WithEvents lblCorpAccounting As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cboCorpAccountingPayee As System.Windows.Forms.ComboBox
    Friend WithEvents lblCorpAcctPayee As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlAR As System.Windows.Forms.Panel
    ''' <summary>
    ''' WithEvents lets these radio buttons' events be handled through Handles clauses.
    ''' </summary>
    Friend WithEvents rARAccrual As System.Windows.Forms.RadioButton
    Friend WithEvents rARCash As System.Windows.Forms.RadioButton
    Friend WithEvents pnlAP As System.Windows.Forms.Panel
    Friend WithEvents rAPAccrual As System.Windows.Forms.RadioButton
    Friend WithEvents rAPCash As System.Windows.Forms.RadioButton

    Private mCS As ClientCouponSetting
    ''' <summary>
    ''' The ArrayList is untyped, so items come back as Object and must be cast when read.
    ''' </summary>
    Private mARCFDataObjects As ArrayList

    Private mCurCorpAccountingPayee As APClasses.Vendor


End Class
