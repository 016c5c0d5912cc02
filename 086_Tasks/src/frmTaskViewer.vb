' Designer-generated half of the task viewer user control: it declares the DevExpress bar dock
' controls and the class's task-related state, and tears down designer components on disposal. The
' other members of the partial class read and fill this state.
Imports CaliberData
Imports ControlsLib
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports StaticObjects
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTaskViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base control's Dispose run even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, and only when the
            ' designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the partial class bind to these dock controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents BarDockControl24 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl26 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl25 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl27 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl28 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl30 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl29 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl31 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl32 As DevExpress.XtraBars.BarDockControl

#Region "Class Variables"
    ''' <summary>
    ''' None of these fields is given a value here, so each stays Nothing until other code in the
    ''' class assigns it.
    ''' </summary>
    Private mTaskList As List(Of Task)
    Private mDisplayList As List(Of Task)
    Private mCurTask As Task
    Private mStatusList As List(Of TaskStatus)
    Private mTaskSettings As TaskSettings
    Private mTimePosList As List(Of TimePos)

#End Region

End Class
