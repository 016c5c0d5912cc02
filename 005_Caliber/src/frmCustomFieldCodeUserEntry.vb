' Shows custom field codes from a DataTable in a grid so the user can review or edit their values
' and pick a closing date before continuing. On load, the saved settings are read from an XML
' file. Each row starts from the code's default, takes a remembered value if remembering is on,
' and for dynamic codes runs a stored procedure keyed by the link ID and unit account. On
' Continue, the closing date is validated, then the grid's code/value pairs are written back to
' the same file. EDValueSetting carries the remember flag and the pairs, and turning the flag off
' empties the pairs.
Imports System.IO
Imports System.Xml.Serialization
Imports Common_Functions
Imports Common_Objects
Imports AlmeVo

Public Class frmCustomFieldCodeUserEntry
    Private mdt As DataTable
    Private mUnitAccountID As Integer
    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag limits the initial selection
    ''' and edit setup to the first activation.
    ''' </summary>
    Dim bIsFirst As Boolean = True
    Dim mSettings As EDValueSetting
    ''' <summary>
    ''' Despite the .bin extension, the file is read and written with XmlSerializer.
    ''' </summary>
    Dim mSettingsFile As String = Globals.gUserSettingsPath + "edfieldcodevalues.bin"


    Public Sub New(dataTable As DataTable, UnitAccountID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mdt = dataTable
        mUnitAccountID = UnitAccountID

    End Sub

    Private Sub frmCustomFieldCodeUserEntry_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
            If dgMain.Rows.Count > 0 Then
                ' Cell 1 is the value column, following the CreateCells order of label, value,
                ' code and type.
                dgMain.CurrentCell = dgMain.Rows(0).Cells(1)
                dgMain.Rows(0).Cells(1).Selected = True
                dgMain.BeginEdit(True)
            End If
        End If
    End Sub

    Private Sub frmCustomFieldCodeUserEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strSQL As String
        Dim lbl As String = ""
        strSQL = ""

        ' This must run before mSettings is read on the next line, because mSettings stays Nothing
        ' until LoadSettings assigns it.
        LoadSettings()

        chkRemember.Checked = mSettings.Remember

        dgMain.Rows.Clear()
        ' Rows are only built when the shared data object exists, since dynamic codes need it for
        ' their lookups.
        If Globals.DT IsNot Nothing Then
            For Each dr As DataRow In mdt.Rows
                Dim cfc As New CustomFieldCode(dr)
                Dim row As New DataGridViewRow()
                Dim value As String = cfc.DefaultValue

                ' The remembered value is applied before the dynamic lookup below and replaces the
                ' default; if no pair matches the code, the default stays.
                If mSettings.Remember Then
                    GetRememberedValue(cfc.Code, value)
                End If

                row.Tag = cfc
                Select Case cfc.FieldCodeType
                    Case CustomFieldCode.FieldCodeTypes.dynamic
                        Select Case cfc.LinkType
                            Case CustomFieldCode.LinkTypes.FactSheetItem
                                strSQL = "EXEC GetFactSheetItemValue " & xNullFunctions.iNull(cfc.LinkID) & ", " &
                  xNullFunctions.iNull(mUnitAccountID)
                                Globals.DT.SelectScalarString(strSQL, value, lbl)
                            Case CustomFieldCode.LinkTypes.CustomField
                                strSQL = "EXEC GetCustomFieldValue " & xNullFunctions.iNull(cfc.LinkID) & ", " &
                  xNullFunctions.iNull(mUnitAccountID)
                                Globals.DT.SelectScalarString(strSQL, value, lbl)
                        End Select
                End Select

                ' The enum name is stored as text, so a dynamic code shows "dynamic" in the last
                ' column.
                row.CreateCells(dgMain, cfc.Label, value, cfc.Code, [Enum].GetName(GetType(CustomFieldCode.FieldCodeTypes), cfc.FieldCodeType))
                row.Cells(0).ToolTipText = cfc.Description
                ' Non-editable codes still show their value but cannot be changed.
                row.Cells(1).ReadOnly = Not cfc.Editable
                dgMain.Rows.Add(row)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the first pair with a matching code is used, so any later duplicates are ignored.
    ''' </summary>
    Private Sub GetRememberedValue(code As String, ByRef value As String)
        For Each pair As EDValueSetting.EDFieldCodeValuePair In mSettings.Values
            If pair.Code = code Then
                value = pair.Value
                Exit For
            End If
        Next
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnContinue.Click

        ' Converting to a short date string and back drops the time of day. Past dates are
        ' rejected and reset to today, and today itself needs confirmation.
        If CDate(dpClosingDate.Value.ToShortDateString) < Today Then
            MsgBox("You must select a closing date that is today or in the future.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Validation Error")
            dpClosingDate.Value = Today
            dpClosingDate.Focus()
            Exit Sub
        ElseIf CDate(dpClosingDate.Value.ToShortDateString) = Today Then
            If MsgBox("You selected a closing date of today." + vbCrLf + vbCrLf +
            "Do you wish to continue?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Potential Issue:  Closing Date") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' Settings are saved only after the date passes validation; Cancel never saves.
        SaveSettings()

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmCustomFieldCodeUserEntry_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub LoadSettings()
        ' A missing file, or one that fails to deserialize, yields fresh settings with Remember
        ' off and no values.
        If File.Exists(mSettingsFile) Then
            Dim fs As New FileStream(mSettingsFile, FileMode.Open)
            Dim dsRead = New XmlSerializer(GetType(EDValueSetting))
            Try
                mSettings = DirectCast(dsRead.Deserialize(fs), EDValueSetting)
            Catch ex As Exception
                'In the case of older downloaded objects if some changes occur to the EDValueSettings object during our subsequent releases
                mSettings = New EDValueSetting
            End Try
            fs.Close()
        Else
            mSettings = New EDValueSetting
        End If
    End Sub

    Private Sub SaveSettings()
        If chkRemember.Checked Then
            mSettings.Remember = True
            ' The pairs are rebuilt from the grid on each save, so codes no longer shown drop out
            ' of the file.
            mSettings.Values.Clear()
            For Each dr As DataGridViewRow In dgMain.Rows
                mSettings.AddValue(xNullFunctions.sNull(dr.Cells("colCode").Value), xNullFunctions.sNull(dr.Cells("colValue").Value))
            Next

        Else
            ' The Remember setter also clears Values, so the saved file then holds no pairs.
            mSettings.Remember = False
        End If

        ' FileMode.Create overwrites any existing file.
        Dim fs As New FileStream(mSettingsFile, FileMode.Create)
        Dim dsWrite As New XmlSerializer(GetType(EDValueSetting))
        dsWrite.Serialize(fs, mSettings)
        fs.Close()
    End Sub


