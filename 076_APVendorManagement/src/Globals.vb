' Holds application-wide state: a lazily created shared data object, the main form, paths and
' alert handling. DT builds the data object on first read and records then whether it is Express.
' KillDT disposes it so the next DT read builds a fresh one. GL postings raised by the data object
' are passed on as alerts through an engine created on the first event.
Imports CaliberData
Imports WaitThread
Imports Alerts
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports System.Drawing

Module Globals

    ''' <summary>
    ''' WithEvents lets the Handles clause below receive GLEntriesPosted from whatever object is
    ''' assigned here, including through the DT setter.
    ''' </summary>
    Private WithEvents mDT As CaliberData.Data = Nothing
    Public fMain As frmDXMain = Nothing

    Public DivisionNodeBackColor As Color = Color.Green

    Public Property DT() As CaliberData.Data
        Get
            If mDT Is Nothing Then
                mDT = New CaliberData.Data
                ' gCaliberExpress is refreshed only when the getter creates the object, not when a
                ' value is assigned through the setter.
                gCaliberExpress = mDT.IsCaliberExpress(True)
            End If
            Return mDT
        End Get
        Set(ByVal Value As CaliberData.Data)
            mDT = Value
        End Set
    End Property

    Public gPrimaryAppPath As String = Windows.Forms.Application.StartupPath & "\"

    Private AE As AlertEngine

    Public Sub KillDT()
        If mDT IsNot Nothing Then
            mDT.Dispose()
            mDT = Nothing
        End If
    End Sub

    Private Sub DT_GLEntriesPosted(ByVal AccountID As Integer, ByVal Amount As Decimal) Handles mDT.GLEntriesPosted
        Dim a As Alert

        ' The engine takes mDT's connection details only once, so a data object created later
        ' still uses the first connection.
        If AE Is Nothing Then AE = New AlertEngine(mDT.ConnectionString, mDT.URL, mDT.ConnectionType)

        a = New Alert
        a.AlertDate = CDate(Today)
        a.AlertEventType = Enums.AlertEventTypes.GLEntryPosted
        a.AlertParameters.Add(New AlertExecuteParameter("AccountID", AccountID))
        a.Amount = Amount

        AE.ProcessAlert(a, False)
    End Sub


    ''' <summary>
    ''' The path ends with a backslash so file names can be appended directly.
    ''' </summary>
    Public gUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\"
    Public gCaliberExpress As Boolean = False
    Public wt As New Wait

    Public ReadOnly Property gBrandName As String
        Get
            Return AlmeVo.Globals.gBrandName
        End Get
    End Property
End Module
