' Dialog that gathers a contact name, phone, fax and email, typed in or copied from an employee
' chosen in a combo box that the constructor fills from the database. Phone and fax keystrokes are
' reshaped into the pattern (555) 123-4567 as digits arrive. Print checks that a name and phone
' were given and closes with OK, after which callers read the trimmed values through the read-only
' properties. The bLoading flag keeps combo selection changes from overwriting the fields while
' the list is being filled.
Imports DevExpress.XtraEditors
Imports CaliberData
Imports CaliberDatabase
Imports Common_Objects
Imports Caliber.ThemeTools
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects

Public Class frm1096Options
    ''' <summary>
    ''' Only digits get through, plus Backspace and, when text is selected, Space; every other key
    ''' is swallowed.
    ''' </summary>
    Private Sub txtPhone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPhone.KeyPress, txtFax.KeyPress
        Dim tb As ControlsLib.DJTextBox = sender
        If Not IsNumeric(e.KeyChar) Then
            Dim bHandle As Boolean = True
            If e.KeyChar = ChrW(Keys.Back) Then bHandle = False
            If e.KeyChar = ChrW(Keys.Space) And tb.SelectionLength > 0 Then bHandle = False
            e.Handled = bHandle
        End If

        If Not e.Handled Then
            Dim sPhone As String = ""

            ' For Backspace, "(555)" drops back to "555". Otherwise sPhone is the trimmed text
            ' less two characters, and the default delete runs unless that length hits a case
            ' below.
            If e.KeyChar = ChrW(Keys.Back) Then
                'need to remove last digit from phone

                If tb.Text.Trim.Length = 5 AndAlso tb.Text.Trim.Contains(")") Then
                    tb.Text = tb.Text.Trim.Substring(1, 3)
                    tb.SelectionStart = tb.Text.Length + 1
                    tb.SelectionLength = 1
                    e.Handled = True
                    Exit Sub
                End If

                If tb.Text.Trim.Length > 1 Then
                    sPhone = tb.Text.Trim.Substring(0, tb.Text.Trim.Length - 2)
                End If

            Else
                ' This is the text the key would produce, with the selection replaced by the typed
                ' character.
                sPhone = tb.Text.Remove(tb.SelectionStart, tb.SelectionLength) & e.KeyChar
            End If

            ' Example: typing 5, 5, 5 makes sPhone "555", so the box becomes "(555) ". Later,
            ' "(555) 123" (9 characters) becomes "(555) 123-".
            If sPhone.Length = 3 Then
                tb.Text = "(" & sPhone & ") "
                tb.SelectionStart = tb.Text.Length + 1
                tb.SelectionLength = 1
                e.Handled = True
                Exit Sub
            ElseIf sPhone.Length = 9 Then
                tb.Text = sPhone & "-"
                tb.SelectionStart = tb.Text.Length + 1
                tb.SelectionLength = 1
                e.Handled = True
                Exit Sub
            ElseIf sPhone.Length = 10 Then
                ' Text that reached nine characters without its dash, for example typed over a
                ' selection, gets the dash inserted before the new digit.
                If Not sPhone.Contains("-") Then
                    tb.Text = sPhone.Substring(0, 9) & "-" & e.KeyChar
                    tb.SelectionStart = tb.Text.Length + 1
                    tb.SelectionLength = 1
                    e.Handled = True
                    Exit Sub
                End If
            ElseIf sPhone.Length = 15 Then
                ' A complete number such as "(555) 123-4567" is 14 characters, so a key that would
                ' make 15 is blocked.
                e.Handled = True
            End If
        End If
    End Sub

    Public ReadOnly Property ContactName() As String
        Get
            Return txtContactName.Text.Trim
        End Get
    End Property
    Public ReadOnly Property Phone() As String
        Get
            Return txtPhone.Text.Trim
        End Get
    End Property
    Public ReadOnly Property Fax() As String
        Get
            Return txtFax.Text.Trim
        End Get
    End Property
    Public ReadOnly Property Email() As String
        Get
            Return txtEmail.Text.Trim
        End Get
    End Property

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Name and phone are required. Fax and email may be blank.
        If txtContactName.Text.Trim = "" Then
            MsgBox("A contact name is required to continue.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If txtPhone.Text.Trim = "" Then
            MsgBox("A phone number is required to continue.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private bLoading As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        bLoading = True

        Dim sSQL As String = ""

        sSQL = "EXEC LoadEmployees"

        Dim dsEmployees As New DataSet
        ' The stored procedure's rows land in table "Users", and each row becomes an Employee item
        ' in the combo box.
        Globals.DT.SelectFill(sSQL, "Users", dsEmployees, "")

        For Each oRow As DataRow In dsEmployees.Tables("Users").Rows
            Dim oEmp As New Common_Objects.Employee(oRow, Nothing)
            cmbCaliberUsers.Items.Add(oEmp)
        Next

        bLoading = False
    End Sub

    Private Sub cmbCaliberUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCaliberUsers.SelectedIndexChanged
        ' A chosen employee replaces all four fields, including any typed values.
        If bLoading = False AndAlso Not cmbCaliberUsers.SelectedItem Is Nothing Then
            Dim oEmp As Employee = cmbCaliberUsers.SelectedItem

            txtContactName.Text = oEmp.DisplayNameFL
            txtEmail.Text = oEmp.Email
            txtFax.Text = oEmp.Fax
            txtPhone.Text = oEmp.Phone
        End If
    End Sub

    Private Sub frm1096Options_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
