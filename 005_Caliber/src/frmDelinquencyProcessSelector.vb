' Shows a modal picker for one of a client's multi-step delinquency processes and a date. The
' constructor fills the dropdown from a stored procedure and sets the calendar to today. Save
' copies the chosen item's ID into mSelectedProcID and sets DialogResult to OK, after which the
' caller reads SelectedProcID and DelinquencyDate.
Imports AlmeVo
Imports SharedObjects

Public Class frmDelinquencyProcessSelector
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Stays 0 unless Save runs with an item selected, so a cancelled dialog reports 0.
    ''' </summary>
    Private mSelectedProcID As Integer = 0

    Public Sub New(iClientID As Integer)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        Me.Label1.Text = "Delinquency Process"

        mClientID = iClientID
        LoadProcesses()
        Me.calDate.SetSelection(Date.Today)
    End Sub

    Private Sub LoadProcesses()
        Dim ds As New DataSet
        Dim msg As String = "", sql As String = ""

        sql = "EXEC [LoadClientDelinquencyProcessess] " & xNullFunctions.iNull(mClientID, 1, True)
        ' If the query fails, the message is shown and the dropdown stays empty, so Save can only
        ' show its warning.
        If Globals.DT.SelectFill(sql, "DP", ds, msg) = False Then
            MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each r As DataRow In ds.Tables("DP").Rows
            ' Lists only rows whose SingleStepProcess flag is 0, which leaves single-step
            ' processes out.
            If xNullFunctions.bNull(r.Item("SingleStepProcess"), 0, True) = 0 Then
                Dim p As New ComboObj(CInt(xNullFunctions.iNull(r.Item("ProcessID"), 0, True)), xNullFunctions.sNull(r.Item("ProcessName"), 0, True))
                Me.cmbProcesses.Items.Add(p)
            End If
        Next

        ' Selecting the first item lets Save succeed even if the user never opens the dropdown.
        If Me.cmbProcesses.Items.Count > 0 Then Me.cmbProcesses.SelectedIndex = 0

    End Sub

    Public ReadOnly Property SelectedProcID As Integer
        Get
            Return mSelectedProcID
        End Get
    End Property

    Public ReadOnly Property DelinquencyDate As Date
        Get
            ' Uses the start of the calendar selection, which is today unless the user picks
            ' another date.
            Return Me.calDate.SelectionStart
        End Get
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If Me.cmbProcesses.SelectedItem IsNot Nothing Then
            mSelectedProcID = CType(Me.cmbProcesses.SelectedItem, ComboObj).ID
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("You must select a delinquency process from the dropdown, before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmDelinquencyProcessSelector_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
