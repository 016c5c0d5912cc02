' Partial form class that frees its designer component container on disposal, holds selection and
' dataset state fields, and builds its controls in the constructor.
Imports Common_Objects
Imports System.ComponentModel
Imports FUNCTIONS.common
Imports System.Data
Imports APClasses.Vendor
Imports Caliber.Base.Events
Imports CaliberDataSets.DatasetVendors
Imports Serilog
Imports ControlsLib
Imports APClasses
Imports Integrations.AllianceAPI
Imports Caliber.TaskAgent

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmVendors
    Inherits Common_Objects.ToolboxBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is freed only on an explicit Dispose, and it stays Nothing when no
            ' designer components were added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private bIsFirst As Boolean = True
    Private level, refID As Integer
    Private mOtherPayees As DataSet
    Private mDSClients As DataSet
    Private mDS As DataSet
    ''' <summary>
    ''' Starts at 0 until a payee is selected.
    ''' </summary>
    Private mSelectedPayee As Integer = 0
    ''' <summary>
    ''' Starts as Nothing, so code reading it must handle the case where no row is selected yet.
    ''' </summary>
    Private selDGVR As DJDataGridViewRow = Nothing

    ''' <summary>
    ''' Controls exist only after InitializeComponent, which runs after the base constructor.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
