' A dialog for choosing the order of delinquency entry columns, which client and account fields
' are shown, and a font size, with the choices kept in a per-user ini file. The caller passes an
' ArrayList of ListItem entries. On Load the list box is filled from that list, or from eleven
' defaults if the list is empty, and five of the checkboxes take their state from matching
' entries. LoadSettings then runs, so checkbox states and font size read from the file override
' the ones taken from the list. Up and Down reorder only the list box, and Save validates, writes
' the list box order plus the settings to the file, and closes with OK.
Imports Caliber.Common_Objects
Imports Caliber.AlmeVo
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports ThemeTools

Public Class frmDelinquencyEntryConfiguration

    ''' <summary>
    ''' Assigned the caller's ArrayList instance in the constructor, so defaults added on Load also
    ''' appear in the caller's list, even if the dialog is cancelled.
    ''' </summary>
    Dim arColumns As New ArrayList
    Public Sub New(ByRef arCols As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        arColumns = arCols
    End Sub

    Private Sub frmDelinquencyEntryConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstFields.Items.Clear()
        Dim objItem As ListItem

        ' Each default uses Tag as the column key, Text as the visible label and Value True to
        ' mark it shown.
        If arColumns.Count = 0 Then
            'defaults
            objItem = New ListItem
            objItem.Text = "Client Name"
            objItem.Value = True
            objItem.Tag = "colClientName"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Client Code"
            objItem.Value = True
            objItem.Tag = "colClientCode"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Account #"
            objItem.Value = True
            objItem.Tag = "colAccount"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Owner"
            objItem.Value = True
            objItem.Tag = "colOwner"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Address"
            objItem.Value = True
            objItem.Tag = "colAddress"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Transaction Account"
            objItem.Value = True
            objItem.Tag = "colTransAccount"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Delinquency Date"
            objItem.Value = True
            objItem.Tag = "colDelinquencyDate"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Process"
            objItem.Value = True
            objItem.Tag = "colDelProcess"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Stage"
            objItem.Value = True
            objItem.Tag = "colDelStage"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Manual"
            objItem.Value = True
            objItem.Tag = "colManual"
            arColumns.Add(objItem)

            objItem = New ListItem
            objItem.Text = "Transactions"
            objItem.Value = True
            objItem.Tag = "colTransactions"
            arColumns.Add(objItem)
            For Each objItem In arColumns
                lstFields.Items.Add(objItem)
            Next
        Else
            For Each objItem In arColumns
                lstFields.Items.Add(objItem)
                ' Only these five labels drive a checkbox; the other entries are listed but have
                ' no checkbox here, and a label matching none of the cases is simply listed.
                Select Case objItem.Text
                    Case "Client Name"
                        chkClientName.Checked = bNull(objItem.Value, 0, True)
                    Case "Client Code"
                        chkClientCode.Checked = bNull(objItem.Value, 0, True)
                    Case "Account #"
                        chkAccountNum.Checked = bNull(objItem.Value, 0, True)
                    Case "Owner"
                        chkOwner.Checked = bNull(objItem.Value, 0, True)
                    Case "Address"
                        chkAddress.Checked = bNull(objItem.Value, 0, True)
                End Select
            Next
        End If

        ' Must run after the list is built so saved Show values and the font size take precedence
        ' over the values from arColumns.
        LoadSettings()
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        ' The form is disabled and DoEvents is pumped so the wait cursor paints before the move;
        ' both are restored at the end.
        Me.Enabled = False
        Application.DoEvents()

        ' Index 0 cannot move up and -1 means nothing is selected. For example, selecting index 3
        ' removes it, reinserts it at 2 and keeps it selected there.
        If lstFields.SelectedIndex > 0 Then
            Dim iSelected As Integer = lstFields.SelectedIndex
            Dim Itm As ListItem = CType(lstFields.SelectedItem, ListItem)
            lstFields.Items.RemoveAt(iSelected)
            lstFields.Items.Insert(iSelected - 1, Itm)
            lstFields.SelectedIndex = iSelected - 1
        End If

        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Me.Enabled = False
        Application.DoEvents()

        ' With 11 entries the last index is 10, so only indexes 0 to 9 can move down; -1 is
        ' excluded because the button can still be enabled with no selection.
        If lstFields.SelectedIndex >= 0 AndAlso lstFields.SelectedIndex < lstFields.Items.Count - 1 Then
            Dim iSelected As Integer = lstFields.SelectedIndex
            Dim Itm As ListItem = CType(lstFields.SelectedItem, ListItem)
            lstFields.Items.RemoveAt(iSelected)
            lstFields.Items.Insert(iSelected + 1, Itm)
            lstFields.SelectedIndex = iSelected + 1
        End If

        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    ''' <summary>
    ''' DialogResult is set only on a successful save, so a validation or write failure leaves the
    ''' dialog open.
    ''' </summary>
    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        If SaveSettings() Then
            Me.DialogResult = DialogResult.OK
        End If

    End Sub
    Private Function SaveSettings() As Boolean

        Try


            ' At least one client identifier and at least one account field must be shown;
            ' otherwise nothing is written.
            If chkClientName.Checked = False And chkClientCode.Checked = False Then
                MsgBox("You must check at least one of the following checkboxes:  Client Name, Client Code", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Validation Error")
                chkClientName.Focus()
                Return False
            End If

            If chkAccountNum.Checked = False And chkOwner.Checked = False And chkAddress.Checked = False Then
                MsgBox("You must check at least one of the following checkboxes:  Account #, Owner, Address", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Validation Error")
                chkClientName.Focus()
                Return False
            End If

            Dim strText As String = ""
            strText = "delinquencyentry.ini"

            ' False means the file is overwritten, not appended to.
            Dim file As New System.IO.StreamWriter(Globals.gUserSettingsPath & strText, False)
            For i As Integer = 0 To lstFields.Items.Count - 1
                ' One Tag=Label line per entry in the current list box order, such as
                ' colAccount=Account #. LoadSettings ignores these lines because it only matches
                ' the Show and FontSize keys.
                file.Write(DirectCast(lstFields.Items(i), ListItem).Tag.ToString & "=" & DirectCast(lstFields.Items(i), ListItem).Text.ToString & vbNewLine)
            Next
            ' Concatenating a Boolean writes True or False, which LoadSettings passes back through
            ' bNull.
            file.Write("ShowClientName=" & chkClientName.Checked & vbNewLine)
            file.Write("ShowClientCode=" & chkClientCode.Checked & vbNewLine)
            file.Write("ShowAccountNum=" & chkAccountNum.Checked & vbNewLine)
            file.Write("ShowOwner=" & chkOwner.Checked & vbNewLine)
            file.Write("ShowAddress=" & chkAddress.Checked & vbNewLine)
            file.Write("FontSize=" & nudFont.Value & vbNewLine)

            file.Close()
            file.Dispose()
            file = Nothing

        Catch ex As Exception
            MsgBox("Unable to save settings: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Error")
            Return False
        End Try


        Return True
    End Function
    Private Sub LoadSettings()

        Try

            Dim strText As String = ""
            Dim strFile As String = ""
            strFile = "delinquencyentry.ini"

            If Not System.IO.File.Exists(Globals.gUserSettingsPath & strFile) Then
                Exit Sub
            End If

            Dim file As New System.IO.StreamReader(Globals.gUserSettingsPath & strFile, False)
            ' Each line is read on its own; the Show keys apply in file order, so a later
            ' duplicate key wins.
            While file.EndOfStream = False

                strText = file.ReadLine()

                ' Lines that do not split into exactly two parts, such as blank lines or values
                ' containing '=', are skipped.
                Dim arParse As String() = strText.Split("="c)
                If arParse.Length = 2 Then
                    Select Case arParse(0).ToString
                        Case "ShowClientName"
                            chkClientName.Checked = bNull(arParse(1), 0, True)
                        Case "ShowClientCode"
                            chkClientCode.Checked = bNull(arParse(1), 0, True)
                        Case "ShowAccountNum"
                            chkAccountNum.Checked = bNull(arParse(1), 0, True)
                        Case "ShowOwner"
                            chkOwner.Checked = bNull(arParse(1), 0, True)
                        Case "ShowAddress"
                            chkAddress.Checked = bNull(arParse(1), 0, True)
                        Case "FontSize"
                            ' A value outside the NumericUpDown Minimum and Maximum throws, and
                            ' the empty Catch then ends reading with the rest of the file
                            ' unapplied.
                            nudFont.Value = iNull(arParse(1), 0, True)
                    End Select
                End If

            End While
            file.Close()
            file.Dispose()
            file = Nothing

        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Nothing is written to the file, but any defaults added on Load remain in the caller's
        ' list.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub lstFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFields.SelectedIndexChanged
        ' Up is enabled only when there is an item above the selection. Down stays enabled with no
        ' selection (-1), so btnDown_Click rechecks the index.
        btnUp.Enabled = lstFields.SelectedIndex > 0
        btnDown.Enabled = lstFields.SelectedIndex < lstFields.Items.Count - 1
    End Sub

    Private Sub frmDelinquencyEntryConfiguration_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Runs on every repaint so the gradient covers the whole client area.
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
