' Data grid in which Enter acts like Tab, moving to the next cell instead of the row below.
Imports Common_Objects.SharedObjects
Imports System.Windows.Forms

Public Class kwDataGridView
    Inherits ControlsLib.DJWindowsDataGridView

    ''' <summary>
    ''' Handles Enter while a cell editor has focus; returning True stops the base grid from also
    ''' acting on it.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean


        If keyData = Keys.Enter Then
            ProcessTabKey(Keys.Tab)
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Applies the same mapping when the grid itself receives Enter outside editing.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        If e.KeyCode = Keys.Enter Then
            ProcessTabKey(Keys.Tab)
            Return True
        Else
            Return MyBase.ProcessDataGridViewKey(e)
        End If
    End Function

End Class
