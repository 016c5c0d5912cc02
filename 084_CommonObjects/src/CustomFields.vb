' CFData ties one stored custom-field value to an editor control on a form. The constructor reads
' the IDs and data type from a DataRow and builds a control that matches the type. It loads the
' stored value into that control and only then hooks the control's change event, which sets the
' Changed flag and raises ValueChangedEvent. Callers place CTL on a form, and later Save turns the
' control's current content into text for the SaveClientCustomFieldData stored procedure and takes
' the new row ID from its output parameter. CFSearchType is a named list of SearchPair entries,
' each a field ID and an object type, and it shows its name when listed.
Imports AlmeVo

Public Class CFData
    Private mCFDataID As Integer = 0
    Private mCFDisplayName As String = ""
    Private mDataType As Enums.CustomFieldTypes
    Private mRefID As Integer = 0
    Private mRefType As Enums.ObjectTypes = 1
    Private mCFID As Integer = 0
    ''' <summary>
    ''' The editor built in the constructor; LoadDBParams reads the value to save from this control,
    ''' not from any stored copy.
    ''' </summary>
    Private mCTL As Windows.Forms.Control = Nothing
    ''' <summary>
    ''' Set by the editor's change events and cleared by a successful Save; callers can also reset
    ''' it through Changed.
    ''' </summary>
    Private bChanged As Boolean = False
    Public Event ValueChangedEvent()
    Public Sub New(dr As System.Data.DataRow, iRefID As Integer)
        mRefID = iRefID
        mCFDataID = xNullFunctions.iNull(dr("CFDataID"), 0, True)
        mCFDisplayName = xNullFunctions.sNull(dr("CFDisplayName"), 0, True)
        mCFID = xNullFunctions.iNull(dr("CFID"), 0, True)
        mDataType = xNullFunctions.iNull(dr("CFDataType"), 0, True)
        ' A row RefID of -1 keeps the iRefID argument: row -1 with argument 42 gives 42, while row
        ' 7 gives 7.
        mRefID = IIf(xNullFunctions.iNull(dr("RefID"), 0, True) = -1, mRefID, xNullFunctions.iNull(dr("RefID"), 0, True))
        mRefType = xNullFunctions.iNull(dr("RefType"), 0, True)
        'Create Control
        Try

            ' If the type matches no case, mCTL stays Nothing and no handler is attached.
            Select Case mDataType
                Case Enums.CustomFieldTypes.Boolean
                    mCTL = New ControlsLib.TGCheckBox
                    DirectCast(mCTL, ControlsLib.TGCheckBox).Checked = xNullFunctions.bNull(dr("CFValue"), 0, True)
                    ' Each handler is attached after the initial value is loaded, so loading the
                    ' stored value does not mark the field as changed.
                    AddHandler DirectCast(mCTL, ControlsLib.TGCheckBox).CheckedChanged, AddressOf Me.ValueChanged
                Case Enums.CustomFieldTypes.Date
                    mCTL = New ControlsLib.BMDatePicker
                    DirectCast(mCTL, ControlsLib.BMDatePicker).Format = Windows.Forms.DateTimePickerFormat.Short
                    ' A DBNull value is skipped, so the picker keeps its own default date.
                    If Not dr("CFValue") Is DBNull.Value Then DirectCast(mCTL, ControlsLib.BMDatePicker).Value = xNullFunctions.dNull(dr("CFValue"), 0, True)
                    AddHandler DirectCast(mCTL, ControlsLib.BMDatePicker).ValueChanged, AddressOf Me.ValueChanged
                Case Enums.CustomFieldTypes.Integer
                    mCTL = New ControlsLib.IntegerTextBox
                    ' The stored value is read as a decimal and assigned as text.
                    If Not dr("CFValue") Is DBNull.Value Then DirectCast(mCTL, ControlsLib.IntegerTextBox).Text = xNullFunctions.decNull(dr("CFValue"), 0, True, Nothing)
                    AddHandler DirectCast(mCTL, ControlsLib.IntegerTextBox).TextChanged, AddressOf Me.ValueChanged
                Case Enums.CustomFieldTypes.Text
                    mCTL = New ControlsLib.DJTextBox
                    DirectCast(mCTL, ControlsLib.DJTextBox).Text = xNullFunctions.sNull(dr("CFValue"), 0, True)
                    AddHandler DirectCast(mCTL, ControlsLib.DJTextBox).TextChanged, AddressOf Me.ValueChanged
                Case Enums.CustomFieldTypes.Time
                    mCTL = New DevExpress.XtraEditors.TimeEdit
                    If Not dr("CFValue") Is DBNull.Value Then
                        Try
                            ' The stored value is tried as is first; if that throws, today's date
                            ' is combined with the stored time of day (stored 1900-01-01 14:30:05
                            ' gives today at 14:30:05), and if that also fails the editor keeps
                            ' its default.
                            DirectCast(mCTL, DevExpress.XtraEditors.TimeEdit).EditValue = xNullFunctions.dNull(dr("CFValue"), 0, True)
                        Catch ex As Exception
                            Try
                                Dim dtTime As Date = xNullFunctions.dNull(dr("CFValue"), 0, True)
                                Dim dt As New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, dtTime.Hour, dtTime.Minute, dtTime.Second)
                                DirectCast(mCTL, DevExpress.XtraEditors.TimeEdit).EditValue = dt
                            Catch exx As Exception

                            End Try
                        End Try
                    Else
                        ' With no stored time, the editor starts at 1900-01-01 at midnight.
                        DirectCast(mCTL, DevExpress.XtraEditors.TimeEdit).EditValue = New Date(1900, 1, 1)
                    End If
                    AddHandler DirectCast(mCTL, DevExpress.XtraEditors.TimeEdit).EditValueChanged, AddressOf Me.ValueChanged
            End Select
        Catch ex As Exception
            ' A failure here shows a message box, but construction still completes, with whatever
            ' control was built so far.
            MsgBox("Error loading Custom Field data." + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    Private Sub ValueChanged()
        bChanged = True
    End Sub
    ''' <summary>
    ''' This overload matches the controls' event signatures, so it is the one the AddHandler calls
    ''' bind to.
    ''' </summary>
    Private Sub ValueChanged(sender As Object, e As EventArgs)
        bChanged = True
        RaiseEvent ValueChangedEvent()
    End Sub
    Public Property Changed() As Boolean
        Get
            Return bChanged
        End Get
        Set(value As Boolean)
            bChanged = value
        End Set
    End Property
    Public Property FieldName() As String
        Get
            Return mCFDisplayName
        End Get
        Set(ByVal Value As String)
            mCFDisplayName = Value
        End Set
    End Property
    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal Value As Integer)
            mRefID = Value
        End Set
    End Property
    Public Property DataType() As Enums.CustomFieldTypes
        Get
            Return mDataType
        End Get
        Set(ByVal Value As Enums.CustomFieldTypes)
            mDataType = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter sets Tag on every read, so code holding only the control can cast Tag back to the
    ''' CFData that owns it.
    ''' </summary>
    Public ReadOnly Property CTL() As Windows.Forms.Control
        Get
            mCTL.Tag = Me
            Return mCTL
        End Get
    End Property
    Public Property CFID() As Integer
        Get
            Return mCFID
        End Get
        Set(ByVal Value As Integer)
            mCFID = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns False with erMsg filled in, either by ExecuteSP or by the catch; Changed is cleared
    ''' only when the save succeeds, so a failed save leaves the field marked as changed.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Dim prmArray As System.Data.OleDb.OleDbParameter()
        Try
            prmArray = LoadDBParams()
            'Save it
            If Not Globals.DT.ExecuteSP("[SaveClientCustomFieldData]", prmArray, erMsg) Then Return False
            'Get New ID
            mCFDataID = xNullFunctions.iNull(prmArray(prmArray.Length - 1).Value, 0, True)
            bChanged = False
        Catch ex As Exception
            erMsg = "Error saving Client Custom Field Data" & vbCrLf & ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()
        Dim prms As New ArrayList
        ' Stays DBNull if the data type matches no case.
        Dim oValue As Object = DBNull.Value
        Select Case mDataType
            Case Enums.CustomFieldTypes.Text
                oValue = DirectCast(mCTL, ControlsLib.DJTextBox).Text.Trim
            Case Enums.CustomFieldTypes.Integer
                oValue = DirectCast(mCTL, ControlsLib.IntegerTextBox).IntegerText.ToString
            Case Enums.CustomFieldTypes.Date

                oValue = DirectCast(mCTL, ControlsLib.BMDatePicker).Value.ToShortDateString
            Case Enums.CustomFieldTypes.Time
                ' This is a late-bound call that assumes EditValue holds a Date; the value is the
                ' short date, a space, then the long time string.
                oValue = DirectCast(mCTL, DevExpress.XtraEditors.TimeEdit).EditValue.ToShortDateString & " " & DirectCast(mCTL, DevExpress.XtraEditors.TimeEdit).EditValue.ToLongTimeString
            Case Enums.CustomFieldTypes.Boolean
                If DirectCast(mCTL, ControlsLib.TGCheckBox).Checked = True Then
                    oValue = "TRUE"
                Else
                    oValue = "FALSE"
                End If
        End Select
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCFDataID, "@ID", System.Data.ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", System.Data.ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", System.Data.ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCFID, "@CFID", System.Data.ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, oValue, "@CFValue", System.Data.ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, False, "@IsDeleted", System.Data.ParameterDirection.Input, 0))
        ' The saving user is taken from the current user's RefID.
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.DT.GetUsr.RefID, "@UserID", System.Data.ParameterDirection.Input, 0))
        ' This must stay the last parameter, because Save reads the new ID from the last element
        ' of the array.
        prms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", System.Data.ParameterDirection.Output, 0))
        Return prms.ToArray(GetType(System.Data.OleDb.OleDbParameter))
    End Function

End Class
''' <summary>
''' SearchPair is also marked Serializable, so that a CFSearchType together with its pair list can
''' be serialized.
''' </summary>
<Serializable()>
Public Class CFSearchType
    Private mSearchTypeName As String = ""
    Private mSearchTypeID As Integer = 0
    Private mSearchPairs As System.Collections.ArrayList
    <Serializable()>
    Private Class SearchPair
        Private mRefType As Enums.ObjectTypes
        Private mCFID As Integer = 0
        Public Sub New(iCFID As Integer, iRefType As Integer)
            mCFID = iCFID
            mRefType = iRefType
        End Sub
        Public Property RefType As Enums.ObjectTypes
            Get
                Return mRefType
            End Get
            Set(value As Enums.ObjectTypes)
                mRefType = value
            End Set
        End Property

        Public Property CFID As Integer
            Get
                Return mCFID
            End Get
            Set(value As Integer)
                mCFID = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Only the name and ID are read from the row; the pair list starts empty and is filled through
    ''' SearchPairs.
    ''' </summary>
    Public Sub New(dr As System.Data.DataRow, dt As System.Data.DataTable)
        mSearchTypeName = xNullFunctions.sNull(dr("SearchTypeName"), 0, True)
        mSearchTypeID = xNullFunctions.iNull(dr("SearchTypeID"), 0, True)
        mSearchPairs = New ArrayList
    End Sub
    Public Property SearchPairs() As System.Collections.ArrayList
        Get
            Return mSearchPairs
        End Get
        Set(value As System.Collections.ArrayList)
            mSearchPairs = value
        End Set
    End Property
    Public Property SearchTypeName() As String
        Get
            Return mSearchTypeName
        End Get
        Set(value As String)
            mSearchTypeName = value
        End Set
    End Property
    Public Property SearchTypeID() As Integer
        Get
            Return mSearchTypeID
        End Get
        Set(value As Integer)
            mSearchTypeID = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the name, so lists and combo boxes that display items through ToString show it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mSearchTypeName
    End Function
End Class
