' Lets the user pick reports from a list of all report definitions, put them in a chosen order and
' close with OK or Cancel. The constructor fills the left list, and double-clicks and Add/Remove
' move items between the two lists. Up/Down reorder the selected list. Once the dialog returns, a
' caller reads SelectedReportIDS for the ordered IDs, plus CombineReport and ShowTOC for the two
' options. Each handler opens a MethodTimeLogger boundary in a Using block, so the boundary is
' disposed on every exit, including when the Catch rethrows.
Imports System.Windows.Forms
Imports System.Reflection
Imports CaliberData
Imports SharedObjects
Imports ControlsLib
Imports LoggingService

Public Class frmMassReportRun
    Inherits DevExpress.XtraEditors.XtraForm

    Private mARDeleted As ArrayList
    Private mARRemoved As ArrayList
    Private mClientID As Integer = 0
    Private mARReports As ArrayList

    ''' <summary>
    ''' Read straight from the checkbox, so it reflects the state when the dialog closed.
    ''' </summary>
    Public ReadOnly Property ShowTOC As Boolean
        Get
            Return chkShowTOC.Checked
        End Get
    End Property

    ''' <summary>
    ''' Lists are filled before chkCombine is checked, so combining is on by default each time the
    ''' form opens.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon
        btnUp.Enabled = True
        btnDown.Enabled = True

        LoadReports()
        chkCombine.Checked = True
    End Sub

    ''' <summary>
    ''' Report definitions come back from the stored procedure into the "UDR" table of a fresh
    ''' DataSet. LoadAllReports then fills List, and every entry must be a ComboObj or the For Each
    ''' cast fails.
    ''' </summary>
    Private Sub LoadReports()
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod, FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                Dim List As New ArrayList
                ' Sorting the left list means a report returned by Remove drops back into its
                ' alphabetical place rather than being added at the end.
                lstAllReports.Sorted = True
                Dim dsTmp As New DataSet
                DT.SelectFill("EXEC [LoadUserReportDefinitions]", "UDR", dsTmp)
                LoadAllReports(gCaliberExpress, List, dsTmp)

                For Each Combo As ComboObj In List
                    lstAllReports.Items.Add(Combo)
                Next
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                ' With nothing selected the click does nothing.
                If lstAllReports.SelectedItem IsNot Nothing Then
                    ' The index is captured before removal so the same slot can be reselected,
                    ' which then highlights the item that slid into it. This lets repeated clicks
                    ' move consecutive reports.
                    Dim Index As Integer = lstAllReports.SelectedIndex
                    Dim Combo1 As ComboObj = CType(lstAllReports.SelectedItem, ComboObj)
                    lstAllReports.Items.Remove(Combo1)
                    lstSelectedReports.Items.Add((Combo1))
                    Try
                        ' When the moved item was last, the saved index is now past the end. The
                        ' empty Catch swallows that failure and leaves nothing selected.
                        lstAllReports.SelectedIndex = Index
                    Catch
                    End Try
                End If
            Catch
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Mirrors btnAdd_Click in the other direction. A report returned to lstAllReports is placed by
    ''' that list's sort order.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                If lstSelectedReports.SelectedItem IsNot Nothing Then
                    Dim Index As Integer = lstSelectedReports.SelectedIndex
                    Dim Combo1 As ComboObj = CType(lstSelectedReports.SelectedItem, ComboObj)
                    lstSelectedReports.Items.Remove(Combo1)
                    lstAllReports.Items.Add((Combo1))
                    Try
                        lstSelectedReports.SelectedIndex = Index
                    Catch
                    End Try
                End If
            Catch
                Throw
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' IDs are listed in the display order of lstSelectedReports, so the Up/Down arrangement is the
    ''' order callers receive. An empty list gives an empty ArrayList.
    ''' </summary>
    Public ReadOnly Property SelectedReportIDS As ArrayList
        Get
            Dim List As New ArrayList
            For Each Combo1 As ComboObj In lstSelectedReports.Items
                List.Add(Combo1.ID)
            Next
            Return List
        End Get
    End Property
    Public ReadOnly Property CombineReport() As Boolean
        Get
            Return chkCombine.Checked
        End Get
    End Property
    ''' <summary>
    ''' Setting DialogResult on a modally shown form closes it. The caller sees OK and can then read
    ''' the selection properties.
    ''' </summary>
    Private Sub btnSAve_Click(sender As Object, e As EventArgs) Handles btnSAve.Click
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                DialogResult = System.Windows.Forms.DialogResult.OK

            Catch
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Cancel closes the dialog the same way. The selection properties stay readable, so callers
    ''' must check the result.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                DialogResult = System.Windows.Forms.DialogResult.Cancel
            Catch
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Double-clicks go through PerformClick so the move logic lives only in the button handlers.
    ''' </summary>
    Private Sub lstAllReports_DoubleClick(sender As Object, e As EventArgs) Handles lstAllReports.DoubleClick
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                btnAdd.PerformClick()
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub lstSelectedReports_DoubleClick(sender As Object, e As EventArgs) Handles lstSelectedReports.DoubleClick
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                btnRemove.PerformClick()
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                Dim obj
                Dim iIndex As Integer
                If lstSelectedReports.SelectedItem IsNot Nothing Then
                    ' Index 0 is already at the top, so only items at index 1 or later move.
                    If lstSelectedReports.Items.IndexOf(lstSelectedReports.SelectedItem) > 0 Then
                        obj = lstSelectedReports.Items(lstSelectedReports.SelectedIndex)
                        ' Example: selected at 2, iIndex is 1. After removal the item is
                        ' reinserted at 1, swapping with its former upper neighbour.
                        iIndex = lstSelectedReports.SelectedIndex - 1
                        lstSelectedReports.Items.Remove(obj)
                        lstSelectedReports.Items.Insert(iIndex, obj)
                        ' Reselecting the moved object keeps it highlighted, so repeated clicks
                        ' keep moving the same report.
                        lstSelectedReports.SelectedItem = obj
                    End If
                End If
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                Dim obj
                Dim iIndex As Integer
                ' Sorting is switched off so the item stays at the inserted index instead of being
                ' reordered.
                lstSelectedReports.Sorted = False

                If lstSelectedReports.SelectedItem IsNot Nothing Then
                    ' Example: with 3 items, selected index 1 passes (2 > 1) and moves to 2. Index
                    ' 2 fails (2 > 2), so the last item stays put.
                    If lstSelectedReports.Items.Count - 1 > lstSelectedReports.SelectedIndex Then
                        obj = lstSelectedReports.Items(lstSelectedReports.SelectedIndex)
                        iIndex = lstSelectedReports.SelectedIndex + 1
                        ' Removing first shifts later items up by one. Inserting at SelectedIndex
                        ' + 1 therefore places the item just after its former lower neighbour.
                        lstSelectedReports.Items.Remove(obj)
                        lstSelectedReports.Items.Insert(iIndex, obj)
                        lstSelectedReports.SelectedItem = obj
                    End If
                End If
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub frmMassReportRun_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
                ' The whole client area is repainted with the gradient on every Paint event.
                ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub chkCombine_CheckedChanged(sender As Object, e As EventArgs) Handles chkCombine.CheckedChanged
        Using MethodTimeLogger.BoundaryEnter(MethodBase.GetCurrentMethod,
                                             {sender, e},
                                             FunctionFeature.ReportsRunReportAdHocReportGroup)
            Try
            Catch
                Throw
            End Try
        End Using
    End Sub

End Class
