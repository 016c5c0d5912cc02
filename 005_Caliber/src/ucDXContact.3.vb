' Exposes the contact editor's state to callers and keeps its name-format radio buttons consistent
' with the other inputs. Some properties read and write controls directly, so they always reflect
' the UI. Others wrap backing fields, and setting ReadOnly also calls SetFormAttributes. The
' preferred language id is looked up from the combo's selected index. The event handlers enable or
' disable the name-format options when the person/entity choice or the titles change, moving the
' selection off any option they disable.
Imports System.ComponentModel
Imports Common_Objects
Imports CommonClasses
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports UtilityClasses.Directory
Imports UtilityClasses.Directory.Directory

Partial Public Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Declarations"
    Public Event SomethingChanged As SomethingChangedEventHandler


    '5/8/2019 - v5.3.8.2 - Make this maybe visible to control the displaying of certain other features
    Public WriteOnly Property IsNewlyCreatedContactFromUnitList As Boolean
        Set(value As Boolean)
            ' Write-only, so the value can only be stored into _IsNew and cannot be read back
            ' through this property.
            _IsNew = value
        End Set
    End Property
#End Region

#Region "Properties"
    Public Property AddressSameAsUnit As Boolean
        Get
            ' Reads the checkbox itself rather than a field, so the value is whatever the user
            ' last set on screen.
            Return chkSameAsUnit.Checked
        End Get
        Set(value As Boolean)
            chkSameAsUnit.Checked = value
        End Set
    End Property

    Public Property IsEntity As Boolean
        Get
            Return rEntity.Checked
        End Get
        Set(value As Boolean)
            rEntity.Checked = value
        End Set
    End Property

    Public Property IsPerson As Boolean
        Get
            Return rPerson.Checked
        End Get
        Set(value As Boolean)
            rPerson.Checked = value
        End Set
    End Property

    Public Property IsPersonOriginally() As String
        Get
            Return _IsPersonOriginally
        End Get
        Set(ByVal Value As String)
            _IsPersonOriginally = Value
        End Set
    End Property

    Public Property ForceMM As Boolean
        Get
            Return _ForceMM
        End Get
        Set(value As Boolean)
            _ForceMM = value
        End Set
    End Property

    Public Property CurrentUnit() As Unit
        Get
            Return _CurUnit
        End Get
        Set(value As Unit)
            _CurUnit = value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return _ForceReadOnly
        End Get
        Set(value As Boolean)
            _ForceReadOnly = value
            ' SetFormAttributes runs on every assignment, so switching ReadOnly after the control
            ' is loaded takes effect at once without reloading the contact.
            SetFormAttributes()
        End Set
    End Property

    Public ReadOnly Property Contact() As Contact
        Get
            Return _Contact
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    'Get/Set Textbox value for suffix(es)
    Public Property Suffix1() As String
        Get
            ' The getter and setter use the same sNull call, so text written and text read back go
            ' through identical handling.
            Return xNullFunctions.sNull(cbiSuffix1st.Text, 0, True)
        End Get
        Set(value As String)
            cbiSuffix1st.Text = xNullFunctions.sNull(value, 0, True)
        End Set
    End Property

    Public Property Suffix2() As String
        Get
            Return xNullFunctions.sNull(cbiSuffix2nd.Text, 0, True)
        End Get
        Set(value As String)
            cbiSuffix2nd.Text = xNullFunctions.sNull(value, 0, True)
        End Set
    End Property

    Public ReadOnly Property DirectoryOptOutsLoaded As Boolean
        Get
            Return _LoadedDirectoryOptOuts
        End Get
    End Property

    Public ReadOnly Property DirectoryMasterSettings As DirectorySetting
        Get
            Return _DirectoryMasterSettings
        End Get
    End Property

    Public ReadOnly Property DirectoryClientSettings As DirectorySetting
        Get
            Return _DirectoryClientSettings
        End Get
    End Property

    Public ReadOnly Property IsImage1NotFound As Boolean
        Get
            Return _IsImage1NotFound
        End Get
    End Property

    Public ReadOnly Property IsImage2NotFound As Boolean
        Get
            Return _IsImage2NotFound
        End Get
    End Property

    Public ReadOnly Property PreferredLanguageId As Integer?
        Get
            ' Recomputed on every read from the current combo selection; nothing is cached.
            Return GetPreferredLanguageId()
        End Get
    End Property
#End Region

#Region "Methods"
    Public Function GetPreferredLanguageId() As Integer?
        ' A SelectedIndex of -1 means nothing is selected and yields Nothing. Otherwise the index
        ' is matched by position to the rows of _PreferredLanguages, so the combo items must be in
        ' the same order as the table rows. For example, index 2 returns the LanguageId of the
        ' third row.
        If cmbPreferredLanguage.SelectedIndex >= 0 Then
            Return _PreferredLanguages.AsEnumerable().ElementAtOrDefault(cmbPreferredLanguage.SelectedIndex).Item("LanguageId")
        Else
            Return Nothing
        End If
    End Function
#End Region

#Region "Events"

    ''' <summary>
    ''' Shared by both radios and based on their current Checked states rather than on sender, so
    ''' the result is the same whichever one raised the event.
    ''' </summary>
    Private Sub rPerson_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rPerson.CheckedChanged, rEntity.CheckedChanged
        pnlPerson.Enabled = rPerson.Checked
        txtEntity.Enabled = rEntity.Checked

        If rEntity.Checked Then
            ' Other is selected before the person formats are disabled, so the chosen format never
            ' sits on a disabled button. Checking rOther also fires rOther_CheckedChanged, which
            ' enables txtOther.
            rOther.Checked = True
            rFFL.Enabled = False
            rFLFL.Enabled = False
            rTTFL.Enabled = False
            rTTL.Enabled = False
            rFF.Enabled = False
        Else
            ' Re-enables the person formats but keeps the current choice, so a contact switched
            ' back to person stays on Other until the user picks another format.
            rFFL.Enabled = True
            rFLFL.Enabled = True
            rTTFL.Enabled = True
            rTTL.Enabled = True
            rFF.Enabled = True
        End If
    End Sub

    Private Sub rOther_CheckedChanged(sender As System.Object, e As EventArgs) Handles rOther.CheckedChanged
        txtOther.Enabled = rOther.Checked
    End Sub

    Private Sub cboTitle1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTitle2.SelectedIndexChanged, cboTitle1.SelectedIndexChanged
        ' The title-based formats are disabled only when both title combos are empty. For example,
        ' Title1 set and Title2 empty leaves rTTFL and rTTL enabled.
        If cboTitle1.SelectedItem = "" And cboTitle2.SelectedItem = "" Then
            rTTFL.Enabled = False
            rTTL.Enabled = False
            ' If a now-disabled title format was selected, the selection falls back to rFFL so it
            ' is not left on an unavailable option.
            If rTTFL.Checked Or rTTL.Checked Then rFFL.Checked = True
        Else
            rTTFL.Enabled = True
            rTTL.Enabled = True
        End If
        '2/23/2023 - issues/4677 - If alt 1 changes, need to adjust radio button texts
        AdjustRBText()
    End Sub
#End Region
End Class
