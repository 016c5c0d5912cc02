''' <summary>
''' A date-range filter panel that reports the chosen range through DateFilterChanged, passing the
''' selecting control, two dates and whether rStatus is checked. Preset options send both dates as
''' dNull(Nothing, 0, True). rdSince and rdBetween send their picker values instead, and they report
''' only after a picker closes or changes. The mode set by FilterMode or InitUserControl only
''' chooses the gradient direction used to paint the background.
''' </summary>
Public Class frmFilterDate
    ''' <summary>
    ''' Starts at 0, and the Paint handler reads it on every repaint.
    ''' </summary>
    Private mMode As AlmeVo.Enums.PlatMapModes = 0

    Public Event DateFilterChanged(ByVal sender As System.Windows.Forms.RadioButton, ByVal d1 As Date, ByVal d2 As Date, bBasedOnLatestStatus As Boolean)


    Public Property FilterMode As AlmeVo.Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal value As AlmeVo.Enums.PlatMapModes)
            mMode = value
        End Set
    End Property

    Public Sub InitUserControl(ByVal md As AlmeVo.Enums.PlatMapModes)
        mMode = md
    End Sub

    ''' <summary>
    ''' The picker is editable only while its option is selected.
    ''' </summary>
    Private Sub rdSince_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdSince.CheckedChanged
        Me.dpSince.Enabled = rdSince.Checked
    End Sub

    Private Sub rdBetween_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdBetween.CheckedChanged
        Me.dpBetween1.Enabled = rdBetween.Checked
        Me.dpBetween2.Enabled = rdBetween.Checked
    End Sub

    ''' <summary>
    ''' Shared by every option button and by the three pickers' CloseUp events.
    ''' </summary>
    Private Sub rdAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdAll.CheckedChanged,
        rdLastMonth.CheckedChanged, rdLastQuarter.CheckedChanged, rdLastWeek.CheckedChanged, rdLastYear.CheckedChanged, rdThisMonth.CheckedChanged, rdThisQuarter.CheckedChanged,
        rdThisWeek.CheckedChanged, rdThisYear.CheckedChanged, rdToday.CheckedChanged, rdYesterday.CheckedChanged, dpBetween1.CloseUp, dpBetween2.CloseUp, dpSince.CloseUp, rCreated.CheckedChanged,
        rStatus.CheckedChanged


        ' The type name is compared exactly, so a picker's CloseUp goes to the Else branch.
        If sender.GetType().Name = "RadioButton" Then
            ' CheckedChanged also fires on the button being unchecked, so only the newly checked
            ' button raises the event.
            If CType(sender, System.Windows.Forms.RadioButton).Checked = True Then
                Cursor = Cursors.WaitCursor
                Cursor.Show()
                Enabled = False
                ' Lets the wait cursor and the disabled state appear before the subscribers' work
                ' starts.
                Application.DoEvents()

                Select Case sender.Name
                    ' Custom ranges raise nothing when first selected; they wait for a picker to
                    ' report a date.
                    Case "rdSince", "rdBetween"

                    ' Covers the preset ranges and also rCreated and rStatus, which pass
                    ' themselves as sender.
                    Case Else
                        RaiseEvent DateFilterChanged(sender, AlmeVo.xNullFunctions.dNull(Nothing, 0, True), AlmeVo.xNullFunctions.dNull(Nothing, 0, True), rStatus.Checked)
                End Select
            End If
        Else
            Cursor = Cursors.WaitCursor
            Cursor.Show()
            Enabled = False
            Application.DoEvents()
            ' If neither custom option is selected, a CloseUp raises nothing but still restores
            ' the cursor below.
            If rdSince.Checked = True Then
                RaiseEvent DateFilterChanged(rdSince, dpSince.Value, AlmeVo.xNullFunctions.dNull(Nothing, 0, True), rStatus.Checked)

            ElseIf rdBetween.Checked = True Then
                RaiseEvent DateFilterChanged(rdBetween, dpBetween1.Value, dpBetween2.Value, rStatus.Checked)

            End If

        End If

        ' Runs on every path, including an unchecked button that raised nothing.
        Enabled = True
        Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    ''' <summary>
    ''' Always reports rdAll with dNull dates, whichever option is selected.
    ''' </summary>
    Public Sub RaiseChangedEvent()
        RaiseEvent DateFilterChanged(rdAll, AlmeVo.xNullFunctions.dNull(Nothing, 0, True), AlmeVo.xNullFunctions.dNull(Nothing, 0, True), rStatus.Checked)
    End Sub

    Private Sub dpSince_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dpSince.ValueChanged
        If rdSince.Checked = True Then
            RaiseEvent DateFilterChanged(rdSince, dpSince.Value, AlmeVo.xNullFunctions.dNull(Nothing, 0, True), rStatus.Checked)
        End If
    End Sub

    Private Sub dpBetween1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dpBetween1.ValueChanged, dpBetween2.ValueChanged
        If rdBetween.Checked = True Then
            RaiseEvent DateFilterChanged(rdBetween, dpBetween1.Value, dpBetween2.Value, rStatus.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Left empty so the default background fill is skipped and the Paint handler's gradient covers
    ''' the area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub frmFilterDate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Vertical stays the default for any mode not listed below.
        Dim G As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Vertical

        Select Case mMode
            Case AlmeVo.Enums.PlatMapModes.Thunderbird
                G = ThemeTools.Functions.GradientTypes.Horizontal

            Case AlmeVo.Enums.PlatMapModes.Private
                G = ThemeTools.Functions.GradientTypes.Vertical

            Case AlmeVo.Enums.PlatMapModes.General
                G = ThemeTools.Functions.GradientTypes.LeftTopToRightBottom

            Case AlmeVo.Enums.PlatMapModes.Public
                G = ThemeTools.Functions.GradientTypes.LeftBottomToRightTop
        End Select

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, G)
    End Sub

End Class
