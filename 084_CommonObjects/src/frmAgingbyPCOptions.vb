' Options dialog for an aging report grouped by posting code. The constructor defaults the end
' date to the last day of the previous month. It then fills a checked list with posting codes from
' the database. After the dialog closes with OK, the caller reads the chosen date, the checked
' codes and the option checkboxes through the properties.
Imports AlmeVo

Public Class frmAgingbyPCOptions
    Dim mToDate As Date
    Dim mClientID As Integer

    ''' <summary>Without the cost-center checkbox.</summary>
    Public Sub New(ByVal iClientID As Integer, ByVal HideDate As Boolean, ByVal currentPCS As ArrayList)
        Me.New(iClientID, HideDate, currentPCS, False)
    End Sub

    Public Sub New(ByVal iClientID As Integer, ByVal HideDate As Boolean, ByVal currentPCS As ArrayList, ByVal bShowCCCheckbox As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        dtpTo.Visible = True
        lblBottom.Visible = True

        Dim dToDate As Date
        ' Going back one day from the first of this month gives the last day of last month: on 15
        ' March, 1 March minus one day is the last day of February.
        Dim dDate As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
        dToDate = dDate.AddDays(-1)
        dtpTo.Value = dToDate
        If currentPCS IsNot Nothing Then
            ' An empty list is treated like Nothing, so every posting code starts checked rather
            ' than none.
            If currentPCS.Count = 0 Then currentPCS = Nothing
        End If
        LoadPostingCodes(currentPCS)
        chkShowPostingCodeSummary.Visible = True

        ' Hiding the date makes the list 30 pixels taller and moves it up to the picker's bottom
        ' edge, and its label is kept 2 pixels above it.
        If HideDate Then
            lblBottom.Visible = False
            dtpTo.Visible = False
            With clbPostingCodes
                .Height = .Height + 30
            End With
            clbPostingCodes.Top = dtpTo.Bottom
            Label1.Top = clbPostingCodes.Top - 2 - Label1.Height
        End If
        If bShowCCCheckbox Then chkCC.Visible = True
    End Sub

    ''' <summary>
    ''' mToDate is only set in btnOK_Click, so before OK this returns the default Date.
    ''' </summary>
    ReadOnly Property ToDate() As Date
        Get
            Return mToDate
        End Get
    End Property

    ReadOnly Property SelectedPostingCodes() As ArrayList
        Get
            Dim arPCs As New ArrayList
            Return clbPostingCodes.CheckedItems
        End Get
    End Property

    Property ByCostCenter() As Boolean
        Get
            ByCostCenter = chkCC.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkCC.Checked = Value
        End Set
    End Property

    ReadOnly Property ShowCounts() As Boolean
        Get
            ShowCounts = chkShowCounts.Checked
        End Get
    End Property

    Property ShowPostingCodeSummary() As Boolean
        Get
            ShowPostingCodeSummary = chkShowPostingCodeSummary.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkShowPostingCodeSummary.Checked = Value
        End Set
    End Property

    Private Sub LoadPostingCodes(ByVal arCurrentPCS As ArrayList)
        Dim ds As New DataSet
        Dim sRet As String = ""
        Dim sqlStr As String = ""

        Dim SO As SharedObjects.ComboObj

        ' mClientID must already be set, which is why the constructor assigns it before calling
        ' this method.
        sqlStr = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mClientID, 1, True)
        ' On failure the message is shown and the list stays empty.
        If Not Globals.DT.SelectFill(sqlStr, "PC", ds, sRet) Then
            MsgBox(sRet, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If

        'get AR only pcs
        Dim rows() As DataRow = ds.Tables("PC").Select("Type = 0")
        For Each dr As DataRow In rows
            SO = New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(dr("PostingCodeID"), 0, True)), xNullFunctions.sNull(dr("PostingCode"), 0, True))

            If arCurrentPCS IsNot Nothing Then
                ' The ArrayList Contains uses Equals against the integer ID, so the caller's list
                ' must hold Integer IDs for a code to start checked.
                If arCurrentPCS.Contains(SO.ID) Then
                    clbPostingCodes.Items.Add(SO, True)
                Else
                    clbPostingCodes.Items.Add(SO, False)
                End If
            Else
                clbPostingCodes.Items.Add(SO, True)
            End If
        Next

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mToDate = dtpTo.Value
        ' The picked day is stretched to its last second, so picking 31 January gives 31 January
        ' 23:59:59.
        mToDate = New Date(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub


    Private Sub SetAllCheckState(ByVal Checked As Boolean)
        Dim i As Integer
        For i = 0 To clbPostingCodes.Items.Count - 1
            clbPostingCodes.SetItemChecked(i, Checked)
        Next
    End Sub

    Private Sub frmAgingbyPCOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Any change to this box checks every code and leaves the box checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        SetAllCheckState(True)
        chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' Any change to this box unchecks every code and leaves the box unchecked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        SetAllCheckState(False)
        chkUncheckAll.Checked = False
    End Sub
End Class
