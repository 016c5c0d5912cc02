' Holds one fact sheet field definition: its display and edit flags, the table, column and
' procedure its data is tied to, and a raw value that is formatted only when read. The DataRow
' constructor fills it from a query row, tolerating missing optional columns, and derives the
' CF-marked label, the link flag and the format type. The Value getter turns the raw value into
' display text according to DataFormatType. Save inserts or updates the FactSheetItems row
' depending on whether ID is zero. Delete soft-deletes the row, closes the gap it leaves in
' DisplayOrder, then resets FSI on the matching CFTypes row, stamping gUsr.RefID on the audit
' columns.
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals

Public Class FactSheetItem
    ''' <summary>
    ''' HTML superscript label placed in front of the field name to build CFField whenever CFTypeID
    ''' is above zero.
    ''' </summary>
    Private CF As String = "<sup><span style=""color:blue"">CF</span></sup>"
    Private mID As Integer
    Private mField As String
    Private mCFField As String
    ''' <summary>
    ''' Raw value as loaded or set; the Value getter formats it on every read instead of formatting
    ''' it once on load.
    ''' </summary>
    Private mValue As Object
    Private mDataFormatType As DataFormatTypes
    ''' <summary>
    ''' Dashboard, Mobile, API and Editable start True and Edit starts False only for items made
    ''' with the empty constructor; the DataRow constructor overwrites all of them.
    ''' </summary>
    Private mDashboard As Boolean = True
    Private mDisplayOrder As Integer
    Private mMobile As Boolean = True
    Private mAPI As Boolean = True
    Private mEdit As Boolean = False
    Private mEditable As Boolean = True
    Private mSourceTable As String
    Private mSourceColumn As String
    Private mSourceIDColumn As String
    Private mSourceID As Integer
    Private mJoinTable As String
    Private mJoinColumn As String
    Private mJoinIDColumn As String
    Private mStoredProc As String
    Private mCFTypeID As Integer
    Private mDashboardLevel As Enums.Dashboards
    ''' <summary>
    ''' The DataRow constructor sets this True when the Show column is absent or DBNull, so hiding
    ''' an item needs an explicit false in the data.
    ''' </summary>
    Private mShow As Boolean
    Private mShowOnFactSheet As Boolean
    Private mShowOnDashboard As Boolean
    Private mPrintOnFactSheet As Boolean
    Private mIsLinkable As Boolean = False

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property Field() As String
        Get
            Return mField
        End Get
        Set(ByVal value As String)
            mField = value
        End Set
    End Property
    Public Property CFField() As String
        Get
            Return mCFField
        End Get
        Set(ByVal value As String)
            mCFField = value
        End Set
    End Property
    ''' <summary>
    ''' Inside Get, assigning to Value sets the getter's return value and does not call the setter,
    ''' so mValue keeps its raw content in every branch except DBNull.
    ''' </summary>
    Public Property Value() As Object
        Get
            ' DBNull is written back into mValue as an empty string, so later reads and Save see
            ' "" rather than DBNull.
            If IsDBNull(mValue) Then
                mValue = ""
            End If
            ' Any conversion error in the Select is swallowed and control falls to the last line,
            ' which returns the raw value, e.g. Integer format with "abc" returns "abc".
            Try
                Select Case mDataFormatType
                    Case DataFormatTypes.Boolean
                        If CStr(mValue) = "" Then
                            Value = ""
                            Exit Property
                        End If
                        ' Text already reading Yes or No is passed through unchanged; any other
                        ' non-empty value goes through bNull and is shown as Yes or No.
                        If CStr(mValue) = "Yes" Or CStr(mValue) = "No" Then
                            Value = mValue
                            Exit Property
                        End If
                        If bNull(mValue) Then
                            Value = "Yes"
                        Else
                            Value = "No"
                        End If
                        Exit Property
                    Case DataFormatTypes.Date
                        Try
                            ' The two sentinel dates and Nothing (1/1/0001) all display as blank;
                            ' an empty or unparseable value makes CDate throw and also ends up
                            ' blank.
                            If CDate(mValue) = #1/1/2000# Then
                                Value = ""
                                Exit Property
                            End If
                            If CDate(mValue) = #1/1/1900# Then
                                Value = ""
                                Exit Property
                            End If
                            If CDate(mValue) = Nothing Then
                                Value = ""
                                Exit Property
                            End If
                            ' ToShortDateString follows the current culture, so the same date can
                            ' print as 3/4/2024 or 04/03/2024.
                            Value = CDate(mValue).ToShortDateString
                        Catch ex As Exception
                            Value = ""
                        End Try
                        Exit Property
                    Case DataFormatTypes.General
                        Value = mValue
                        Exit Property
                    Case DataFormatTypes.Integer
                        ' Percentage shares this member, so percentages show as whole numbers;
                        ' CInt rounds halves to even, e.g. 12.5 gives 12 and 13.5 gives 14.
                        Value = CInt(mValue)
                        Exit Property
                    Case DataFormatTypes.Money
                        ' Uses the current culture's currency symbol with two decimals, e.g.
                        ' 1234.5 gives $1,234.50 under en-US; an empty string makes FormatCurrency
                        ' throw and the raw "" is returned.
                        Value = FormatCurrency(mValue, 2)
                        Exit Property
                    Case DataFormatTypes.Time
                        Try
                            Value = CDate(mValue).ToShortTimeString
                        Catch ex As Exception
                            Value = ""
                        End Try
                        Exit Property
                    ' A stored number outside the enum members falls through here and is returned
                    ' unformatted.
                    Case Else
                End Select
            Catch ex As Exception
            End Try
            Value = mValue
        End Get
        Set(ByVal value As Object)
            mValue = value
        End Set
    End Property
    Public Property DataFormatType() As DataFormatTypes
        Get
            Return mDataFormatType
        End Get
        Set(ByVal value As DataFormatTypes)
            mDataFormatType = value
        End Set
    End Property
    Public Property Dashboard() As Boolean
        Get
            Return mDashboard
        End Get
        Set(ByVal value As Boolean)
            mDashboard = value
        End Set
    End Property
    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mDisplayOrder = value
        End Set
    End Property
    Public Property Mobile() As Boolean
        Get
            Return mMobile
        End Get
        Set(ByVal value As Boolean)
            mMobile = value
        End Set
    End Property
    Public Property API() As Boolean
        Get
            Return mAPI
        End Get
        Set(ByVal value As Boolean)
            mAPI = value
        End Set
    End Property
    Public Property Edit() As Boolean
        Get
            Return mEdit
        End Get
        Set(ByVal value As Boolean)
            mEdit = value
        End Set
    End Property
    Public Property Editable() As Boolean
        Get
            Return mEditable
        End Get
        Set(ByVal value As Boolean)
            mEditable = value
        End Set
    End Property
    Public Property SourceTable() As String
        Get
            Return mSourceTable
        End Get
        Set(ByVal value As String)
            mSourceTable = value
        End Set
    End Property
    Public Property SourceColumn() As String
        Get
            Return mSourceColumn
        End Get
        Set(ByVal value As String)
            mSourceColumn = value
        End Set
    End Property
    Public Property SourceIDColumn() As String
        Get
            Return mSourceIDColumn
        End Get
        Set(ByVal value As String)
            mSourceIDColumn = value
        End Set
    End Property
    Public Property SourceID() As Integer
        Get
            Return mSourceID
        End Get
        Set(ByVal value As Integer)
            mSourceID = value
        End Set
    End Property
    Public Property JoinTable() As String
        Get
            Return mJoinTable
        End Get
        Set(ByVal value As String)
            mJoinTable = value
        End Set
    End Property
    Public Property JoinColumn() As String
        Get
            Return mJoinColumn
        End Get
        Set(ByVal value As String)
            mJoinColumn = value
        End Set
    End Property
    Public Property JoinIDColumn() As String
        Get
            Return mJoinIDColumn
        End Get
        Set(ByVal value As String)
            mJoinIDColumn = value
        End Set
    End Property
    Public Property StoredProc() As String
        Get
            Return mStoredProc
        End Get
        Set(ByVal value As String)
            mStoredProc = value
        End Set
    End Property
    Public Property CFTypeID() As Integer
        Get
            Return mCFTypeID
        End Get
        Set(ByVal value As Integer)
            mCFTypeID = value
        End Set
    End Property
    Public Property DashboardLevel() As Enums.Dashboards
        Get
            Return mDashboardLevel
        End Get
        Set(ByVal value As Enums.Dashboards)
            mDashboardLevel = value
        End Set
    End Property
    Public Property Show() As Boolean
        Get
            Return mShow
        End Get
        Set(ByVal value As Boolean)
            mShow = value
        End Set
    End Property
    Public Property ShowOnFactSheet() As Boolean
        Get
            Return mShowOnFactSheet
        End Get
        Set(ByVal value As Boolean)
            mShowOnFactSheet = value
        End Set
    End Property
    Public Property ShowOnDashboard As Boolean
        Get
            Return mShowOnDashboard
        End Get
        Set(value As Boolean)
            mShowOnDashboard = value
        End Set
    End Property
    Public Property PrintOnFactSheet As Boolean
        Get
            Return mPrintOnFactSheet
        End Get
        Set(value As Boolean)
            mPrintOnFactSheet = value
        End Set
    End Property
    Public Property IsLinkable As Boolean
        Get
            Return mIsLinkable
        End Get
        Set(value As Boolean)
            mIsLinkable = value
        End Set
    End Property
    ''' <summary>
    ''' The numeric values 0 to 5 are what the DataFormatType column holds; the alias members below
    ''' reuse those values, so they compare equal to their targets.
    ''' </summary>
    Public Enum DataFormatTypes
        General
        Money
        [Date]
        [Boolean]
        [Integer]
        Time
        ' Names the program (005) uses.
        NoFormat = General
        Percentage = [Integer]
        YesNo = [Boolean]
    End Enum

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Every column read without a Contains check must exist in the row's table or the DataRow
    ''' indexer throws; only the guarded columns are optional.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = iNull(dr("ID"))
        mField = sNull(dr("Field"))
        ' Without a Value column mValue stays Nothing and the getter returns it unchanged under
        ' General format.
        If dr.Table.Columns.Contains("Value") Then
            mValue = dr("Value")
        End If
        mDashboard = bNull(dr("Dashboard"))
        mDisplayOrder = iNull(dr("DisplayOrder"))
        mMobile = bNull(dr("Mobile"))
        mAPI = bNull(dr("API"))
        ' Edit is kept only when Editable is also true, so a non-editable item never loads with
        ' Edit set.
        mEdit = (bNull(dr("Edit")) And bNull(dr("Editable")))
        mEditable = bNull(dr("Editable"))
        mSourceTable = sNull(dr("SourceTable"))
        mSourceColumn = sNull(dr("SourceColumn"))
        mSourceIDColumn = sNull(dr("SourceIDColumn"))
        If dr.Table.Columns.Contains("SourceID") Then
            mSourceID = iNull(dr("SourceID"))
        End If
        mJoinTable = sNull(dr("JoinTable"))
        mJoinColumn = sNull(dr("JoinColumn"))
        mJoinIDColumn = sNull(dr("JoinIDColumn"))
        mStoredProc = sNull(dr("StoredProc"))
        mCFTypeID = iNull(dr("CFTypeID"))
        ' The integer is cast to the enum without a range check; an unknown number is kept as is.
        mDashboardLevel = CType(iNull(dr("DashboardLevel")), Enums.Dashboards)
        If dr.Table.Columns.Contains("Show") Then
            If IsDBNull(dr("Show")) Then
                mShow = True
            Else
                mShow = bNull(dr("Show"))
            End If
        Else
            mShow = True
        End If
        If dr.Table.Columns.Contains("ShowOnFactSheet") Then
            mShowOnFactSheet = bNull(dr("ShowOnFactSheet"))
        End If
        If dr.Table.Columns.Contains("ShowOnDashboard") Then
            mShowOnDashboard = bNull(dr("ShowOnDashboard"))
        End If
        If dr.Table.Columns.Contains("PrintOnFactSheet") Then
            mPrintOnFactSheet = bNull(dr("PrintOnFactSheet"))
        End If
        If dr.Table.Columns.Contains("IsLinkable") Then
            mIsLinkable = bNull(dr("IsLinkable"))
        End If
        If dr.Table.Columns.Contains("DataFormatType") Then
            mDataFormatType = CType(iNull(dr("DataFormatType")), DataFormatTypes)
        End If
        ' A field named website, in any letter case, is always treated as linkable whatever the
        ' IsLinkable column says.
        If mField.ToLower = "website" And mIsLinkable = False Then
            mIsLinkable = True
        End If
        ' For example, CFTypeID 7 and Field "Region" give the CF superscript followed by "Region";
        ' CFTypeID 0 leaves CFField equal to Field.
        If mCFTypeID > 0 Then
            mCFField = CF & mField
        Else
            mCFField = mField
        End If
        ' The custom field type only refines the format while it is still General, which also
        ' covers a missing DataFormatType column; an explicit non-General format wins, and any
        ' custom type not matched below leaves General.
        If dr.Table.Columns.Contains("CFDataType") And mDataFormatType = DataFormatTypes.General Then
            Select Case CType(iNull(dr("CFDataType")), Enums.CustomFieldTypes)
                Case Enums.CustomFieldTypes.Boolean
                    mDataFormatType = DataFormatTypes.Boolean
                Case Enums.CustomFieldTypes.Date
                    mDataFormatType = DataFormatTypes.Date
                Case Enums.CustomFieldTypes.Integer
                    mDataFormatType = DataFormatTypes.Integer
                Case Enums.CustomFieldTypes.cfNone
                    mDataFormatType = DataFormatTypes.General
                Case Enums.CustomFieldTypes.Time
                    mDataFormatType = DataFormatTypes.Time
            End Select
        End If
    End Sub
    ''' <summary>
    ''' ID 0 marks a new item and takes the insert branch; any other ID takes the update branch.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim sSql As String = ""
        If mID = 0 Then
            sSql = "INSERT INTO FactSheetItems (Field, Dashboard, DashboardLevel, Mobile, API, Edit, Editable, CFTypeID, DisplayOrder, CreatedBy) VALUES (" & sNull(mField, 1) & ", " & _
                bNull(mDashboard, 1) & ", " & _
                iNull(mDashboardLevel, 1) & ", " & _
                bNull(mMobile, 1) & ", " & _
                bNull(mAPI, 1) & ", " & _
                bNull(mEdit, 1) & ", " & _
                bNull(mEditable, 1) & ", " & _
                iNull(mCFTypeID, 1) & ", " & _
                iNull(mDisplayOrder, 1) & ", " & _
                iNull(gUsr.RefID, 1) & ")"
            ' mID is handed to InsertUnique along with the SQL and eMsg, and the Boolean it
            ' returns becomes Save's result.
            Save = DT.InsertUnique(sSql, eMsg, mID)
        Else
            ' The update writes only Dashboard, Mobile, API, Edit and DisplayOrder plus audit
            ' columns; changes to Field, DashboardLevel, Editable or CFTypeID on an existing item
            ' are not saved here.
            sSql = "UPDATE FactSheetItems SET " & _
                "Dashboard = " & bNull(mDashboard, 1) & ", " & _
                "Mobile = " & bNull(mMobile, 1) & ", " & _
                "API = " & bNull(mAPI, 1) & ", " & _
                "Edit = " & bNull(mEdit, 1) & ", " & _
                "DisplayOrder = " & iNull(mDisplayOrder, 1) & ", " & _
                "LastModified = getdate(), ModifiedBy = " & iNull(gUsr.RefID, 1) & _
                " WHERE ID = " & iNull(mID, 1)
            Save = DT.Update(sSql, eMsg)
        End If
    End Function
    ''' <summary>
    ''' The three updates run in sequence, each only if the previous returned True; the first False
    ''' ends the chain and Delete returns False, leaving any earlier updates already applied.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSql As String = ""
        ' The row is flagged IsDeleted rather than removed, and DisplayOrder -1 takes it out of
        ' the positive ordering used below.
        sSql = "UPDATE FactSheetItems SET DisplayOrder = -1, IsDeleted = 1, LastModified = getdate(), ModifiedBy = " & iNull(gUsr.RefID, 1) & " WHERE ID = " & iNull(mID, 1)
        If DT.Update(sSql, eMsg) Then
            ' Closes the gap at the same DashboardLevel, e.g. deleting order 3 out of 1 to 5 moves
            ' 4 and 5 to 3 and 4; the deleted row is skipped because the previous step already set
            ' IsDeleted to 1.
            sSql = "UPDATE FactSheetItems SET DisplayOrder = DisplayOrder - 1 WHERE DisplayOrder > " & iNull(mDisplayOrder, 1) & " AND IsDeleted = 0 AND DashboardLevel = " & iNull(mDashboardLevel, 1)
            If DT.Update(sSql, eMsg) Then
                ' Clears FSI on the CFTypes row whose ID equals this item's CFTypeID; for an item
                ' with CFTypeID 0 the statement targets ID 0.
                sSql = "UPDATE CFTypes SET FSI = 0 WHERE ID = " & iNull(mCFTypeID, 1)
                Return DT.Update(sSql, eMsg)
            End If
        End If
        Return False
    End Function
End Class
