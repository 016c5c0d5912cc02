' Handles editing for a delinquency stage override form. Edits in the fee grid are reformatted and
' compared with the DelinquencyFee stored in each row's Tag; changed cells are highlighted and
' saving is enabled. Checkbox handlers enable amount fields and dependent options only while their
' governing option allows them, and zero any amount that the next dues amount replaces. Paint
' handlers draw a gradient on the form and its tab pages, picking the gradient style from
' mEditMode. Help picture boxes show navigation tooltips for the clicked control.
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports ThemeTools

Partial Public Class frmConfigDelinquencyStageOverride
 Inherits DevExpress.XtraEditors.XtraForm

#Region "Member"

#End Region

#Region "FormEvents"
 ''' <summary>
 ''' Only column 2, the fee value, is processed. The row's Tag must hold a DelinquencyFee, whose
 ''' Amount is the baseline for both reformatting and change highlighting.
 ''' </summary>
 Private Sub dgFees_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgFees.CellEndEdit
   Try

     If e.ColumnIndex = 2 Then
       Dim data As String = ""
       data = Convert.ToString(dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

       ' Input containing a percent sign is treated as a percentage. For example, "12.5%" trims to
       ' "12.5", becomes 0.125 and is shown through FormatPercent, giving "12.50%" under two-digit
       ' regional settings.
       If data.Contains("%") Then
         If IsNumeric(data.Trim().TrimEnd("%")) Then
           Dim percentageValue As Decimal = CDec(data.Trim().TrimEnd("%"))
           'Convert to decimal from per cent
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatPercent(decNull(percentageValue / 100))
         Else
           ' When the text before the percent sign is not numeric, the cell falls back to the
           ' stored Amount written with two decimals.
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Amount.ToString("0.00")
         End If

         'highlight changes
         If Not dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatPercent((CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Amount / 100), 2) Then
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.Firebrick
         Else
           ' Column 1's back colour serves as the unmarked colour for the row.
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = dgFees.Rows(e.RowIndex).Cells(1).Style.BackColor
         End If
       ElseIf IsNumeric(data) Then
         ' Plain numbers are reformatted with FormatNumber and then compared with the stored
         ' Amount.
         dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatNumber(decNull(data))

         If Not dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Amount Then
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.Firebrick
         Else
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = dgFees.Rows(e.RowIndex).Cells(1).Style.BackColor
         End If
       Else

         ' Text that is neither a percentage nor a number, including an empty cell, is replaced by
         ' the stored Amount. The fee's Percentage flag decides whether it is written as a percent
         ' or as a plain number.
         If CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Percentage Then
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatPercent(CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Amount / 100, 2)
         Else
           dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatNumber(CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Amount, 2)
         End If

         If CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Percentage Then
           If Not dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatPercent(CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Amount / 100, 2) Then
             dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.Firebrick
           Else
             dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = dgFees.Rows(e.RowIndex).Cells(1).Style.BackColor
           End If
         Else
           If Not dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CType(dgFees.Rows(e.RowIndex).Tag, DelinquencyFee).Amount Then
             dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.Firebrick
           Else
             dgFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = dgFees.Rows(e.RowIndex).Cells(1).Style.BackColor
           End If
         End If

       End If
     End If
     ' Reached only if the steps above raised no exception. Any exception is caught and ignored,
     ' which leaves Save as it was.
     btnSave.Enabled = True
   Catch ex As Exception

   End Try

 End Sub

 Private Sub chkStatementHold_CheckedChanged(sender As Object, e As EventArgs) Handles chkStatementHold.CheckedChanged

 End Sub

 ''' <summary>
 ''' Shared by three option checkboxes. Each amount box and its next-dues checkbox follow the state
 ''' of their own option only.
 ''' </summary>
 Private Sub chkAdvanceIf_CheckedChanged(sender As Object, e As EventArgs) Handles chkNoActionIf.CheckedChanged, chkAdvanceIf.CheckedChanged, chkRepeatIf.CheckedChanged

   txtAdvanceAmount.Enabled = chkAdvanceIf.Checked
   txtNoActionAmount.Enabled = chkNoActionIf.Checked
   txtRepeatAmount.Enabled = chkRepeatIf.Checked

   chkNoAdvanceIfNextDuesAmount.Enabled = chkNoActionIf.Checked
   chkRepeatIfNextDuesAmount.Enabled = chkRepeatIf.Checked
   chkAdvanceIfNextDuesAmount.Enabled = chkAdvanceIf.Checked

 End Sub

 ''' <summary>
 ''' Collating needs both letters and statements, while sending to all contact addresses needs at
 ''' least one of them. A disabled option is also unchecked, so it cannot stay set while
 ''' unavailable.
 ''' </summary>
 Private Sub UpdateCollateEnabled()

   chkCollateStatementsAndLetters.Enabled = chkSendLetter.Checked AndAlso chkSendStatement.Checked
   If Not chkCollateStatementsAndLetters.Enabled Then
     chkCollateStatementsAndLetters.Checked = False
   End If

   chkSendToAllContactAddressess.Enabled = chkSendLetter.Checked Or chkSendStatement.Checked
   If Not chkSendToAllContactAddressess.Enabled Then
     chkSendToAllContactAddressess.Checked = False
   End If
 End Sub

#End Region

 Private Sub frmConfigDelinquencyStageOverride_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

   ' Duplicate mode uses the default gradient; every other mode uses the frmMain gradient type.
   If mEditMode = Enums.DelinquencyEditModes.Duplicate Then
     ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)
   Else
     ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e, ThemeTools.Functions.GradientTypes.frmMain)
   End If

 End Sub

 ''' <summary>
 ''' Applies the same mode-based gradient rule to each tab page, using the client area of the page
 ''' passed as sender.
 ''' </summary>
 Private Sub tpActions_Paint(sender As Object, e As PaintEventArgs) Handles tpActions.Paint, tpFollowOnActions.Paint, tpOptions.Paint, tpStatementNote.Paint

   If mEditMode = Enums.DelinquencyEditModes.Duplicate Then
     ThemeTools.Functions.PaintGradient(CType(sender, Control).ClientRectangle, e)
   Else
     ThemeTools.Functions.PaintGradient(CType(sender, Control).ClientRectangle, e, ThemeTools.Functions.GradientTypes.frmMain)
   End If
 End Sub

 ''' <summary>
 ''' Shows the navigation tooltip tied to the clicked help image.
 ''' </summary>
 Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
   ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
 End Sub

 Private Sub pbHelpDuplicate_Click(sender As Object, e As EventArgs) Handles pbHelpDuplicate.Click
   ToolTips.ToolTipFunctions.GetNaviToolTip(sender)

 End Sub

 ''' <summary>
 ''' Using the next dues amount replaces a typed amount, so the box is zeroed and locked. Unchecking
 ''' unlocks it only while chkAdvanceIf is checked.
 ''' </summary>
 Private Sub chkAdvanceIfNextDuesAmount_CheckedChanged(sender As Object, e As EventArgs) Handles chkAdvanceIfNextDuesAmount.CheckedChanged
   If chkAdvanceIfNextDuesAmount.Checked = True Then
     txtAdvanceAmount.Enabled = False
     txtAdvanceAmount.EditValue = 0.0
   Else
     txtAdvanceAmount.Enabled = chkAdvanceIf.Checked
   End If
 End Sub

 ''' <summary>
 ''' Same rule for the repeat amount, which is unlocked only while chkRepeatIf is checked.
 ''' </summary>
 Private Sub chkRepeatIfNextDuesAmount_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeatIfNextDuesAmount.CheckedChanged
   If chkRepeatIfNextDuesAmount.Checked = True Then
     txtRepeatAmount.Enabled = False
     txtRepeatAmount.EditValue = 0.0
   Else
     txtRepeatAmount.Enabled = chkRepeatIf.Checked
   End If
 End Sub

 ''' <summary>
 ''' Same rule for the no-action amount, which is unlocked only while chkNoActionIf is checked.
 ''' </summary>
 Private Sub chkNoAdvanceIfNextDuesAmount_CheckedChanged(sender As Object, e As EventArgs) Handles chkNoAdvanceIfNextDuesAmount.CheckedChanged
   If chkNoAdvanceIfNextDuesAmount.Checked = True Then
     txtNoActionAmount.Enabled = False
     txtNoActionAmount.EditValue = 0.0
   Else
     txtNoActionAmount.Enabled = chkNoActionIf.Checked
   End If
 End Sub

 Private Sub pbNextDues_Click(sender As Object, e As EventArgs) Handles pbNextDues.Click
   ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
 End Sub


 Private Sub clbMailingTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clbMailingTypes.SelectedIndexChanged

 End Sub
End Class
