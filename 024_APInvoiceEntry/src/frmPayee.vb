' A modal dialog that shows or edits one payee's name and address and can link the payee to a
' client. The constructor stores the payee, which may be Nothing, and the caller's client ID.
' Depending on its flags it shows either a client dropdown or a "current client" checkbox, and it
' can lock every field. Load copies the payee into the text boxes and then clears the loading
' flag, so only later typing enables Save. Save copies the boxes back, picks the client ID from
' whichever control is shown, saves the payee and closes the form with OK.
Imports Reports.EventClass
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.msgboxes
Imports AlmeVo
Public Class frmPayee
    ''' <summary>
    ''' Stays Nothing for a new payee until Save creates one; callers read the result through Payee
    ''' after the dialog closes.
    ''' </summary>
    Private mPayee As APClasses.Payee
    ReadOnly Property Payee As APClasses.Payee
        Get
            Return mPayee
        End Get
    End Property
    ''' <summary>
    ''' Stays True while Load fills the boxes, so the TextChanged events raised by those assignments
    ''' do not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Written to the payee on save only in checkbox mode, and only when the box is checked.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mShowOptional As Boolean = False

    Sub New(p As APClasses.Payee, dsC As DataSet, ShowOptional As Boolean, bReadOnly As Boolean, cID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mPayee = p
        mClientID = cID
        mShowOptional = ShowOptional
        If ShowOptional Then
            lblOPClient.Visible = True
            cmbSelectedClient.Visible = True
            chkCurrent.Visible = False
            ' The selection falls back to the "All Clients" entry (ID 0) when no row matches cID.
            ' For example, cID = 7 with rows for clients 3 and 7 selects client 7.
            Dim cmbObj As ComboObj = Nothing

            cmbObj = New ComboObj(0, "All Clients")
            cmbSelectedClient.Items.Add(cmbObj)
            For Each dr As DataRow In dsC.Tables("Clients").Rows
                ' A null ClientID becomes 0. With cID = 0, such a row would replace "All Clients"
                ' as the selection.
                Dim newComboObj = New ComboObj(CInt(iNull(dr("ClientID"), 0)), sNull(dr("ClientName")))

                cmbSelectedClient.Items.Add(newComboObj)

                ' If several rows share the ID, the last one read is selected.
                If newComboObj.ID = cID Then
                    cmbObj = newComboObj
                End If
            Next

            If cmbObj IsNot Nothing Then
                cmbSelectedClient.SelectedItem = cmbObj
            End If
        End If

        ' Hiding Save means a read-only dialog can never write the payee back.
        If bReadOnly Then
            cmbSelectedClient.Enabled = False
            txtAddress1.ReadOnly = True
            txtAddress2.ReadOnly = True
            txtCity.ReadOnly = True
            txtState.ReadOnly = True
            txtCountry.ReadOnly = True
            txtName.ReadOnly = True
            txtZip.ReadOnly = True
            btnSave.Visible = False
            chkCurrent.Enabled = False
        End If
    End Sub
    Private Sub frmPayee_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each handler logs its entry, times itself, logs any fault and rethrows it, so errors
        ' still reach the caller.
        Logging.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), Reports.EventClass.EventLocation.AP, sender, e)
        Dim t As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            If mPayee IsNot Nothing Then
                With mPayee
                    txtName.Text = .PayeeName

                    ' Gives the passed-in payee an empty address so the reads below, and the save
                    ' later, always have an object to use.
                    If mPayee.Address Is Nothing Then
                        mPayee.Address = New CommonClasses.Address
                    End If
                    With mPayee.Address
                        txtAddress1.Text = .Address1
                        txtAddress2.Text = .Address2
                        txtCity.Text = .City
                        txtState.Text = .State
                        txtZip.Text = .Zip
                        txtCountry.Text = .Country
                    End With
                    ' The box is checked for any positive ClientID, even one that differs from
                    ' mClientID.
                    chkCurrent.Checked = (.ClientID > 0)

                End With
            End If
            ' The flag is reached only if loading succeeds; after an exception it stays True and
            ' edits never enable Save.
            bIsLoading = False
        Catch ex As Exception
            Logging.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            Logging.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, Reports.EventClass.EventLocation.AP)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Logging.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), Reports.EventClass.EventLocation.AP, sender, e)
        Dim t As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim msg As String = ""
            If mPayee Is Nothing Then
                ' A new payee is built from the DT connection settings and the current user's
                ' RefID.
                mPayee = New APClasses.Payee(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
            End If

            If mPayee.Address Is Nothing Then
                mPayee.Address = New CommonClasses.Address
            End If
            With mPayee
                .PayeeName = txtName.Text
                ' Every save sets the type to otOtherPayee, whatever type the payee had before.
                .PayeeType = Enums.ObjectTypes.otOtherPayee
                With mPayee.Address
                    .Address1 = txtAddress1.Text
                    .Address2 = txtAddress2.Text
                    .City = txtCity.Text
                    .State = txtState.Text
                    .Zip = txtZip.Text
                    .Country = txtCountry.Text
                End With

                If mShowOptional Then
                    ' With nothing selected, the payee keeps its existing ClientID.
                    If cmbSelectedClient.SelectedItem IsNot Nothing Then
                        .ClientID = CType(cmbSelectedClient.SelectedItem, ComboObj).ID
                    End If
                Else

                    ' Checked writes the caller's client (for example 42); unchecked writes 0,
                    ' which unlinks the payee.
                    If chkCurrent.Checked Then
                        .ClientID = mClientID
                    Else
                        .ClientID = 0
                    End If
                End If

                .Save(msg)
            End With
            ' This line is reached only if Save returns without throwing.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Logging.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            Logging.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, Reports.EventClass.EventLocation.AP)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all seven text boxes: the first edit after loading enables Save and turns
    ''' Close into Cancel.
    ''' </summary>
    Private Sub txtAddress1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, txtAddress1.TextChanged, txtAddress2.TextChanged, txtCity.TextChanged, txtState.TextChanged, txtZip.TextChanged, txtCountry.TextChanged
        Logging.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), Reports.EventClass.EventLocation.AP, sender, e)
        Dim t As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            If Not bIsLoading Then
                btnSave.Enabled = True
                btnClose.Text = " Cancel"
                btnClose.ImageIndex = 1
            End If
        Catch ex As Exception
            Logging.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            Logging.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, Reports.EventClass.EventLocation.AP)
        End Try
    End Sub

    Private Sub frmPayee_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Logging.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), Reports.EventClass.EventLocation.AP, sender, e)
        Dim t As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            ' Repaints the gradient over the whole client area on every paint.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch ex As Exception
            Logging.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            Logging.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, Reports.EventClass.EventLocation.AP)
        End Try
    End Sub
End Class