End Class

<Serializable()> Public Class EDValueSetting


    Private mRemember As Boolean = False
    ''' <summary>
    ''' Setting this to False clears the stored pairs, so remembered values cannot outlive the flag.
    ''' </summary>
    Property Remember As Boolean
        Get
            Return mRemember
        End Get
        Set(value As Boolean)
            mRemember = value
            If Not mRemember Then
                mValues.Clear()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The empty constructor is what XmlSerializer uses to rebuild each pair.
    ''' </summary>
    <Serializable()> Public Class EDFieldCodeValuePair
        Public Property Code As String
        Public Property Value As String

        Sub New()

        End Sub

        Sub New(strCode As String, strValue As String)
            Code = strCode
            Value = strValue
        End Sub

    End Class

    Private mValues As New List(Of EDFieldCodeValuePair)
    ''' <summary>
    ''' The getter returns the same list instance held in mValues, so changes made through Values
    ''' act on the stored pairs directly.
    ''' </summary>
    Public Property Values() As List(Of EDFieldCodeValuePair)
        Get
            Return mValues
        End Get
        Set(value As List(Of EDFieldCodeValuePair))
            mValues = value
        End Set
    End Property

    Sub AddValue(strCode As String, strValue As String)
        mValues.Add(New EDFieldCodeValuePair(strCode, strValue))
    End Sub
End Class
