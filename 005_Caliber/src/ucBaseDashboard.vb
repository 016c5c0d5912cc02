''' <summary>
''' Finds or creates DevExpress dock panels to host toolbox forms and switches groups of them
''' between visible, hidden and slid-away states. Every member works through DEDockManager, which
''' derived dashboards must override, because the base getter returns Nothing. DockWindow reuses an
''' existing panel when its title matches, including a few known alternate titles. Otherwise it
''' creates the panel, then fills it with the form.
''' </summary>
Public Class ucBaseDashboard

    Public Overridable ReadOnly Property DEDockManager() As DevExpress.XtraBars.Docking.DockManager
        Get

        End Get
    End Property


    ''' <summary>
    ''' Setting the title is late-bound, so any exception from an object without a settable text
    ''' member is swallowed.
    ''' </summary>
    Public Function DockWindow(ByVal frm As Object, ByVal ds As DevExpress.XtraBars.Docking.DockingStyle, ByVal ToolboxTitle As String, ByVal defaultVisible As Boolean) As DevExpress.XtraBars.Docking.DockPanel 'Multi pane
        Try
            frm.text = ToolboxTitle
        Catch ex As Exception

        End Try
        Dim dpanel As DevExpress.XtraBars.Docking.DockPanel = Nothing
        For Each dk As DevExpress.XtraBars.Docking.DockPanel In DEDockManager.Panels
            ' Only on a control named "ucrentalgrp" (compared trimmed and case-insensitively) does
            ' a request for "Owner Accounts" reuse the "Tenant Accounts" panel. This rule is
            ' tested before the others for each panel.
            If Me.Name.Trim.ToLower = "ucrentalgrp" AndAlso dk.Text = "Tenant Accounts" AndAlso ToolboxTitle = "Owner Accounts" Then
                dpanel = dk
                Exit For
            End If
            If dk.Text = ToolboxTitle Then
                dpanel = dk
                Exit For
            ElseIf dk.Text = "Interest" AndAlso ToolboxTitle = "Interest Processes" Then
                dpanel = dk
                Exit For
            ElseIf dk.Text.StartsWith("Unit List") AndAlso ToolboxTitle = "Unit List" Then
                dpanel = dk
                Exit For
            ElseIf (dk.Text = "Knowledger Base Settings" AndAlso ToolboxTitle = "Knowledge Base Settings") Or (dk.Text = "Knowledger Base Settings" AndAlso ToolboxTitle = "KnowledgeBase Settings") Then
                dpanel = dk
                Exit For
            End If
        Next

        If dpanel Is Nothing Then
            ' New panels are hidden unless defaultVisible is set, and they are tagged with
            ' Double.MinValue.
            dpanel = DEDockManager.AddPanel(ds)
            If defaultVisible = False Then
                dpanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
            dpanel.Text = ToolboxTitle
            dpanel.Tag = Double.MinValue
        End If
        dpanel.MinimumSize = New System.Drawing.Size(600, 220)
        ' Reused panels are renamed to the requested title, so "Interest" becomes "Interest
        ' Processes" after one call.
        dpanel.Text = ToolboxTitle
        dpanel.Controls.Add(frm)
        CType(frm, System.Windows.Forms.Control).Dock = System.Windows.Forms.DockStyle.Fill
        Return dpanel
    End Function


    ''' <summary>
    ''' Shows or hides the dock panel with the given title
    ''' </summary>
    Public Function SetPanelVisibility(ByVal form As Object, ByVal toolboxTitle As String, ByVal isVisible As Boolean) As DevExpress.XtraBars.Docking.DockPanel
        Dim panel As DevExpress.XtraBars.Docking.DockPanel = Nothing
        Dim dpanel As DevExpress.XtraBars.Docking.DockPanel = Nothing
        ' Matching is exact and case-sensitive. With no match, nothing changes and Nothing is
        ' returned.
        panel = DEDockManager.Panels.Where(Function(pn) pn.Text.Equals(toolboxTitle)).FirstOrDefault

        If panel IsNot Nothing Then
            panel.Visibility = IIf(isVisible, DevExpress.XtraBars.Docking.DockVisibility.Visible, DevExpress.XtraBars.Docking.DockVisibility.Hidden)
            dpanel = panel
        End If

        Return dpanel
    End Function

    Public Sub HideRestoreFloatingForms(ByVal Show As Boolean)

        For Each doc As DevExpress.XtraBars.Docking.DockPanel In DEDockManager.Panels
            ' Only floating panels are affected; docked and auto-hidden panels keep their state.
            If doc.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float Then
                If Show Then doc.Show() Else doc.Hide()
            End If
        Next

    End Sub

    Public Sub HideAutoPanels()

        For Each doc As DevExpress.XtraBars.Docking.DockPanel In DEDockManager.Panels
            If doc.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                ' Retracts auto-hidden panels that have slid open, leaving them in auto-hide mode.
                doc.HideSliding()
            End If
        Next

    End Sub

End Class
