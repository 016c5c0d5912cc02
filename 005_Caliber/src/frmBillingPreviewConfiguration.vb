' A modal dialog that lets the user choose which billing grid columns are shown, their order and a
' font size, and saves these choices to a per-user settings file. The constructor takes the column
' items and a mode, and the mode picks which of two files is read and written. On Load the list
' box is filled and the checkboxes are set, first from the given items or defaults and then from
' the file. Up and Down reorder the list, and Save validates the choices and writes the file. Save
' also copies the checkbox states into the read-only properties, which the caller reads once
' DialogResult is OK.
Imports AlmeVo

Public Class frmBillingPreviewConfiguration

    ''' <summary>
    ''' Selects the settings file: Entry maps to billingentrypreview.ini and Preview maps to
    ''' billingpreview.ini, in both LoadSettings and SaveSettings.
    ''' </summary>
    Public Enum BillingConfigType
        Entry
        Preview
    End Enum

#Region "Form Variables"
    ''' <summary>
    ''' Column items supplied by the caller; when it is empty, Load builds a default list instead.
    ''' </summary>
    Dim arColumns As New ArrayList
    Dim mBCT As BillingConfigType = BillingConfigType.Entry
#End Region

#Region "Form Properties"

    ''' <summary>
    ''' These backing fields start False and only SaveSettings changes them, so every property reads
    ''' False unless a save has succeeded.
    ''' </summary>
    Private bClientName As Boolean = False
    Private bClientCode As Boolean = False
    Private bAccountNumber As Boolean = False
    Private bOwner As Boolean = False
    Private bAddress As Boolean = False
    Private bUnitNumber As Boolean = False
    Private bCostCenter As Boolean = False
    Private bRefNumber As Boolean = False
    Private bACH As Boolean = False
    Private bGroupCode As Boolean = False
    Private bGroupName As Boolean = False

    Public ReadOnly Property ClientName As Boolean
        Get
            Return bClientName
        End Get
    End Property

    Public ReadOnly Property ClientCode As Boolean
        Get
            Return bClientCode
        End Get
    End Property


    Public ReadOnly Property AccountNumber As Boolean
        Get
            Return bAccountNumber
        End Get

    End Property

    Public ReadOnly Property ShowOwner As Boolean
        Get
            Return bOwner
        End Get
    End Property

    Public ReadOnly Property Address As Boolean
        Get
            Return bAddress
        End Get
    End Property


    Public ReadOnly Property UnitNumber As Boolean
        Get
            Return bUnitNumber
        End Get
    End Property


    Public ReadOnly Property CostCenter As Boolean
        Get
            Return bCostCenter
        End Get
    End Property

    Public ReadOnly Property ReferenceNumber As Boolean
        Get
            Return bRefNumber
        End Get
    End Property

    Public ReadOnly Property ACH As Boolean
        Get
            Return bACH
        End Get
    End Property

    Public ReadOnly Property GroupCode As Boolean
        Get
            Return bGroupCode
        End Get
    End Property

    Public ReadOnly Property GroupName As Boolean
        Get
            Return bGroupName
        End Get
    End Property


#End Region

#Region "Constructors and Destructors"
    ''' <summary>
    ''' The mode must be set here, before Load runs, because LoadSettings uses it to choose the file
    ''' name.
    ''' </summary>
    Public Sub New(ByRef arCols As ArrayList, bct As BillingConfigType)
        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        arColumns = arCols
        mBCT = bct
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns False and keeps the dialog open on either validation rule or on any exception. The
    ''' rules are: at least one client identifier must be checked, and at least one of Account #,
    ''' Owner or Address must be checked.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        Try

            If chkClientName.Checked = False And chkClientCode.Checked = False Then
                MsgBox("You must check at least one of the following checkboxes:  Client Name, Client Code", MsgBoxStyle.Exclamation, "Validation Error")
                chkClientName.Focus()
                Return False
            End If

            If chkAccountNum.Checked = False And chkOwner.Checked = False And chkAddress.Checked = False Then
                MsgBox("You must check at least one of the following checkboxes:  Account #, Owner, Address", MsgBoxStyle.Exclamation,
                       "Validation Error")
                chkAccountNum.Focus()
                Return False
            End If
            Dim fileName As String = ""
            Dim SW1 As IO.StreamWriter

            ' The enum has only two members, so every defined mode gets a file name.
            Select Case mBCT
                Case BillingConfigType.Entry
                    fileName = "billingentrypreview.ini"
                Case BillingConfigType.Preview
                    fileName = "billingpreview.ini"
            End Select


            ' The False argument overwrites the file, so each save replaces the previous contents
            ' rather than adding to them.
            SW1 = New IO.StreamWriter(Globals.gUserSettingsPath & fileName, False)
            ' Writes one Tag=Text line per list item in the current display order, e.g.
            ' "colClientName=Client Name". LoadSettings matches none of these keys, so column
            ' order on reopening comes from the items the caller passes in.
            For i As Integer = 0 To lstFields.Items.Count - 1
                SW1.Write(DirectCast(lstFields.Items(i), Common_Objects.ListItem).Tag.ToString & "=" & DirectCast(lstFields.Items(i), Common_Objects.ListItem).Text.ToString & vbNewLine)
            Next

            ' Booleans concatenate as "True"/"False" and the font size as its numeric text, and
            ' LoadSettings parses these values back.
            SW1.Write("ShowClientName=" & chkClientName.Checked & vbNewLine)
            SW1.Write("ShowClientCode=" & chkClientCode.Checked & vbNewLine)
            SW1.Write("ShowAccountNum=" & chkAccountNum.Checked & vbNewLine)
            SW1.Write("ShowOwner=" & chkOwner.Checked & vbNewLine)
            SW1.Write("ShowAddress=" & chkAddress.Checked & vbNewLine)
            SW1.Write("ShowUnitNumber=" & chkUnitNumber.Checked & vbNewLine)
            SW1.Write("ShowCostCenter=" & chkCostCenter.Checked & vbNewLine)
            SW1.Write("ShowRefNum=" & chkRefNum.Checked & vbNewLine)
            SW1.Write("ShowACH=" & chkACH.Checked & vbNewLine)
            SW1.Write("FontSize=" & nudFont.Value & vbNewLine)
            SW1.Write("ShowGroupName=" & chkGroupName.Checked & vbNewLine)
            SW1.Write("ShowGroupCode=" & chkGroupCode.Checked & vbNewLine)

            ' These are copied to the backing fields only after the whole file has been written,
            ' so a failed write leaves the properties unchanged.
            bClientName = chkClientName.Checked
            bClientCode = chkClientCode.Checked
            bAccountNumber = chkAccountNum.Checked
            bOwner = chkOwner.Checked
            bAddress = chkAddress.Checked
            bUnitNumber = chkUnitNumber.Checked
            bCostCenter = chkCostCenter.Checked
            bRefNumber = chkRefNum.Checked
            bACH = chkACH.Checked
            bGroupCode = chkGroupCode.Checked
            bGroupName = chkGroupName.Checked

            SW1.Close()
            SW1.Dispose()
            SW1 = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' If the file is missing, the checkboxes keep the values Load gave them. Any exception is
    ''' swallowed, so only the lines read before the failure take effect.
    ''' </summary>
    Private Sub LoadSettings()

        Dim SR1 As IO.StreamReader = Nothing
        Try
            Dim fileName As String = ""
            Select Case mBCT
                Case BillingConfigType.Entry
                    fileName = "billingentrypreview.ini"
                Case BillingConfigType.Preview
                    fileName = "billingpreview.ini"
            End Select

            If IO.File.Exists(Globals.gUserSettingsPath & fileName) = False Then
                Exit Sub
            End If

            SR1 = New IO.StreamReader(Globals.gUserSettingsPath & fileName, False)
            Do While SR1.EndOfStream = False
                ' Only lines that split into exactly two parts are used. A line whose value
                ' contains another '=' has three parts and is skipped.
                Dim sData() As String = SR1.ReadLine.Split("="c)
                If sData.Length = 2 Then
                    Select Case sData(0).ToString
                        Case "ShowClientName"
                            chkClientName.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "ShowClientCode"
                            chkClientCode.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        ' Both key spellings are accepted, although SaveSettings writes only
                        ' ShowAccountNum.
                        Case "ShowAccountNumber", "ShowAccountNum"
                            chkAccountNum.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "ShowOwner"
                            chkOwner.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "ShowAddress"
                            chkAddress.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "ShowUnitNumber"
                            chkUnitNumber.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "ShowCostCenter"
                            chkCostCenter.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "ShowRefNum"
                            chkRefNum.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "ShowACH"
                            chkACH.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case "FontSize"
                            ' Setting a NumericUpDown value outside its Minimum/Maximum throws.
                            ' The exception ends the read here, and because FontSize is written
                            ' before ShowGroupName and ShowGroupCode, those two flags would then
                            ' be left as Load set them.
                            nudFont.Value = xNullFunctions.iNull(sData(1), 0, True)

                        Case "ShowGroupCode"
                            chkGroupCode.Checked = xNullFunctions.bNull(sData(1), 0, True)

                        Case "ShowGroupName"
                            chkGroupName.Checked = xNullFunctions.bNull(sData(1), 0, True)
                        Case Else

                    End Select
                End If
            Loop
            SR1.Close()
            SR1.Dispose()
            SR1 = Nothing
        Catch ex As Exception
        Finally
            ' Disposes the reader when an exception skipped the normal close above.
            If SR1 IsNot Nothing Then SR1.Dispose()
        End Try
    End Sub


#End Region

#Region "Form Events"
    ''' <summary>
    ''' With no supplied columns, fourteen default items are added, all with Value True. That branch
    ''' sets no checkboxes, so their designer states stand until LoadSettings runs. The default list
    ''' contains no Group Code or Group Name item.
    ''' </summary>
    Private Sub frmBillingPreviewConfiguration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstFields.Items.Clear()
        Dim li As Common_Objects.ListItem
        If arColumns.Count = 0 Then

            li = New Common_Objects.ListItem
            li.Text = "Client Name"
            li.Value = True
            li.Tag = "colClientName"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Client Code"
            li.Value = True
            li.Tag = "colClientCode"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Account #"
            li.Value = True
            li.Tag = "colAccount"
            Me.lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Owner"
            li.Value = True
            li.Tag = "colOwner"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Unit Number"
            li.Value = True
            li.Tag = "colUnitNumber"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Address"
            li.Value = True
            li.Tag = "colAddress"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Transaction Account"
            li.Value = True
            li.Tag = "colTransAccount"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Posting Code"
            li.Value = True
            li.Tag = "colPostingCode"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Cost Center"
            li.Value = True
            li.Tag = "colCostCenter"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Posting Date"
            li.Value = True
            li.Tag = "colPostingDate"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Description"
            li.Value = True
            li.Tag = "colDescription"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Ref #"
            li.Value = True
            li.Tag = "colRefNumber"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "Amount"
            li.Value = True
            li.Tag = "colAmount"
            lstFields.Items.Add(li)

            li = New Common_Objects.ListItem
            li.Text = "ACH"
            li.Value = True
            li.Tag = "colACH"
            lstFields.Items.Add(li)

        Else
            ' Supplied items keep the caller's order. Each item whose Text matches a checkbox
            ' label sets that checkbox from the item's Value, while items such as Amount or
            ' Description only take a place in the list.
            For Each li In arColumns
                lstFields.Items.Add(li)
                Select Case li.Text
                    Case "Client Name"
                        chkClientName.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Client Code"
                        chkClientCode.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Account #"
                        chkAccountNum.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Owner"
                        chkOwner.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Unit Number"
                        chkUnitNumber.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Address"
                        chkAddress.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Cost Center"
                        chkCostCenter.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Ref #"
                        chkRefNum.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "ACH"
                        chkACH.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Group Code"
                        chkGroupCode.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case "Group Name"
                        chkGroupName.Checked = xNullFunctions.bNull(li.Value, 0, True)
                    Case Else

                End Select

            Next
        End If
        ' Runs last so that flags saved in the file override the values taken from the items.
        LoadSettings()

    End Sub

    ''' <summary>
    ''' The form is disabled while an item moves so that further clicks cannot act on a list that is
    ''' half changed.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Me.Enabled = False
        Application.DoEvents()
        ' Moving up needs a selection that is not already first. For example, index 3 is removed,
        ' reinserted at 2 and reselected, and the reselection fires SelectedIndexChanged to
        ' refresh the button states.
        If lstFields.SelectedIndex > 0 Then
            Dim index As Integer = lstFields.SelectedIndex
            Dim li As Common_Objects.ListItem = DirectCast(lstFields.SelectedItem, Common_Objects.ListItem)
            lstFields.Items.RemoveAt(index)
            lstFields.Items.Insert(index - 1, li)
            lstFields.SelectedIndex = index - 1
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
        ' Guards against no selection (-1) as well as the last row, since SelectedIndexChanged can
        ' leave Down enabled in both cases.
        If lstFields.SelectedIndex >= 0 AndAlso lstFields.SelectedIndex < lstFields.Items.Count - 1 Then
            Dim index As Integer = lstFields.SelectedIndex
            Dim li As Common_Objects.ListItem = DirectCast(lstFields.SelectedItem, Common_Objects.ListItem)
            lstFields.Items.RemoveAt(index)
            lstFields.Items.Insert(index + 1, li)
            lstFields.SelectedIndex = index + 1
        End If
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        ' Setting DialogResult closes the modal form, so a failed save leaves it open for the user
        ' to correct.
        If SaveSettings() = True Then Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel never calls SaveSettings, so the file and the properties stay as they were.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub lstFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFields.SelectedIndexChanged
        ' With nothing selected, the index is -1, which disables Up but leaves Down enabled on a
        ' non-empty list; the Down handler's guard makes that click do nothing.
        btnUp.Enabled = lstFields.SelectedIndex > 0
        btnDown.Enabled = lstFields.SelectedIndex < lstFields.Items.Count - 1
    End Sub
#End Region

    ''' <summary>
    ''' Redraws the gradient background over the client area on every paint.
    ''' </summary>
    Private Sub frmBillingPreviewConfiguration_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub


End Class
