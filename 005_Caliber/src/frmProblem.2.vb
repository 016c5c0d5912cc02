' Holds the lifecycle handlers, state flags, entity properties and constructors of a form for
' editing one maintenance problem. The constructors either create a new empty MaintenanceProblem
' or store the caller's problem in curProblem, after designer setup and the icon. The properties
' write straight into class fields, except Unit, which also picks a unit account. Activated does
' one-time grid setup. FormClosing and Disposed both raise mbDisposing, and FormClosing may also
' prompt about unsaved notes. Every handler runs inside a MethodLogger scope named from LogFolder,
' and each rethrows any exception unchanged.
Imports System.ComponentModel
Imports CaliberData.Repositories
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Columns
Imports AlmeVo.Globals
Imports Newtonsoft.Json
Imports SharedObjects.Globals

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Controls"
#End Region

    ''' <summary>
    ''' The logger and the functional area ("Toolboxes.Maintenance Viewer") this form's timings
    ''' are written under.
    ''' </summary>
    Private ReadOnly Logger As Serilog.ILogger = LoggingService.LogService.GetLogger(GetType(frmProblem))
    Private Const LogFolder As String = "Toolboxes.Maintenance Viewer"

#Region "Kill Form Routines"
    ''' <summary>
    ''' Clears the selection of dgTM and autosizes its columns only on the first activation.
    ''' Clearing bIsFirst makes later activations, such as refocusing the form, leave the user's
    ''' selection and column widths alone.
    ''' </summary>
    Private Sub frmProblem_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Using New LoggingService.MethodLogger(Logger, $"{LogFolder}.Maintenance Problem")
            Try
                If bIsFirst Then
                    dgTM.ClearSelection()
                    dgTM.AutoResizeColumns()
                    bIsFirst = False
                End If
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Also sets mbDisposing here, so the flag is raised even if the form is disposed without
    ''' passing through FormClosing.
    ''' </summary>
    Private Sub frmProblem_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Using New LoggingService.MethodLogger(Logger, $"{LogFolder}.Maintenance Problem")
            Try
                mbDisposing = True

            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Sets mbDisposing before any prompt. Unless save was clicked, AskToSaveNotes fills ms by
    ''' reference, and ms is shown only when that call returns False. e.Cancel is never set, so the
    ''' close always goes ahead.
    ''' </summary>
    Private Sub frmProblem_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Using New LoggingService.MethodLogger(Logger, $"{LogFolder}.Maintenance Problem")
            Try
                mbDisposing = True

                If Not mClickedSave Then
                    Dim ms As String = ""
                    If Not AskToSaveNotes(ms) Then
                        MsgBox(ms, vbExclamation, gBrandName)
                    End If
                End If

            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub
#End Region

#Region "Declarations"
#Region "Global Variables"

    Private bActionsLoaded As Boolean = False
    Private bPicturesLoaded As Boolean = False
    Private bVoiceRecordingsLoaded As Boolean = False
    Private bLocationLoaded As Boolean = False
    Private bNotesLoaded As Boolean = False
    Private bIsLoading As Boolean = True
    Private bIsPastDue As Boolean = False

    Private BlipPT As Point = Point.Empty

    Private mCommonAreas As New ArrayList
    ''' <summary>
    ''' Starts True so that the first Activated event runs the grid setup once.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private pjItems As New List(Of Common_Objects.PrintLetterJobItem)

    ''' <summary>
    ''' A composite format string where {0} is the current picture and {1} the total, for example 2
    ''' and 5 give "picture 2 of 5".
    ''' </summary>
    Private uploadPicturesMessage As String = "Uploading pictures: (picture {0} of {1})."
    Private bPrintPrepSuccess As Boolean = False
    Private mbDisposing As Boolean = False
    Private mNotesChanged As Boolean = False
    Private mClickedSave As Boolean = False
    Private bUseNewProcess As Boolean = True
    Private bChangingDate As Boolean = False

    ''' <summary>
    ''' Extensions are stored lowercase and without leading dots.
    ''' </summary>
    Private imageExtensions As String() = New String() {"bmp", "jpg", "jpeg", "gif"}
    Private continueUploadPicture As Boolean = False
#End Region

#Region "Properties"
    Public Overloads Property Unit() As Common_Objects.Unit
        Get
            Return curUnit
        End Get
        Set(ByVal value As Common_Objects.Unit)
            ' Takes curUnitAccount from the account dashboard's fOA only when that dashboard is
            ' the current one and fOA exists. Otherwise it falls back to the unit's own
            ' CurrentUnitAccount, but only if curUnitAccount is still Nothing. An account set
            ' earlier therefore survives a change of unit.
            curUnit = value
            If Not fMain.uAdmin.uAcct Is Nothing Then
                If gCore.CurrentDashboard Is fMain.uAdmin.uAcct Then
                    If Not fMain.uAdmin.uAcct.fOA Is Nothing Then
                        curUnitAccount = fMain.uAdmin.uAcct.fOA.CurrentUnitAccount
                    End If
                End If
            End If
            If Not Me.curUnit Is Nothing And curUnitAccount Is Nothing Then
                Me.curUnitAccount = Me.curUnit.CurrentUnitAccount
            End If
        End Set
    End Property

    Public Overloads Property CommonArea() As Common_Objects.CommonArea
        Get
            Return curCommonArea
        End Get
        Set(ByVal value As Common_Objects.CommonArea)
            curCommonArea = value
        End Set
    End Property

    Public Overloads Property Group() As Common_Objects.Group
        Get
            Return curGroup
        End Get
        Set(ByVal value As Common_Objects.Group)
            curGroup = value
        End Set
    End Property

    Public Overloads Property Client() As Common_Objects.Client
        Get
            Return curClient
        End Get
        Set(ByVal value As Common_Objects.Client)
            curClient = value
        End Set
    End Property

    Public Overloads Property AdhocPoint() As Point
        Get
            Return mAdhocPoint
        End Get
        Set(ByVal value As Point)
            mAdhocPoint = value
        End Set
    End Property

    Public Overloads Property CommonAreas() As ArrayList
        Get
            Return mCommonAreas
        End Get

        Set(ByVal value As ArrayList)
            mCommonAreas = value
        End Set

    End Property
#End Region

#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = Favicon
        curProblem = New Common_Objects.MaintenanceProblem
    End Sub

    ''' <summary>
    ''' Keeps the caller's MaintenanceProblem as curProblem instead of creating a new one. The
    ''' parameterless constructor is the path that starts from an empty problem.
    ''' </summary>
    Public Sub New(ByRef p As Common_Objects.MaintenanceProblem)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = Favicon
        curProblem = p
    End Sub
#End Region

End Class
