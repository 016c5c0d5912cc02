' Shows a dialog where the user checks clients in a checked list box, and the caller reads the
' chosen IDs and ComboObj entries afterwards. Each of the three constructors fills the list from a
' different source. The first uses every row of a supplied DataSet, all checked. The second sorts
' that DataSet by name and pre-checks the IDs it is given. The third loads assigned clients from
' the database for tax-form output and can show central disbursing and threshold controls.
' btnOK_Click turns the checked items into SelectedClients and SelectedClientObjects, and in
' lockbox posting-code mode it resolves clients that have several posting codes using mDS.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Globals
Imports SharedObjects
Imports SharedObjects.Globals

Public Class frmClientSelect

    ''' <summary>
    ''' Client IDs chosen on OK; btnOK_Click replaces this list each time it runs.
    ''' </summary>
    Private arSelected As New ArrayList
    Private arSelectedObjects As New ArrayList
    ''' <summary>
    ''' Read only by btnOK_Click. It ends up True only after the second constructor: the first
    ''' constructor sets it back to False before it returns, and the third leaves the default.
    ''' </summary>
    Private mbUsingLockboxPostingCodes As Boolean = False
    ''' <summary>
    ''' Kept so btnOK_Click can look up the "PC" table rows of each checked client.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' Adds every "Clients" row, in table order and checked. LockboxPCCount is optional and counts
    ''' as 0 when the column is absent.
    ''' </summary>
    Public Sub New(ByVal sPrompt As String, ByVal ds As DataSet)

        InitializeComponent()

        Me.Icon = Favicon
        Me.DialogResult = System.Windows.Forms.DialogResult.None
        clbClients.Items.Clear()

        If Not sPrompt = "" Then
            lblPrompt.Text = sPrompt
        End If

        mbUsingLockboxPostingCodes = True
        mDS = ds

        For Each dr As DataRow In ds.Tables("Clients").Rows

            Dim lockboxPCCount As Integer = 0
            If dr.Table.Columns.Contains("LockboxPCCount") Then lockboxPCCount = iNull(dr("LockboxPCCount"), 0, True)

            Dim ci As New ComboObj(iNull(dr("ClientID"), 0, True), sNull(dr("ClientName"), 0, True), lockboxPCCount)
            clbClients.Items.Add(ci, True)
        Next dr

        mbUsingLockboxPostingCodes = False

        ' With no 1099 options in this mode, the central disbursing box stays hidden.
        chkCentralDisbursing1.Visible = False

    End Sub

    Public Sub New(ByVal ds As DataSet, Prompt As String, ByVal arCurrent As ArrayList)

        InitializeComponent()

        Me.Icon = Favicon
        Me.DialogResult = System.Windows.Forms.DialogResult.None
        clbClients.Items.Clear()

        If Not Prompt = "" Then
            lblPrompt.Text = Prompt
        End If

        mbUsingLockboxPostingCodes = True
        mDS = ds

        ' An empty filter keeps all rows, so this only sorts them by ClientName.
        Dim dra() As DataRow = ds.Tables("Clients").Select("", "ClientName ASC")

        For Each dr As DataRow In dra

            Dim lockboxPCCount As Integer = 0
            Dim ci As ComboObj
            If dr.Table.Columns.Contains("LockboxPCCount") Then
                lockboxPCCount = iNull(dr("LockboxPCCount"), 0, True)
                'preset this to 1 if need be
                If lockboxPCCount > 1 Then
                    ' When any PC row for the client is not set at group level, the count drops to
                    ' 1, so OK treats the client as having one code. For example, a count of 3
                    ' with one client-level row becomes 1.
                    If ds.Tables.Contains("PC") Then
                        Dim bFoundAtClientLevel As Boolean = False

                        For Each drPC As DataRow In ds.Tables("PC").Select("ClientID = " & iNull(dr("ClientID"), 0, True))
                            If Not bNull(drPC("SetAtGroup"), 0, True) Then
                                bFoundAtClientLevel = True
                                Exit For
                            End If
                        Next
                        If bFoundAtClientLevel Then
                            lockboxPCCount = 1
                        End If
                    End If
                End If
            End If
            ci = New ComboObj(iNull(dr("ClientID"), 0, True), sNull(dr("ClientName"), 0, True), lockboxPCCount)
            ' Contains compares with Equals, so arCurrent must hold values of the same boxed type
            ' as ci.ID for a match.
            If Not arCurrent Is Nothing Then
                If arCurrent.Contains(ci.ID) Then
                    clbClients.Items.Add(ci, True)
                Else
                    clbClients.Items.Add(ci, False)
                End If
            Else
                'In case we want to pass nothing in, then all will be checked by default.
                clbClients.Items.Add(ci, True)
            End If
        Next

    End Sub

    Public Sub New(
        ByVal Prompt As String,
        ByVal showForm109xFields As Boolean,
        ByVal tfot As AlmeVo.Enums.TaxFormOutputTypes,
    ByVal x As Integer,
    ByVal y As Integer)

        InitializeComponent()

        Me.Icon = Favicon
        If Prompt <> "" Then
            Me.lblPrompt.Text = Prompt
        End If
        ' Other output types keep the designer text on the box.
        If tfot = AlmeVo.Enums.TaxFormOutputTypes.Form1096 Then
            Me.chkCentralDisbursing1.Text = "Output 1096's for Central Disbursing"
        ElseIf tfot = AlmeVo.Enums.TaxFormOutputTypes.Form1099 Then
            Me.chkCentralDisbursing1.Text = "Output 1099's for Central Disbursing"
        End If
        Me.chkTreatCDAsStandard.Text = "Treat Central Disbursing Payments as Standard Payments"

        ' The central disbursing box takes the prompt's old spot. The prompt and list move down 24
        ' pixels, and the list shrinks by 24 so its bottom edge stays put.
        If showForm109xFields Then
            Me.chkCentralDisbursing1.Visible = True
            Me.chkCentralDisbursing1.Location = Me.lblPrompt.Location
            Me.clbClients.Height = Me.clbClients.Height - 24
            Me.clbClients.Top = Me.clbClients.Top + 24
            Me.lblPrompt.Top = Me.lblPrompt.Top + 24
            Me.chkTreatCDAsStandard.Visible = True
            txtThreshold.Visible = True
            lblThreshold.Visible = True
            btnEditThreshold.Visible = True
            'pull setting value, put in text box
            Dim strValue As String = ""
            DT.GetSettingValue("IRS_Form1099_Reporting_Threshold", strValue, "")
            Dim decValue As Decimal = 0
            ' Only a stored value that parses as a non-negative decimal is used, so "600" shows as
            ' "600.00", while "-5" or a missing setting shows "2000.00".
            If Decimal.TryParse(strValue, decValue) AndAlso decValue >= 0.0 Then
                txtThreshold.Text = decValue.ToString("F2")
            Else
                txtThreshold.Text = 2000D.ToString("F2")
            End If
        End If

        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim sFill As String = ""
        ' A null user RefID falls back to 1.
        sFill = "EXEC [LoadAllAssignedClients] " & iNull(gUsr.RefID, 1, True)
        ' On a failed load the constructor stops early and the list stays empty.
        If Not DT.SelectFill(sFill, "Clients", ds, sErr) Then
            MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        For Each dr As DataRow In ds.Tables("Clients").Rows
            Dim bIncludeClient As Boolean = True
            ' Corporate accounting clients are left out unless the management company allows
            ' corporate accounting.
            If iNull(dr("IsRentalClient"), 0, True) = AlmeVo.Enums.CaliberMainModules.CorporateAcct Then
                If gMgmtCoAllowCorporateAccounting = False Then
                    bIncludeClient = False
                End If
            End If

            If bIncludeClient Then
                Dim ci As New ComboObj(iNull(dr("ClientID"), 0, True), sNull(dr("ClientName"), 0, True))
                clbClients.Items.Add(ci, True)
            End If
        Next dr
    End Sub
    Public ReadOnly Property SelectedClients() As ArrayList
        Get
            Return arSelected
        End Get
    End Property

    Public ReadOnly Property SelectedClientObjects() As ArrayList
        Get
            Return Me.arSelectedObjects
        End Get
    End Property
    Public ReadOnly Property RunForCentralDisbursing() As Boolean
        Get
            Return chkCentralDisbursing1.Checked
        End Get
    End Property
    Public ReadOnly Property TreatCDInvoicesAsStandard() As Boolean
        Get
            Return chkTreatCDAsStandard.Checked
        End Get
    End Property
    ''' <summary>
    ''' Builds the result lists from the checked items and then closes the dialog with OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ci As ComboObj
        arSelected = New ArrayList

        For Each ci In clbClients.CheckedItems
            Dim bProcessed As Boolean = False 'used if we have client was multiple posting codes for the lockbox posting code scenario and this is client level (so one PC to the whole client)
            If mbUsingLockboxPostingCodes Then
                ' Tag holds the posting-code count here; a value above 1 needs resolving.
                If iNull(ci.Tag, 0, True) > 1 Then
                    'this client has multiple lockbox codes set up, figure out if this is set at client group level and if so, assign it to this client.
                    Dim bFoundAgroupLevelOverride As Boolean = True
                    If mDS.Tables.Contains("PC") Then
                        For Each drPC As DataRow In mDS.Tables("PC").Select("ClientID = " & iNull(ci.ID, 0, True))
                            If Not bNull(drPC("SetAtGroup"), 0, True) Then
                                bFoundAgroupLevelOverride = False
                                Exit For
                            End If
                        Next
                        If bFoundAgroupLevelOverride Then
                            'just add this and don't ask questions.
                            For Each drPC As DataRow In mDS.Tables("PC").Select("ClientID = " & iNull(ci.ID, 0, True))
                                If Not arSelected.Contains(ci.ID) Then
                                    arSelected.Add(ci.ID)
                                End If
                                Dim ci2 As New ComboObj(ci.ID, ci.ToString, iNull(drPC("PostingCodeID"), 0, True))
                                arSelectedObjects.Add(ci2)
                            Next
                            bProcessed = True
                        End If
                    End If
                    ' Also reached when the PC table is missing. Then no prompt is shown, because
                    ' the flag is still True, and the client is added below unchanged.
                    If Not bFoundAgroupLevelOverride Then
                        Dim sMessage As String = "The client " & ci.Text & " has multiple posting codes configured with lockbox codes.  You must choose a single posting code to use for this validation file."
                        Dim als As New ArrayList
                        ' The user picks one code, and its ID replaces the Tag before the client
                        ' is added below.
                        Dim frmPC As New frmPCSelection(sMessage, ci.ID, mDS)
                        frmPC.ShowDialog()
                        ci.Tag = frmPC.PostingCodeID
                        frmPC.Dispose()
                    End If
                Else
                    'just handle this no questions ask (we really don't need this one here
                    If mDS.Tables.Contains("PC") Then
                        ' Copies only the first matching row's PostingCodeID into Tag.
                        For Each dr As DataRow In mDS.Tables("PC").Select("ClientID = " & iNull(ci.ID, 1, True))
                            ci.Tag = iNull(dr("PostingCodeID"), 0, True)
                            Exit For
                        Next
                    End If
                End If
            End If

            'now add the results if necessary.
            If Not bProcessed Then
                arSelected.Add(ci.ID)
                arSelectedObjects.Add(ci)
            End If
        Next
        ' Setting DialogResult on a modal form closes it, so the caller reads the properties after
        ' this.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closes without touching the result lists.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The box is forced back to checked, so unchecking it also checks every item.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        clbClients.CheckAll()
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUncheckAll.CheckedChanged
        ' Resetting to unchecked lets the next click clear the list again.
        clbClients.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub

    ''' <summary>
    ''' Central disbursing output runs without client selection, so the list is cleared and locked
    ''' and the treat-as-standard option is reset and hidden. Unchecking restores that option only
    ''' when this box is shown, which is the 1099 mode.
    ''' </summary>
    Private Sub chkCentralDisbursing_CheckedChanged(sender As System.Object, e As EventArgs) Handles chkCentralDisbursing1.CheckedChanged
        If chkCentralDisbursing1.Checked Then
            Dim i As Integer
            For i = 0 To clbClients.Items.Count - 1
                clbClients.SetItemChecked(i, False)
            Next i
            clbClients.Enabled = False
            chkTreatCDAsStandard.Enabled = False
            chkTreatCDAsStandard.Checked = False
            chkTreatCDAsStandard.Visible = False
        Else
            clbClients.Enabled = True
            If chkCentralDisbursing1.Visible Then
                chkTreatCDAsStandard.Enabled = True
                chkTreatCDAsStandard.Visible = True
            End If
        End If
    End Sub

    Private Sub frmClientSelect_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws the themed gradient over the whole client area on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Only a non-negative decimal entered and confirmed with OK updates both the text box and the
    ''' stored setting. Cancel or bad input leaves both unchanged.
    ''' </summary>
    Private Sub btnEditThreshold_Click(sender As Object, e As EventArgs) Handles btnEditThreshold.Click
        'Default Threshold
        Dim frmG As New frmCaliberInputBoxDecimal("Default Threshold", "Enter 1099 Reporting Threshold:", Me.txtThreshold.Text.Trim, False)
        If frmG.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim dec As Decimal = 0
            If Decimal.TryParse(frmG.ReturnVal, dec) AndAlso dec >= 0.0 Then
                Me.txtThreshold.Text = dec.ToString("F2")
                DT.SetSetting("IRS_Form1099_Reporting_Threshold", Me.txtThreshold.Text, "")
            End If
        End If
    End Sub

End Class
