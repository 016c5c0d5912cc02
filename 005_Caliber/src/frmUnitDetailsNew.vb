' Shows the current unit's details: square footage, billing value, rental fields, notes, attribute
' data and billing parameters. Loading the control or calling SelectUnitAccount runs LoadUnit,
' which reads from gCore. DetermineRental runs first and adds or removes the rental tabs; the
' mRentalUnit flag it sets decides whether rental fields are filled. When no unit is current, a
' new Unit is created and its billing parameters go into dgParameters. Client-wide totals are then
' matched into that grid by parameter ID.
Imports Alerts
Imports APClasses
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraExport
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraSpellChecker.Forms
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports Newtonsoft.Json
Imports Notes
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports System.Xml.Serialization


Partial Public Class frmUnitDetailsNew
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private WithEvents TreeListColumn3 As DevExpress.XtraTreeList.Columns.TreeListColumn

    ''' <summary>
    ''' The editable constructor sets this to the inverse of its argument; the parameterless one
    ''' sets it to False.
    ''' </summary>
    Private bIsReadOnly As Boolean = True
    ''' <summary>
    ''' Holds one ListItem per row returned by the totals query, built from the total and the
    ''' parameter ID. It is cleared on every reload, even when no client ID is found.
    ''' </summary>
    Dim arTotals As New ArrayList
    ''' <summary>
    ''' Holds a snapshot of each parameter's Value and Tag as loaded; it is rebuilt on each
    ''' LoadBillingParameters call.
    ''' </summary>
    Dim arOrigPercents As New ArrayList
    ''' <summary>
    ''' Keeps the list passed to LoadBillingParameters, even when that list was empty and the grid
    ''' was filled from a reloaded list instead.
    ''' </summary>
    Dim mAR As New ArrayList
    ''' <summary>
    ''' Only DetermineRental writes this; it keeps its previous value when gCore or the current
    ''' group is Nothing.
    ''' </summary>
    Dim mRentalUnit As Boolean = False
    Public Sub New(IsEditable As Boolean)
        InitializeComponent()
        bIsReadOnly = Not IsEditable
        pnlCFBack.BackColor = Color.Transparent
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        bIsReadOnly = False
        pnlCFBack.BackColor = Color.Transparent
    End Sub

    Private Sub frmChangeUnitSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadUnit()
    End Sub

    ''' <summary>
    ''' Reloads the control for whatever unit gCore currently holds, by the same path as the Load
    ''' event.
    ''' </summary>
    Public Sub SelectUnitAccount()
        LoadUnit()
    End Sub

    ''' <summary>
    ''' The Contains checks let this run on every reload without removing a missing tab or inserting
    ''' a duplicate. Attribute data is inserted at 0 before rentals at 1, so it stays first. Any
    ''' error is shown in a message box titled with gBrandName.
    ''' </summary>
    Private Sub DetermineRental()
        Try
            If Not gCore Is Nothing Then
                If Not gCore.CurrentGroup Is Nothing Then
                    If Not gCore.CurrentGroup.RentalGroup Then
                        If TabControl1.Contains(tpAttributeData) Then
                            TabControl1.TabPages.Remove(tpAttributeData)
                        End If
                        If TabControl1.Contains(tpRentals) Then
                            TabControl1.TabPages.Remove(tpRentals)
                        End If
                        mRentalUnit = False
                    Else
                        If Not TabControl1.Contains(tpAttributeData) Then
                            TabControl1.TabPages.Insert(0, tpAttributeData)
                        End If
                        If Not TabControl1.Contains(tpRentals) Then
                            TabControl1.TabPages.Insert(1, tpRentals)
                        End If
                        mRentalUnit = True
                        dgAttrib.SetProperties()
                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub LoadUnit()
        If Not gCore.CurrentUnit Is Nothing Then
            Dim u As Unit = gCore.CurrentUnitFull
            txtSQFT.Text = u.SQFT
            txtBillingValue.Text = u.BillingValue

            ' This must run before the mRentalUnit test so the flag reflects the current group
            ' rather than a previous one.
            DetermineRental()

            If mRentalUnit Then
                txtRentalUnitIdentifier.Text = u.RentalUnitIdentifier
                txtMonthlyRent.Text = u.RentalAmount
                txtRentalOwnerMinimum.Text = u.RentalMinimum 'owner minimum fee
                LoadRentalMgmtFees()
            End If

            LoadNotes()
            u = Nothing
            ' Calls the tab selection handler directly, as if the selection had just changed.
            TabControl1_SelectionChanged(TabControl1, EventArgs.Empty)
        Else
            ' After this line gCore.CurrentUnit is no longer Nothing, so the next reload takes the
            ' first branch.
            gCore.CurrentUnit = New Unit
            LoadBillingParameters(gCore.CurrentUnit.BillingParameters)
            LoadBillingParameterTotals()
        End If
        ' This runs in both branches.
        LoadAttributeData()
    End Sub

    Private Sub LoadBillingParameters(ByVal ar As ArrayList)
        mAR = ar
        ' An empty list makes the current unit load its own parameters, and that list is used for
        ' the grid instead.
        If ar.Count = 0 Then
            gCore.CurrentUnit.LoadBillingParameters()
            ar = gCore.CurrentUnit.BillingParameters
        End If

        dgParameters.ClearDG()
        arOrigPercents.Clear()
        For Each i As ListItem In ar
            Dim r As New DJDataGridViewRow With {.Tag = i}
            ' The third cell is left Nothing for LoadBillingParameterTotals to fill. A Tag of 0
            ' shows as blank, and a Tag of 25 shows as 25.
            r.CreateCells(dgParameters, i.Text, IIf(i.Tag = 0, "", i.Tag), Nothing)
            arOrigPercents.Add(New ListItem(i.Value, i.Tag))
        Next

        dgParameters.SetProperties()
    End Sub

    Private Sub LoadBillingParameterTotals()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim iID As Integer = 0
        Dim strSQL As String = ""
        ' The current group's client ID takes precedence over the unit's. If neither gives an ID
        ' above 0, no query runs and the Total column is left unchanged.
        If Not gCore.CurrentGroup Is Nothing Then
            iID = gCore.CurrentGroup.ClientID
        ElseIf Not gCore.CurrentUnit Is Nothing Then
            iID = gCore.CurrentUnit.ClientID
        End If
        arTotals.Clear()
        If iID > 0 Then
            strSQL = "EXEC GetClientTotalBillingParameterPercents " & xNullFunctions.iNull(iID, 1, True)
            ' When SelectFill returns False, arTotals stays empty and strError is not shown to the
            ' user.
            If DT.SelectFill(strSQL, "Per", ds, strError) Then
                For Each dr As DataRow In ds.Tables("Per").Rows
                    arTotals.Add(New ListItem(xNullFunctions.decNull(dr("Total"), 0, True, Nothing), xNullFunctions.iNull(dr("ParameterID"), 0, True)))
                    For Each r As DJDataGridViewRow In dgParameters.AllRows
                        ' Only the first grid row with a matching parameter ID gets the total,
                        ' because Exit For stops the search there.
                        If DirectCast(r.Tag, ListItem).Value = xNullFunctions.iNull(dr("ParameterID"), 0, True) Then
                            dgParameters.SetCellValue(r, colTotal.Index, xNullFunctions.decNull(dr("Total"), 0, True, Nothing))
                            Exit For
                        End If
                    Next
                Next
            End If
        End If
    End Sub

End Class
