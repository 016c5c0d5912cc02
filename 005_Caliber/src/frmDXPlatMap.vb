' Shows the current group's plat image as a private working copy with overlays drawn onto it.
' LoadForm sets the normal view, loads the group's ad hoc problems, rebuilds and sizes the image,
' then applies permissions. ReloadPlatImage disposes the old working copy and the group's image,
' reloads the image and redraws onto a new copy. The toggle state and the selected view decide
' which overlay it draws.
Imports System.Drawing.Drawing2D
Imports Common_Objects
Imports SharedObjects
Imports System.Math
Imports CaliberBO
Imports ControlsLib
Imports AlmeVo
Imports Delinquency
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors
Imports EO.Pdf

Partial Public Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Windows Form Designer generated code "

#End Region

#Region " Code "

    Private mCurView As Views = Views.Normal
    Private TransVal As Integer = 180
    ''' <summary>
    ''' Starts Hidden; while it stays Hidden in Normal View, ReloadPlatImage highlights the selected
    ''' area instead of drawing indicators.
    ''' </summary>
    Private mToggleState As ToggleStates = Enums.ToggleStates.Hidden
    Private MaxToggleState As Integer = 2
    Private MouseOverIndex As Integer = -1
    Private curMousePoint As New Point(0, 0)
    Private mLocked As Boolean = False
    Private bReadOnly As Boolean = False
    Private mMode As PlatMapModes = PlatMapModes.Inspect
    Private AdhocPoint As New System.Drawing.Point
    Private bMouseIsDown As Boolean = False

    Dim tmp As Integer = 0 'for debugging

    Public ReadOnly Property ToggleState() As ToggleStates
        Get
            Return mToggleState
        End Get
    End Property

    Public ReadOnly Property Mode() As Object
        Get
            Return mMode
        End Get
    End Property


    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Each new instance attaches its own pair of handlers to the shared factory events.
        AddHandler EventFactory.Factory.ViolationSaved, AddressOf OnViolationSaved
        AddHandler EventFactory.Factory.MaintenanceSaved, AddressOf OnMaintenanceSaved
    End Sub

    Public Sub LoadForm()
        tsbMapTypes.EditValue = "Normal View"

        ' With no current group this is skipped, and ReloadPlatImage also leaves the picture
        ' unchanged.
        If Globals.gCore.CurrentGroup IsNot Nothing Then
            Globals.gCore.CurrentGroup.LoadAdHocProblems()
        End If

        ReloadPlatImage(False)
        SizePlatImage()
        LoadPermissions()
    End Sub


    Private Sub LoadPermissions()
        ' Lacking the role makes the control read-only, which disables the plat mapper button.
        If Not gUsr.CheckRoleProperty("Manage Plat Map") Then bReadOnly = True Else bReadOnly = False

        If bReadOnly Then
            tsbPlatMapper.Enabled = False
        Else
            tsbPlatMapper.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' ByRef lets the caller's variable be cleared after disposal; a Nothing bitmap is skipped, but
    ''' collection still runs.
    ''' </summary>
    Private Sub KillBMP(ByRef bmp As System.Drawing.Bitmap)
        If Not IsNothing(bmp) Then
            bmp.Dispose()
            bmp = Nothing
        End If


        GCwrap.Collect()
    End Sub

    Private Sub ReloadPlatImage(Optional ByVal bForceDownload As Boolean = False)
        Try

            If Not Globals.gCore.CurrentGroup Is Nothing Then
                KillBMP(platBMP)

                ' The group's image is disposed and cleared so LoadPlatImage loads it again,
                ' downloading when bForceDownload is set.
                If Globals.gCore.CurrentGroup.PlatImage IsNot Nothing Then
                    Globals.gCore.CurrentGroup.PlatImage.Dispose()
                    Globals.gCore.CurrentGroup.PlatImage = Nothing
                End If
                Me.pbPlat.Image = Nothing
                pbPlat.Visible = (False)

                Globals.gCore.CurrentGroup.LoadPlatImage(bForceDownload)
                If Not Globals.gCore.CurrentGroup.PlatImage Is Nothing Then
                    ' Each newly loaded image resets zoom to fit the screen.
                    zs = ZoomStates.FitToScreen
                    ' Copying the clone into a new Bitmap keeps platBMP independent of the group's
                    ' image, so overlays never touch the source.
                    Using srcClone As Bitmap = CType(Globals.gCore.CurrentGroup.PlatImage.Clone(), Bitmap)
                        platBMP = New Bitmap(srcClone)
                    End Using
                    ' The copy takes screen DPI, so the source resolution is set back on it (a source
                    ' saved with none, 0 dpi as Mono writes a JPEG, leaves the copy's own).
                    If Globals.gCore.CurrentGroup.PlatImage.HorizontalResolution > 0 Then platBMP.SetResolution(Globals.gCore.CurrentGroup.PlatImage.HorizontalResolution, Globals.gCore.CurrentGroup.PlatImage.VerticalResolution)
                    Dim g As Graphics = Graphics.FromImage(platBMP)

                    ' Drawing errors are swallowed, so the image is still shown even if its
                    ' overlays are partly drawn.
                    Try
                        ' Indicators are drawn when the toggle is not Hidden in Normal View, and
                        ' any other view draws mappings. Otherwise the current unit's area is
                        ' highlighted, falling back to the common area, and nothing is drawn when
                        ' neither is set.
                        If Not mToggleState = ToggleStates.Hidden And tsbMapTypes.EditValue = "Normal View" Then
                            DrawIndicators(g, True)
                        ElseIf tsbMapTypes.EditValue <> "Normal View" Then
                            DrawMappings(g)
                        Else
                            If Not Globals.gCore.CurrentUnit Is Nothing Then
                                PaintSelectedPoly(Globals.gCore.CurrentUnit.MappedArea, g)
                            ElseIf Not Globals.gCore.CurrentCommonArea Is Nothing Then
                                PaintSelectedPoly(Globals.gCore.CurrentCommonArea.MappedArea, g)
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    g.Dispose()

                    pbPlat.Image = platBMP
                    pbPlat.Visible = (True)
                    ' Lets the picture box repaint before the panel refresh.
                    Application.DoEvents()
                Else
                    ' Without a loaded image the picture box is emptied and hidden.
                    KillBMP(platBMP)
                    pbPlat.Image = Nothing
                    Me.pbPlat.Visible = (False)
                End If

                ' Runs whenever a group is set, whether or not an image was loaded.
                Me.pnlPlat.Refresh()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region
End Class
