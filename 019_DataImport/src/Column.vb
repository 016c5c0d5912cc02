' Describes one column of an import mapping: names, data type, required, unique and hidden flags,
' combo or link lookup settings, and the pen, brush and rectangles used to draw it.
' GetDataForThisColumn builds raw text for a source DataRow from SourceCols, directly or through
' ProcessTransform, and for combo or link columns resolves that text to an ID from ComboTable,
' writing ClientID, GroupID and TAcctID onto the row. GetDisplayDataForThisColumn does only the
' first step, and GetDataInput converts one cell by DataType. Client default TAcctIDs are cached
' per instance, and CompareTo sorts hidden columns first, then by DisplayOrder.
Imports AlmeVo
Imports ControlsLib

''' <summary>
''' Represent a column in the display
''' </summary>
Public Class Column
    Implements IComparable
    ''' <summary>
    ''' Name of the cell in the data row; GetDataInput, the source-column reads and ProcessTransform
    ''' all index rows by this name, not by the display name.
    ''' </summary>
    Private mSysColName As String = ""
    ''' <summary>
    ''' Shown name, returned by ToString and used by GetDisplayDataForThisColumn as the fallback
    ''' cell name when a source column is missing from the row's table.
    ''' </summary>
    Private mDispalayColName As String = ""
    Private mTableName As String = ""
    Private mRequired As Boolean = False
    Private mUnique As Boolean = False
    ''' <summary>
    ''' Hidden columns sort ahead of visible ones in CompareTo.
    ''' </summary>
    Private mHidden As Boolean = False
    ''' <summary>
    ''' Either this flag or mIsLinkTable turns on the ID lookup stage of GetDataForThisColumn, which
    ''' also needs mComboTable to be set.
    ''' </summary>
    Private mIsCombo As Boolean = False
    Private mIsIdentiy As Boolean = False
    ''' <summary>
    ''' Sort key used by CompareTo among visible columns; lower values come first.
    ''' </summary>
    Private mDisplayOrder As Integer = 0
    Private mIsSecondaryKey As Boolean = False
    ''' <summary>
    ''' Substituted by GetDataInput when the row cell is null or DBNull; the setter stores DBNull as
    ''' Nothing, so assigning DBNull means no substitution takes place.
    ''' </summary>
    Private mDefaultNullValue As Object = Nothing
    Private mAllowComboAdd As Boolean = False
    ''' <summary>
    ''' Compared trimmed and lowercased with unitaccounts to pick the account-number paths; several
    ''' later paths test ComboTable.TableName instead, so the two names decide different branches.
    ''' </summary>
    Private mComboTableName As String = ""
    ''' <summary>
    ''' Column of ComboTable searched with the raw value; its own value also picks the path taken,
    ''' such as accountnumber, prioraccountnumber, accountnumber2 or LockBoxCode.
    ''' </summary>
    Private mComboTableDataField As String = ""
    ''' <summary>
    ''' Column of the matched lookup row whose value, passed through iNull, replaces the raw text as
    ''' the result of GetDataForThisColumn.
    ''' </summary>
    Private mComboTableIDField As String = ""
    Private mIsLinkTable As Boolean = False
    Private mLinkTableName As String = ""
    Private mLinkTableKeyField As String = "" 'key field for table being linked to
    Private mLinkTableFK As String = "" 'field in link table used to connect to primary table
    ''' <summary>
    ''' Lookup rows searched with DataTable.Select; besides the data and ID fields, the code reads
    ''' ClientID, GroupID, PriorAccountNumber and AccountNumber2 whenever the table has them.
    ''' </summary>
    Private mComboTable As DataTable = Nothing
    Private mDataType As DataTypes
    ''' <summary>
    ''' DestCols, SourceCols, LineRects and Transforms stay Nothing until first read through their
    ''' property, whose getter then creates an empty ArrayList.
    ''' </summary>
    Private mDestCols As ArrayList
    ''' <summary>
    ''' Columns whose row values feed this column; the data methods read this field directly rather
    ''' than the lazy getter, so they test it for Nothing themselves.
    ''' </summary>
    Private mSourceCols As ArrayList
    ''' <summary>
    ''' Layout values kept for drawing; this class only stores them and never computes them.
    ''' </summary>
    Private mCenterPoint As Point = Point.Empty
    Private mPaintRect As Rectangle = Rectangle.Empty
    Private mLineRects As ArrayList
    ''' <summary>
    ''' Filled together with mBrush by SetColor; a brush that is already set marks the color as
    ''' assigned.
    ''' </summary>
    Private mPen As Pen
    Private mBrush As Brush
    Private mCFRefType As Enums.ObjectTypes
    ''' <summary>
    ''' Transform objects applied in list order by ProcessTransform.
    ''' </summary>
    Private mTransforms As ArrayList
    ''' <summary>
    ''' Either a template containing sourceName_Output tags or the keyword output; see
    ''' ProcessTransform.
    ''' </summary>
    Private mTransformCompleteOutput As String = ""
    Private mTag As Object = Nothing
    ''' <summary>
    ''' Per-instance cache of default TAcctIDs keyed by ClientID, created on first use by TAcctID,
    ''' so the stored procedure runs at most once per client for this Column.
    ''' </summary>
    Private mARTAccts As List(Of ClientTAcct)

    ''' <summary>
    ''' Additional object that can be stored with this object
    ''' </summary>
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property

    Public Property SystemColName() As String
        Get
            Return mSysColName
        End Get
        Set(ByVal Value As String)
            mSysColName = Value
        End Set
    End Property

    Public Property DisplayColumnName() As String
        Get
            Return mDispalayColName
        End Get
        Set(ByVal Value As String)
            mDispalayColName = Value
        End Set
    End Property

    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mDisplayOrder = Value
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return mTableName
        End Get
        Set(ByVal Value As String)
            mTableName = Value
        End Set
    End Property

    Public Property IsRequired() As Boolean
        Get
            Return mRequired
        End Get
        Set(ByVal Value As Boolean)
            mRequired = Value
        End Set
    End Property

    Public Property IsUnique() As Boolean
        Get
            Return mUnique
        End Get
        Set(ByVal Value As Boolean)
            mUnique = Value
        End Set
    End Property

    Public Property IsHidden() As Boolean
        Get
            Return mHidden
        End Get
        Set(ByVal Value As Boolean)
            mHidden = Value
        End Set
    End Property

    Public Property IsIdentity() As Boolean
        Get
            Return mIsIdentiy
        End Get
        Set(ByVal Value As Boolean)
            mIsIdentiy = Value
        End Set
    End Property

    Public Property IsSecondaryKey() As Boolean
        Get
            Return mIsSecondaryKey
        End Get
        Set(ByVal Value As Boolean)
            mIsSecondaryKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Default to use as null value
    ''' </summary>
    Public Property DefaultNullValue() As Object
        Get
            Return mDefaultNullValue
        End Get
        Set(ByVal Value As Object)
            ' DBNull is folded to Nothing so the single Nothing check in GetDataInput covers both
            ' empty forms.
            If Value Is DBNull.Value Then
                mDefaultNullValue = Nothing
            Else
                mDefaultNullValue = Value
            End If
        End Set
    End Property

    Public Property IsCombo() As Boolean
        Get
            Return mIsCombo
        End Get
        Set(ByVal Value As Boolean)
            mIsCombo = Value
        End Set
    End Property

    Public Property AllowComboAdd() As Boolean
        Get
            Return mAllowComboAdd
        End Get
        Set(ByVal Value As Boolean)
            mAllowComboAdd = Value
        End Set
    End Property

    ''' <summary>
    ''' If this column represents a combo data field this property will contain the datatable to us for validation and populating a combo in a table
    ''' </summary>
    ''' <value>Datatable of existing values</value>
    ''' <returns>DataTable of existing values</returns>
    ''' <remarks>This table needs to contain the ID field also</remarks>
    Public Property ComboTable() As DataTable
        Get
            Return mComboTable
        End Get
        Set(ByVal Value As DataTable)
            mComboTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Combo Table Name for Combo Data Field to save
    ''' </summary>
    ''' <returns>Combo table short name</returns>
    ''' <remarks>Short Table Name</remarks>
    Public Property ComboTableName() As String
        Get
            Return mComboTableName
        End Get
        Set(ByVal Value As String)
            mComboTableName = Value
        End Set
    End Property

    ''' <summary>
    ''' If this column represents a combo data field this property will contain the field that we wish to use as the ID field in combo table
    ''' </summary>
    ''' <remarks>ID Field in Combo Table</remarks>
    Public Property ComboTableIDField() As String
        Get
            Return mComboTableIDField
        End Get
        Set(ByVal Value As String)
            mComboTableIDField = Value
        End Set
    End Property

    ''' <summary>
    ''' If this column represents a combo data field this property will contain the field that we wish to use as the display field in combo table
    ''' </summary>
    ''' <remarks>DataField in Combo Table</remarks>
    Public Property ComboTableDataField() As String
        Get
            Return mComboTableDataField
        End Get
        Set(ByVal Value As String)
            mComboTableDataField = Value
        End Set
    End Property

    Public Property DataType() As DataTypes
        Get
            Return mDataType
        End Get
        Set(ByVal Value As DataTypes)
            mDataType = Value
        End Set
    End Property

    Public Property CFRefType() As Enums.ObjectTypes
        Get
            Return mCFRefType
        End Get
        Set(ByVal Value As Enums.ObjectTypes)
            mCFRefType = Value
        End Set
    End Property

    ''' <summary>
    ''' Indicates that a column is part of a link table or lookup table (e.g. combo type)
    ''' </summary>
    Public Property IsLinkTable() As Boolean
        Get
            Return mIsLinkTable
        End Get
        Set(ByVal Value As Boolean)
            mIsLinkTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Link/Lookup table name. All columns from this table will have this name displayed in the display
    ''' </summary>
    ''' <returns>Short Table Name</returns>
    Public Property LinkTableName() As String
        Get
            Return mLinkTableName
        End Get
        Set(ByVal Value As String)
            mLinkTableName = Value
        End Set
    End Property

    ''' <summary>
    ''' My key field in my linked table, field that I use to match to my foreign key in the primary table
    ''' </summary>
    Public Property LinkTableMyKeyField() As String
        Get
            Return mLinkTableKeyField
        End Get
        Set(ByVal Value As String)
            mLinkTableKeyField = Value
        End Set
    End Property

    ''' <summary>
    ''' Field in primary table that is used to match to my keyID in the link table
    ''' </summary>
    Public Property LinkTableForeignKeyField() As String
        Get
            Return mLinkTableFK
        End Get
        Set(ByVal Value As String)
            mLinkTableFK = Value
        End Set
    End Property

    ''' <summary>
    ''' When there are column transforms, if this is set, this is the name of an item in the transform output window to return as the output of the entire transform.
    ''' </summary>
    ''' <value>Output field to return</value>
    ''' <returns>Output field to return</returns>
    Public Property TransformCompleteOutput() As String
        Get
            Return mTransformCompleteOutput
        End Get
        Set(ByVal Value As String)
            mTransformCompleteOutput = Value
        End Set
    End Property

    Public Function DataTypeString() As String
        ' Any DataType other than the five listed falls to the Case Else and is labelled String.
        Select Case mDataType
            Case DataTypes.dtBool
                Return "Boolean"
            Case DataTypes.dtDate
                Return "Date"
            Case DataTypes.dtDecimal
                Return "Decimal"
            Case DataTypes.dtInt
                Return "Integer"
            Case DataTypes.dtString
                Return "String"
            Case Else
                Return "String"
        End Select
    End Function

    Public Function GetSystemDataType() As System.Type
        ' Mirrors DataTypeString case for case, so the label shown and the System.Type used for
        ' the data stay in step; other types map to String.
        Select Case mDataType
            Case DataTypes.dtBool
                Return GetType(System.Boolean)
            Case DataTypes.dtDate
                Return GetType(System.DateTime)
            Case DataTypes.dtDecimal
                Return GetType(System.Decimal)
            Case DataTypes.dtInt
                Return GetType(System.Int32)
            Case DataTypes.dtString
                Return GetType(System.String)
            Case Else
                Return GetType(System.String)
        End Select
    End Function

    Public Property DestinationCols() As ArrayList
        Get
            ' Lazy creation means this getter never returns Nothing, even after the setter was
            ' given Nothing.
            If mDestCols Is Nothing Then
                mDestCols = New ArrayList
            End If
            Return mDestCols
        End Get
        Set(ByVal Value As ArrayList)
            mDestCols = Value
        End Set
    End Property

    ''' <summary>
    ''' Transform(s) that applies to and is executed before this column (only applies to DataColumns currently and not AccountNumberColumns)
    ''' </summary>
    ''' <returns>List of transforms (of type Transform)</returns>
    Public Property DestinationTransforms() As ArrayList
        Get
            ' Same lazy creation as DestinationCols: reading never yields Nothing.
            If mTransforms Is Nothing Then
                mTransforms = New ArrayList
            End If
            Return mTransforms
        End Get
        Set(ByVal Value As ArrayList)
            mTransforms = Value
        End Set
    End Property

    Public Property SourceCols() As ArrayList
        Get
            ' Created on first read; ProcessTransform reads through this property, so it can
            ' create the list as a side effect.
            If mSourceCols Is Nothing Then
                mSourceCols = New ArrayList
            End If

            Return mSourceCols
        End Get
        Set(ByVal Value As ArrayList)
            mSourceCols = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds one grid row in fixed order: display name, type label, required image, unique image
    ''' and transform image. Image 0 marks required, 1 unique and 2 transform, and the last image in
    ''' the list stands in for a false flag. IIf evaluates both branches, so Images(0), Images(1)
    ''' and the last image are read every time; the list needs at least two images, and three when
    ''' the transform cell is requested.
    ''' </summary>
    Default Public ReadOnly Property ColArray(ByVal imgList As ImageList, Optional ByVal isTransformColumnRequired As Boolean = True) As Object()
        Get
            Dim iSize As Object = IIf(isTransformColumnRequired, 4, 3)
            ' Dim arr(4) gives five slots; when isTransformColumnRequired is False the fifth slot
            ' is left as Nothing and the array keeps its length of five.
            Dim arr(4) As Object
            arr(0) = DisplayColumnName
            arr(1) = DataTypeString()
            arr(2) = IIf(IsRequired, imgList.Images(0), imgList.Images(imgList.Images.Count - 1))
            arr(3) = IIf(IsUnique, imgList.Images(1), imgList.Images(imgList.Images.Count - 1))
            If isTransformColumnRequired Then
                arr(4) = imgList.Images(2)
            End If
            Return arr
        End Get
    End Property

    ''' <summary>
    ''' Builds the row values in the order of the grid's own columns, matching each by Name and
    ''' skipping unknown names. Example: a grid ordered colColumnName, colRequired, colDataType,
    ''' colUnique, colTransform yields name, required image, type label, unique image and transform
    ''' image in that order.
    ''' </summary>
    Default Public ReadOnly Property ColArray(ByVal imgList As ImageList, ByVal cols As System.Windows.Forms.DataGridViewColumnCollection) As Object()
        Get
            Dim al As New ArrayList
            Dim c As System.Windows.Forms.DataGridViewColumn
            For Each c In cols
                Select Case c.Name
                    Case "colTransform"
                        ' The transform cell always gets Images(2), whether or not this column has
                        ' any transforms.
                        al.Add(imgList.Images(2))
                    Case "colDataType"
                        al.Add(DataTypeString())
                    Case "colColumnName"
                        al.Add(DisplayColumnName)
                    Case "colUnique"
                        al.Add(IIf(IsUnique, imgList.Images(1), imgList.Images(imgList.Images.Count - 1)))
                    Case "colRequired"
                        al.Add(IIf(IsRequired, imgList.Images(0), imgList.Images(imgList.Images.Count - 1)))
                End Select
            Next

            ' The grid order is used only when exactly five values were collected; any other
            ' count, such as a grid without colTransform or with a repeated name, returns the
            ' fixed five-value order instead.
            If al.Count = 5 Then
                Return CType(al.ToArray(GetType(Object)), Object())
            Else
                Return New Object() {DisplayColumnName, DataTypeString(), IIf(IsRequired, imgList.Images(0), imgList.Images(imgList.Images.Count - 1)), IIf(IsUnique, imgList.Images(1), imgList.Images(imgList.Images.Count - 1)), imgList.Images(2)}
            End If
        End Get

    End Property

    Public Property CenterPoint() As Point
        Get
            Return mCenterPoint
        End Get
        Set(ByVal Value As Point)
            mCenterPoint = Value
        End Set
    End Property

    Public Property PaintRect() As Rectangle
        Get
            Return mPaintRect
        End Get
        Set(ByVal Value As Rectangle)
            mPaintRect = Value
        End Set
    End Property

    Public Property LineRects() As ArrayList
        Get
            If mLineRects Is Nothing Then
                mLineRects = New ArrayList
            End If
            Return mLineRects
        End Get
        Set(ByVal Value As ArrayList)
            mLineRects = Value
        End Set
    End Property

    Public Sub SetColor()
        'Only do this if don't already have color
        If Not mBrush Is Nothing Then Exit Sub
        GetNextColor(mPen, mBrush)
    End Sub

    Public Property DrawPen() As Pen
        Get
            Return mPen
        End Get
        Set(ByVal Value As Pen)
            mPen = Value
        End Set
    End Property

    Public Property FillBrush() As Brush
        Get
            Return mBrush
        End Get
        Set(ByVal Value As Brush)
            mBrush = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Gives the display name whenever the column is turned into text, for example in a list.
        Return mDispalayColName
    End Function


    ''' <summary>
    ''' This is for inputs to be saved in the database
    ''' </summary>
    Public Function GetDataInput(ByVal dr As DataRow) As Object
        ' Reads the cell by SystemColName, swaps in DefaultNullValue for a null or DBNull cell
        ' when one is set, then converts through the helper that matches DataType, with sNull for
        ' every type other than bool, date, decimal and int. Any exception, such as a row whose
        ' table lacks the column, makes the method return an empty string in place of a typed
        ' value.
        Dim o As Object
        Try
            o = dr.Item(mSysColName)
            ' Or evaluates both tests; a cell holding any other value, including an empty string,
            ' is passed on unchanged.
            If o Is DBNull.Value Or o Is Nothing Then
                If Not mDefaultNullValue Is Nothing Then
                    o = mDefaultNullValue
                End If
            End If

            Select Case mDataType
                Case DataTypes.dtBool
                    Return bNull(o, 1)
                Case DataTypes.dtDate
                    Return dNull(o, 1)
                Case DataTypes.dtDecimal
                    Return decNull(o, 1)
                Case DataTypes.dtInt
                    Return iNull(o, 1)
                Case Else
                    Return sNull(o, 1)
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' This function implements the TransAccount lookup logic.
    ''' </summary>
    Public Function GetDataForThisColumn(ByVal dr As DataRow) As String
        ' Works in two stages: raw text is assembled from SourceCols, then, for link or combo
        ' columns with a ComboTable, that text is replaced by the matched row's ComboTableIDField
        ' value. The lookup stage writes ClientID, GroupID and TAcctID into dr, adding Int32
        ' columns to dr.Table when missing, and since columns belong to the table every other row
        ' gains them too. An unmatched combo column returns 0, a plain column returns its trimmed
        ' text, and any exception returns an empty string.
        Dim dataoutput As String = ""

        Dim getSQl As String = ""

        Try

            ' With no source columns the raw text stays empty, and any combo lookup below then
            ' searches for that empty value.
            If Not mSourceCols Is Nothing AndAlso mSourceCols.Count <> 0 Then

                ' A non-empty transform list replaces simple concatenation; otherwise each source
                ' value, passed through sNull, is appended in SourceCols order with no separator.
                If Not mTransforms Is Nothing Then
                    If mTransforms.Count <> 0 Then
                        dataoutput = ProcessTransform(dr)

                    Else
                        Dim sc As Column
                        For Each sc In mSourceCols
                            dataoutput &= sNull(dr(sc.SystemColName), 0)
                        Next
                    End If
                Else
                    Dim sc As Column
                    For Each sc In mSourceCols
                        dataoutput &= sNull(dr(sc.SystemColName), 0)
                    Next

                End If

            End If

            ' Either flag enables the lookup, but nothing is looked up without a ComboTable; a
            ' plain column keeps the raw text.
            If mIsLinkTable Or mIsCombo Then
                'Load combo information. We need to get the datafield of the combo table.
                If Not mComboTable Is Nothing Then
                    Dim getTAcct As Boolean = False
                    Dim getClient As Boolean = False


                    ' First account-number path, keyed on the ComboTableName property rather than
                    ' the DataTable's own name. The raw value is split into a nine-character
                    ' account and a one-character extension that selects a transaction account.
                    If mComboTableName.Trim.ToLower = "unitaccounts" And mComboTableDataField.Trim.ToLower = "accountnumber" Then
                        Dim retValue As String = dataoutput
                        Dim extString As String = ""
                        ' Strips leading spaces and zeros only while the text is longer than ten
                        ' characters. Example: 00123456789X, twelve characters, loses two zeros
                        ' and stops at 123456789X, which is exactly ten.
                        While retValue.Length > 10
                            Dim c As Char = retValue.Substring(0, 1)
                            If Not (c = " " Or c = "0") Then Exit While
                            retValue = retValue.Substring(1)
                        End While
                        Try
                            If retValue.Length > 0 Then
                                ' A leading space or zero still present here, possible only at ten
                                ' characters or fewer, loses one more character. Otherwise the
                                ' tenth character becomes the extension and the first nine the
                                ' account: 123456789X gives account 123456789 and extension X.
                                ' Text shorter than ten characters makes Substring(9, 1) throw,
                                ' and the empty Catch leaves retValue as it was with no extension.
                                If retValue.Substring(0, 1) = " " Or retValue.Substring(0, 1) = "0" Then
                                    retValue = retValue.Substring(1)
                                Else
                                    extString = retValue.Substring(9, 1)
                                    retValue = retValue.Substring(0, 9)
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                        ' The client filter is added only when both the row and the lookup table
                        ' have ClientID and the row value is nonzero; a negative value such as -1
                        ' still filters.
                        If dr.Table.Columns.Contains("ClientID") And mComboTable.Columns.Contains("ClientID") Then
                            If iNull(dr("ClientID"), 0) <> 0 Then
                                getClient = True
                            End If
                        End If
                        ' The search compares ComboTableDataField with the nine-character account
                        ' when the split happened, otherwise with the stripped text.
                        Dim search As String = mComboTableDataField & "=" & sNull(retValue, 1)
                        If getClient Then
                            search = search & " AND ClientID = " & iNull(dr("ClientID"))
                        End If

                        Dim r As DataRow() = mComboTable.Select(search)
                        For Each myRow As DataRow In r
                            ' Only the first matching row is used, because every branch of the
                            ' TAcctID logic below ends with Exit For.
                            dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                            If mComboTable.Columns.Contains("ClientID") Then
                                If Not dr.Table.Columns.Contains("ClientID") Then
                                    dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                End If
                                ' A positive ClientID already on the row is kept; only zero,
                                ' negative or missing values take the account's client. GroupID
                                ' below is always overwritten from the matched row.
                                If iNull(dr("ClientID"), 0) <= 0 Then
                                    dr("ClientID") = myRow("ClientID")
                                End If
                            End If
                            If mComboTable.Columns.Contains("GroupID") Then
                                If Not dr.Table.Columns.Contains("GroupID") Then
                                    dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                End If
                                dr("GroupID") = myRow("GroupID")
                            End If

                            getTAcct = True

                            'if we have a SystemTAcct ID then get the Transaction AcctID from this transaction type
                            'If not get the default Transaction AcctID for this client.
                            Dim tmpTacctID As Int32 = 0
                            ' With an extension, the TAcctID is looked up by SystemTAcctID among
                            ' non-deleted TransactionAccounts; if nothing comes back tmpTacctID
                            ' stays 0 and the code below falls to the client default.
                            If Not extString = "" Then 'check for valid char add use to get TransAcct.
                                getSQL = "SELECT TAcctID FROM TransactionAccounts WHERE IsDeleted = 0 AND SystemTAcctID = " & sNull(extString)
                                Globals.DT.SelectScalarInteger(getSQL, tmpTacctID)
                            End If

                            'If a column name TAcctID exists use it since that should contain what is in the import sheet and if the 
                            'system TAcctID was used above take it as priorty
                            If dr.Table.Columns.Contains("TAcctID") And tmpTacctID > 0 Then
                                ' A TAcctID found from the extension overrides whatever TAcctID
                                ' the import already had in this row.
                                dr("TAcctID") = tmpTacctID
                                Exit For
                                'If there is no column TAcctID use the system TAcctID
                            ElseIf tmpTacctID > 0 Then
                                ' The column is added only on this branch because the branch above
                                ' runs only when it already exists.
                                dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                dr("TAcctID") = tmpTacctID
                                Exit For
                            Else
                                'no TAcctID column or system TAcctID so default to the client's default
                                If Not dr.Table.Columns.Contains("ClientID") Then
                                    ' Without a ClientID column there is no client to take a
                                    ' default from, so TAcctID is left untouched.
                                    Exit For
                                Else
                                    If Not dr.Table.Columns.Contains("TAcctID") Then
                                        dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                    End If
                                    ' Falls back to the client's default TAcctID through the
                                    ' per-instance cache in TAcctID.
                                    dr("TAcctID") = TAcctID(iNull(dr.Item("ClientID"), 0))
                                    Exit For
                                End If
                            End If
                        Next

                        ' A match returns the ID at once, skipping every later lookup path.
                        If getTAcct Then
                            Return dataoutput.Trim
                        End If


                    End If

                    'Unit Accounts.
                    If Not getTAcct And mComboTableName.Trim.ToLower = "unitaccounts" And (mComboTableDataField.Trim.ToLower = "prioraccountnumber" Or mComboTableDataField.Trim.ToLower = "accountnumber2") Then

                        ' Second path, ComboTableName unitaccounts searched by PriorAccountNumber
                        ' or AccountNumber2: the full raw text is used with no splitting or zero
                        ' stripping, it runs only when the first path found nothing, and it sets
                        ' no TAcctID.
                        If dr.Table.Columns.Contains("ClientID") And mComboTable.Columns.Contains("ClientID") Then
                            If iNull(dr("ClientID"), 0) <> 0 Then
                                getClient = True
                            End If
                        End If
                        Dim search As String = mComboTableDataField & "=" & sNull(dataoutput)
                        If getClient Then
                            search = search & " AND ClientID = " & iNull(dr("ClientID"))

                        End If

                        Dim r As DataRow() = mComboTable.Select(search)
                        ' Only the first matching row is used; its ID, ClientID and GroupID are
                        ' copied as in the first path.
                        For Each myRow As DataRow In r
                            dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                            If mComboTable.Columns.Contains("ClientID") Then
                                If Not dr.Table.Columns.Contains("ClientID") Then
                                    dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                End If
                                If iNull(dr("ClientID"), 0) <= 0 Then
                                    dr("ClientID") = myRow("ClientID")
                                End If
                            End If
                            If mComboTable.Columns.Contains("GroupID") Then
                                If Not dr.Table.Columns.Contains("GroupID") Then
                                    dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                End If
                                dr("GroupID") = myRow("GroupID")
                            End If

                            getTAcct = True

                            Exit For
                        Next
                        ' A match returns immediately, before the LockBox, posting-code and
                        ' general paths are tried.
                        If getTAcct Then
                            Return dataoutput.Trim
                        End If

                    End If

                    ' LockBoxCode is compared case-sensitively and untrimmed, unlike the other
                    ' field checks, which are trimmed and lowercased.
                    If mComboTableDataField = "LockBoxCode" Then
                        'Specific for LockBox Code
                        'Start with the number provided, then strip leading spaces and zeros
                        Dim keepTrying As Boolean = True
                        Dim orgVal As String = dataoutput

                        ' Making sure ClientID exists on both tables lets the loop below read and
                        ' write it without further checks.
                        If Not mComboTable.Columns.Contains("ClientID") Then
                            mComboTable.Columns.Add("ClientID", GetType(System.Int32))
                        End If
                        If Not dr.Table.Columns.Contains("ClientID") Then
                            dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                        End If
                        ' A missing or non-positive ClientID is set to -1, so the "less than
                        ' or equal to zero" test below takes the matched lockbox row's
                        ' ClientID. A positive imported ClientID is kept.
                        If iNull(dr("ClientID"), 0) <= 0 Then
                            dr("ClientID") = -1    'just set in case not set
                        End If

                        ' Tries the code as given, then with one leading space or zero removed per
                        ' pass, until a match or a first character that is neither. Example: 0042
                        ' tries 0042, then 042, then 42, and stops after 42. A single remaining
                        ' character is never stripped.
                        While keepTrying
                            Dim search As String = mComboTableDataField & "=" & sNull(orgVal)
                            Dim r As DataRow() = mComboTable.Select(search)
                            For Each myRow As DataRow In r
                                dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                If mComboTable.Columns.Contains("ClientID") Then
                                    If Not dr.Table.Columns.Contains("ClientID") Then
                                        dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                    End If
                                    If iNull(dr("ClientID"), 0) <= 0 Then
                                        dr("ClientID") = myRow("ClientID")
                                    End If
                                End If

                                getTAcct = True
                                Exit For
                            Next

                            ' A match here does not return at once; the method goes on to its
                            ' final Return with getTAcct set, so the unit-account searches below
                            ' are skipped.
                            If getTAcct Then
                                keepTrying = False
                            Else
                                If orgVal.Length > 1 Then
                                    Dim c As Char = orgVal.Substring(0, 1)
                                    If c = " " Or c = "0" Then
                                        orgVal = orgVal.Substring(1)
                                    Else
                                        keepTrying = False
                                    End If
                                Else
                                    keepTrying = False
                                End If
                            End If
                        End While

                    ElseIf mComboTable.TableName.Trim.ToLower = "postingcodes" And mComboTable.Columns.Contains("CLientID") And SystemColName.Trim.ToLower = "postingcodeid" Then
                        ' Chosen by the DataTable name postingcodes and a SystemColName of
                        ' postingcodeid. Codes are first matched within the row's client, using 0
                        ' when dr has no ClientID column.
                        Dim search As String = "ClientID = " & iNull(If(dr.Table.Columns.Contains("ClientID"), dr("ClientID"), 0), 0) & " AND " & mComboTableDataField & "=" & sNull(dataoutput)
                        Dim r As DataRow() = mComboTable.Select(search)
                        For Each myRow As DataRow In r
                            dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                            getTAcct = True
                            Exit For
                        Next


                        ' Fallback search across all clients; the hit supplies ClientID and
                        ' GroupID to the row as in the other paths.
                        If Not getTAcct Then
                            search = mComboTableDataField & "=" & sNull(dataoutput)
                            r = mComboTable.Select(search)
                            For Each myRow As DataRow In r
                                dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                If mComboTable.Columns.Contains("ClientID") Then
                                    If Not dr.Table.Columns.Contains("ClientID") Then
                                        dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                    End If
                                    If iNull(dr("ClientID"), 0) <= 0 Then
                                        dr("ClientID") = myRow("ClientID")
                                    End If
                                End If
                                If mComboTable.Columns.Contains("GroupID") Then
                                    If Not dr.Table.Columns.Contains("GroupID") Then
                                        dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                    End If
                                    dr("GroupID") = myRow("GroupID")
                                End If


                                getTAcct = True
                                'giving the UnitAccounts table a special case so that instead of 
                                ' performing a transform we instead look up and set the actual 
                                ' unit account or TACTID.


                                Dim clientID As Integer
                                ' Here the default TAcctID goes straight to the stored procedure,
                                ' not through the cached TAcctID function, and is written only
                                ' when the call reports success.
                                If mComboTableName.Trim.ToLower = "unitaccounts" Then
                                    If dr.Table.Columns.Contains("ClientID") Then
                                        getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)
                                        If Globals.DT.SelectScalarInteger(getSQL, clientID) Then
                                            If Not dr.Table.Columns.Contains("TAcctID") Then
                                                dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                            End If
                                            dr("TAcctID") = clientID
                                        End If

                                    End If

                                End If

                                Exit For
                            Next
                            If getTAcct Then
                                Return dataoutput.Trim
                            End If
                        End If

                    ElseIf mComboTable.TableName.Trim.ToLower <> "unitaccounts" Then


                        ' General lookup for any combo table whose DataTable name is not
                        ' unitaccounts: one exact match on ComboTableDataField, with no client
                        ' filter and no stripping.
                        Dim search As String = mComboTableDataField & "=" & sNull(dataoutput)

                        Dim r As DataRow() = mComboTable.Select(search)
                        For Each myRow As DataRow In r
                            dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                            If mComboTable.Columns.Contains("ClientID") Then
                                If Not dr.Table.Columns.Contains("ClientID") Then
                                    dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                End If
                                If iNull(dr("ClientID"), 0) <= 0 Then
                                    dr("ClientID") = myRow("ClientID")
                                End If
                            End If
                            If mComboTable.Columns.Contains("GroupID") Then
                                If Not dr.Table.Columns.Contains("GroupID") Then
                                    dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                End If
                                dr("GroupID") = myRow("GroupID")
                            End If


                            getTAcct = True
                            Dim clientID As Integer

                            'giving the UnitAccounts table a special case so that instead of 
                            ' performing a transform we instead look up and set the actual 
                            ' unit account or TACTID.
                            If mComboTableName.Trim.ToLower = "unitaccounts" Then
                                ' Same direct stored-procedure default as in the posting-code
                                ' fallback, applied only when ComboTableName is unitaccounts.
                                If dr.Table.Columns.Contains("ClientID") Then
                                    getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)
                                    If Globals.DT.SelectScalarInteger(getSQL, clientID) Then
                                        If Not dr.Table.Columns.Contains("TAcctID") Then
                                            dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                        End If
                                        dr("TAcctID") = clientID

                                    End If
                                End If
                            End If


                            Exit For
                        Next

                    End If

                    ' Set when a PriorAccountNumber or AccountNumber2 search hits; it keeps the
                    ' final plain AccountNumber search from running.
                    Dim findAccount As Boolean = False

                    If Not getTAcct Then

                        ' Third path, for a DataTable named unitaccounts searched by
                        ' accountnumber: the whole value, dashes included, is tried against
                        ' PriorAccountNumber and then AccountNumber2 for the row's client,
                        ' stripping one leading space or zero per pass.
                        If mComboTable.TableName.Trim.ToLower = "unitaccounts" And mComboTableDataField.Trim.ToLower = "accountnumber" And (mComboTable.Columns.Contains("PriorAccountNumber") Or mComboTable.Columns.Contains("AccountNumber2")) Then

                            Dim retValue As String = dataoutput
                            Dim finished As Boolean = True


                            Dim arr() As String = dataoutput.Split("-")
                            Dim intRetValSuffix As Integer = 0


                            'Loop before obsolete accounts are used with other spreadsheet columns to find a match of the account number.
                            While finished

                                ' dr("ClientID") is read directly, so a row table without ClientID
                                ' raises here and the outer Catch makes the whole result an empty
                                ' string.
                                For Each myRow As DataRow In mComboTable.Select("PriorAccountNumber =" & sNull(retValue) & " AND ClientID = " & iNull(dr("ClientID"), 0))
                                    findAccount = True
                                    dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                    getTAcct = True

                                    If mComboTable.Columns.Contains("ClientID") Then
                                        If Not dr.Table.Columns.Contains("ClientID") Then
                                            dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                        End If
                                        If iNull(dr("ClientID"), 0) <= 0 Then
                                            dr("ClientID") = myRow("ClientID")
                                        End If
                                    End If
                                    ' When the lookup table has no GroupID, the loop ends after
                                    ' ClientID has been copied.
                                    If Not mComboTable.Columns.Contains("GroupID") Then Exit For
                                    If Not dr.Table.Columns.Contains("GroupID") Then
                                        dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                    End If
                                    dr("GroupID") = myRow("GroupID")
                                    Exit For
                                Next

                                If Not getTAcct Then
                                    For Each myRow As DataRow In mComboTable.Select("AccountNumber2 =" & sNull(retValue) & " AND ClientID = " & iNull(dr("ClientID"), 0))
                                        findAccount = True
                                        dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                        getTAcct = True

                                        If mComboTable.Columns.Contains("ClientID") Then
                                            If Not dr.Table.Columns.Contains("ClientID") Then
                                                dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                            End If
                                            If iNull(dr("ClientID"), 0) <= 0 Then
                                                dr("ClientID") = myRow("ClientID")
                                            End If
                                        End If
                                        If Not mComboTable.Columns.Contains("GroupID") Then Exit For
                                        If Not dr.Table.Columns.Contains("GroupID") Then
                                            dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                        End If
                                        dr("GroupID") = myRow("GroupID")
                                        Exit For
                                    Next
                                End If

                                If getTAcct Then
                                    finished = False
                                Else
                                    'check for possible code after a space if no code after a space just exit so we don't cause a infinite loop
                                    If retValue.Length > 1 Then
                                        Dim c As Char = retValue.Substring(0, 1)
                                        If c = " " Or c = "0" Then
                                            retValue = retValue.Substring(1)
                                        Else
                                            finished = False
                                        End If
                                    Else
                                        finished = False 'no need to loop any more
                                    End If
                                End If

                                If getTAcct Then
                                    If intRetValSuffix > 0 Then
                                        dr("TAcctID") = intRetValSuffix
                                    ElseIf dr.Table.Columns.Contains("ClientID") Then
                                        ' On a match the row gets the client's default TAcctID
                                        ' from the stored procedure, provided dr has a ClientID
                                        ' column.
                                        getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)
                                        Dim lclientID As Integer
                                        If Globals.DT.SelectScalarInteger(getSQL, lclientID) Then
                                            If Not dr.Table.Columns.Contains("TAcctID") Then
                                                dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                            End If
                                            dr("TAcctID") = lclientID
                                        End If

                                    End If
                                End If
                            End While

                        End If


                        'get the other reference in unit tables PriorAccountNumber

                        If Not getTAcct Then
                            ' Fourth path: PriorAccountNumber only, after a trailing
                            ' dash-separated piece has been split off as a TAcctID candidate.
                            If mComboTable.TableName.Trim.ToLower = "unitaccounts" And mComboTableDataField.Trim.ToLower = "accountnumber" And mComboTable.Columns.Contains("PriorAccountNumber") Then
                                Dim retValue As String = dataoutput
                                Dim finished As Boolean = True

                                Dim arr() As String = dataoutput.Split("-")
                                Dim intRetValSuffix As Integer = 0

                                ' Splits on dashes, converts the last piece through iNull into the
                                ' suffix and rejoins the rest with dashes. Example: AB-12-7 gives
                                ' prefix AB-12 with suffix from 7, AB-7 gives AB with suffix from
                                ' 7, and text with no dash is used whole with suffix 0.
                                If arr.Length = 2 Then
                                    'Only the prefix
                                    retValue = arr(0)
                                    intRetValSuffix = iNull(arr(1), 0)
                                ElseIf arr.Length > 2 Then
                                    'Only the prefix
                                    retValue = ""
                                    For n As Integer = 0 To arr.Length - 2
                                        retValue &= arr(n)
                                        If n < arr.Length - 2 Then
                                            retValue &= "-"
                                        End If
                                    Next
                                    intRetValSuffix = iNull(arr(arr.Length - 1), 0)
                                Else
                                    'doesn't not contain any dashes
                                    retValue = dataoutput
                                End If

                                While finished

                                    For Each myRow As DataRow In mComboTable.Select("PriorAccountNumber =" & sNull(retValue) & " AND ClientID = " & iNull(dr("ClientID"), 0))
                                        findAccount = True
                                        dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                        getTAcct = True

                                        If mComboTable.Columns.Contains("ClientID") Then
                                            If Not dr.Table.Columns.Contains("ClientID") Then
                                                dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                            End If
                                            If iNull(dr("ClientID"), 0) <= 0 Then
                                                dr("ClientID") = myRow("ClientID")
                                            End If
                                        End If
                                        If Not mComboTable.Columns.Contains("GroupID") Then Exit For
                                        If Not dr.Table.Columns.Contains("GroupID") Then
                                            dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                        End If
                                        dr("GroupID") = myRow("GroupID")
                                        Exit For
                                    Next

                                    If getTAcct Then
                                        ' A positive suffix is written to TAcctID as it stands,
                                        ' adding the column if needed, and is not checked against
                                        ' TransactionAccounts; with no suffix the client's default
                                        ' from the stored procedure is used.
                                        If intRetValSuffix > 0 Then
                                            If dr.Table.Columns.Contains("TAcctID") And intRetValSuffix > 0 Then
                                                dr("TAcctID") = intRetValSuffix
                                            ElseIf intRetValSuffix > 0 Then
                                                dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                                dr("TAcctID") = intRetValSuffix
                                            ElseIf dr.Table.Columns.Contains("ClientID") Then
                                                getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)

                                                If Globals.DT.SelectScalarInteger(getSQL, intRetValSuffix) Then
                                                    If Not dr.Table.Columns.Contains("TAcctID") Then
                                                        dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                                    End If
                                                    dr("TAcctID") = intRetValSuffix

                                                End If
                                            End If
                                        Else

                                            If dr.Table.Columns.Contains("ClientID") Then
                                                getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)
                                                Dim lClientID As Integer

                                                If Globals.DT.SelectScalarInteger(getSQL, lClientID) Then
                                                    If Not dr.Table.Columns.Contains("TAcctID") Then
                                                        dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                                    End If
                                                    dr("TAcctID") = lClientID

                                                End If
                                            End If
                                        End If

                                        finished = False
                                    Else
                                        'check for possible code after a space if no code after a space just exit so we don't cause a infinite loop
                                        If retValue.Length > 1 Then
                                            Dim c As Char = retValue.Substring(0, 1)
                                            If c = " " Or c = "0" Then
                                                retValue = retValue.Substring(1)
                                            Else
                                                finished = False
                                            End If
                                        Else
                                            finished = False 'no need to loop any more
                                        End If
                                    End If
                                End While
                            End If

                        End If


                        'get the other reference in unit tables AccountNumber2

                        If Not getTAcct Then
                            ' Fifth path: the same suffix split and leading-character stripping as
                            ' the PriorAccountNumber path, searched against AccountNumber2.
                            If mComboTable.TableName.Trim.ToLower = "unitaccounts" And mComboTableDataField.Trim.ToLower = "accountnumber" And mComboTable.Columns.Contains("AccountNumber2") Then

                                Dim retValue As String = dataoutput
                                Dim finished As Boolean = True

                                Dim arr() As String = dataoutput.Split("-")
                                Dim intRetValSuffix As Integer = 0

                                If arr.Length = 2 Then
                                    'Only the prefix
                                    retValue = arr(0)
                                    intRetValSuffix = iNull(arr(1), 0)
                                ElseIf arr.Length > 2 Then
                                    'Only the prefix
                                    retValue = ""
                                    For n As Integer = 0 To arr.Length - 2
                                        retValue &= arr(n)
                                        If n < arr.Length - 2 Then
                                            retValue &= "-"
                                        End If
                                    Next
                                    intRetValSuffix = iNull(arr(arr.Length - 1), 0)
                                Else
                                    'doesn't not contain any dashes
                                    retValue = dataoutput
                                End If

                                While finished

                                    For Each myRow As DataRow In mComboTable.Select("AccountNumber2 =" & sNull(retValue) & " AND ClientID = " & iNull(dr("ClientID"), 0))
                                        findAccount = True
                                        dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                        getTAcct = True

                                        If mComboTable.Columns.Contains("ClientID") Then
                                            If Not dr.Table.Columns.Contains("ClientID") Then
                                                dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                            End If
                                            If iNull(dr("ClientID"), 0) <= 0 Then
                                                dr("ClientID") = myRow("ClientID")
                                            End If
                                        End If
                                        If Not mComboTable.Columns.Contains("GroupID") Then Exit For
                                        If Not dr.Table.Columns.Contains("GroupID") Then
                                            dr.Table.Columns.Add("GroupID", GetType(System.Int32))
                                        End If
                                        dr("GroupID") = myRow("GroupID")
                                        Exit For
                                    Next

                                    If getTAcct Then
                                        If intRetValSuffix > 0 Then
                                            If dr.Table.Columns.Contains("TAcctID") And intRetValSuffix > 0 Then
                                                dr("TAcctID") = intRetValSuffix
                                            ElseIf intRetValSuffix > 0 Then
                                                dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                                dr("TAcctID") = intRetValSuffix
                                            ElseIf dr.Table.Columns.Contains("ClientID") Then
                                                getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)

                                                If Globals.DT.SelectScalarInteger(getSQL, intRetValSuffix) Then
                                                    If Not dr.Table.Columns.Contains("TAcctID") Then
                                                        dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                                    End If
                                                    dr("TAcctID") = intRetValSuffix

                                                End If
                                            End If
                                        Else

                                            If dr.Table.Columns.Contains("ClientID") Then
                                                getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)
                                                Dim lClientID As Integer

                                                If Globals.DT.SelectScalarInteger(getSQL, lClientID) Then
                                                    If Not dr.Table.Columns.Contains("TAcctID") Then
                                                        dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                                    End If
                                                    dr("TAcctID") = lClientID

                                                End If
                                            End If
                                        End If

                                        finished = False
                                    Else
                                        'check for possible code after a space if no code after a space just exit so we don't cause a infinite loop
                                        If retValue.Length > 1 Then
                                            Dim c As Char = retValue.Substring(0, 1)
                                            If c = " " Or c = "0" Then
                                                retValue = retValue.Substring(1)
                                            Else
                                                finished = False
                                            End If
                                        Else
                                            finished = False 'no need to loop any more
                                        End If
                                    End If
                                End While
                            End If

                        End If

                        'This code is for unit Accounts Lookup. Need to run this only once
                        If Not getTAcct Then
                            ' Final path, run only when no earlier path matched and no
                            ' PriorAccountNumber or AccountNumber2 search hit: the plain
                            ' AccountNumber for the row's client.
                            If mComboTable.TableName.Trim.ToLower = "unitaccounts" And mComboTableDataField.Trim.ToLower = "accountnumber" And Not findAccount Then
                                Dim retValue As String = dataoutput
                                Dim repeated As Boolean = True
                                repeated = True

                                If Not getTAcct Then
                                    'Looking for the reps Account number first.
                                    retValue = dataoutput

                                    ' First tries the whole value, stripping leading spaces and
                                    ' zeros one at a time.
                                    While repeated
                                        Dim search As String = mComboTableDataField & "=" & sNull(retValue) & " AND ClientID = " & iNull(dr("ClientID"), 0)
                                        Dim r As DataRow() = mComboTable.Select(search)
                                        For Each myRow As DataRow In r
                                            getTAcct = True
                                            dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                            getTAcct = True
                                            Exit For
                                        Next
                                        If getTAcct Then
                                            repeated = False
                                        Else
                                            If retValue.Length > 1 Then
                                                Dim c As Char = retValue.Substring(0, 1)
                                                If c = " " Or c = "0" Then
                                                    retValue = retValue.Substring(1)
                                                Else
                                                    repeated = False
                                                End If

                                            Else
                                                repeated = False
                                            End If
                                        End If
                                    End While
                                End If

                                Dim retTAnum As Int32 = 0
                                If Not getTAcct Then
                                    ' If that fails, a dash suffix is split off as above and the
                                    ' prefix is retried; with no dash, retValue stays as the first
                                    ' loop left it, already stripped.
                                    Dim arr() As String = dataoutput.Split("-")
                                    If arr.Length = 2 Then
                                        'Only the prefix
                                        retValue = arr(0)
                                        retTAnum = iNull(arr(1), 0)
                                    ElseIf arr.Length > 2 Then
                                        'Only the prefix
                                        retValue = ""
                                        For n As Integer = 0 To arr.Length - 2
                                            retValue &= arr(n)
                                            If n < arr.Length - 2 Then
                                                retValue &= "-"
                                            End If
                                        Next
                                        retTAnum = iNull(arr(arr.Length - 1), 0)
                                    End If

                                    ' ClientID is added to dr.Table here when the lookup table has
                                    ' it, so the filter below can read it; rows that never had it
                                    ' hold DBNull in the new column.
                                    If mComboTable.Columns.Contains("ClientID") Then
                                        If Not dr.Table.Columns.Contains("ClientID") Then
                                            dr.Table.Columns.Add("ClientID", GetType(System.Int32))
                                        End If
                                    End If

                                    ' Retries with the prefix, again removing one leading space or
                                    ' zero per pass.
                                    repeated = True
                                    While repeated
                                        Dim search As String = mComboTableDataField & "=" & sNull(retValue) & " AND ClientID = " & iNull(dr("ClientID"), 0)
                                        Dim r As DataRow() = mComboTable.Select(search)
                                        For Each myRow As DataRow In r
                                            getTAcct = True
                                            dataoutput = iNull(myRow.Item(mComboTableIDField), 0)
                                            getTAcct = True
                                            Exit For
                                        Next
                                        If getTAcct Then
                                            repeated = False
                                        Else
                                            If retValue.Length > 1 Then
                                                Dim c As Char = retValue.Substring(0, 1)
                                                If c = " " Or c = "0" Then
                                                    retValue = retValue.Substring(1)
                                                Else
                                                    repeated = False
                                                End If

                                            Else
                                                repeated = False
                                            End If
                                        End If
                                    End While
                                End If


                                ' This TAcctID step runs whether or not the account itself was
                                ' found. A suffix is kept only if a non-deleted
                                ' TransactionAccounts row has that TAcctID, otherwise the client
                                ' default applies. Example: ACCT-15 with an existing TAcctID 15
                                ' writes 15, while ACCT-99 with no such account falls back to the
                                ' default.
                                If retTAnum > 0 Then
                                    getSQL = "SELECT COUNT(*) FROM TransactionAccounts WHERE IsDeleted = 0 AND TAcctID = " & iNull(retTAnum, 1)
                                    Dim recordcount As Int32 = 0
                                    Globals.DT.SelectScalarInteger(getSQL, recordcount)
                                    If recordcount = 0 Then
                                        'Invalid id. Not found so don't use it
                                        retTAnum = 0
                                    End If
                                End If

                                ' Column added only when missing, since the first branch requires
                                ' it to be present already.
                                If dr.Table.Columns.Contains("TAcctID") And retTAnum > 0 Then
                                    dr("TAcctID") = retTAnum
                                ElseIf retTAnum > 0 Then
                                    dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                    dr("TAcctID") = retTAnum
                                ElseIf dr.Table.Columns.Contains("ClientID") Then
                                    getSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(dr("ClientID"), 0)
                                    If Not dr.Table.Columns.Contains("TAcctID") Then
                                        dr.Table.Columns.Add("TAcctID", GetType(System.Int32))
                                    End If
                                    ' The default comes from the per-instance cache in TAcctID.
                                    dr("TAcctID") = TAcctID(iNull(dr("ClientID"), 0))
                                End If


                            End If

                        End If

                    End If

                    If Not getTAcct Then
                        ' A combo or link column with no match yields the text 0, because the
                        ' Integer 0 is assigned to the String.
                        dataoutput = 0
                    End If

                End If
            End If
        Catch ex As Exception
            Return ""
        End Try
        ' Plain columns, and combo matches found through the LockBox or general paths, return
        ' their text trimmed here.
        Return dataoutput.Trim

    End Function


    ''' <summary>Returns the "default" TAcctID for the given ClientID.</summary>
    ''' <remarks>This is used during column transformation </remarks>
    Public Function TAcctID(ByVal iClientID As Int32) As Int32
        ' Returns the client's default TAcctID, calling the stored procedure only on the first
        ' request per ClientID for this Column. A failed call leaves 0, and that 0 is cached too,
        ' so later calls for the same client also get 0 without querying again. Example: the first
        ' call for client 42 runs the procedure and stores the answer; the next call for 42 is
        ' answered from mARTAccts.
        Dim sSQL As String = ""
        If mARTAccts Is Nothing Then
            mARTAccts = New List(Of ClientTAcct)
        End If

        ' Find returns Nothing when no cached entry has this ClientID, which triggers the query.
        Dim c As ClientTAcct = mARTAccts.Find(Function(x) x.ClientID = iClientID)
        If c Is Nothing Then
            Dim t As New ClientTAcct
            t.ClientID = iClientID
            sSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(t.ClientID, 0)
            Dim defTAcct As Integer = 0
            If Globals.DT.SelectScalarInteger(sSQL, defTAcct) Then
                t.TacctID = defTAcct
            End If
            mARTAccts.Add(t)
            Return t.TacctID
        Else
            Return c.TacctID
        End If
    End Function

    ''' <summary>
    ''' Returns the data of the source columns (or their transform) for display.
    ''' </summary>
    Public Function GetDisplayDataForThisColumn(ByVal dr As DataRow) As String
        ' Assembles the raw text the same way as GetDataForThisColumn but does no combo lookup and
        ' makes no change to dr, so the user sees imported text rather than an ID. A source column
        ' missing from the row's table falls back to the cell named after this column's display
        ' name; if that is missing too, the exception returns an empty string.
        Dim dataoutput As String = ""

        Try

            If Not mSourceCols Is Nothing AndAlso mSourceCols.Count <> 0 Then
                If Not mTransforms Is Nothing Then
                    If mTransforms.Count <> 0 Then
                        dataoutput = ProcessTransform(dr)
                    Else
                        Dim sc As Column
                        For Each sc In mSourceCols
                            If dr.Table.Columns.Contains(sc.SystemColName) Then
                                dataoutput &= sNull(dr(sc.SystemColName), 0)
                            Else
                                dataoutput &= sNull(dr(Me.DisplayColumnName), 0)
                            End If
                        Next
                    End If
                Else
                    Dim sc As Column
                    For Each sc In mSourceCols
                        If dr.Table.Columns.Contains(sc.SystemColName) Then
                            dataoutput &= sNull(dr(sc.SystemColName), 0)
                        Else
                            dataoutput &= sNull(dr(Me.DisplayColumnName), 0)
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Return ""
        End Try
        Return dataoutput.Trim

    End Function

    ''' <summary>
    ''' Runs every Transform in order against a row value and tags each result sourceName_Output.
    ''' With TransformCompleteOutput empty or set to output in any case, the last transform's result
    ''' is returned; any other value is a template in which each tag is replaced by its result.
    ''' Example: template ColA_Output/ColB_Output with results 12 and X gives 12/X. Any exception
    ''' returns an empty string.
    ''' </summary>
    Private Function ProcessTransform(ByVal dr As DataRow) As String
        Dim dataoutput As String = ""
        Try

            Dim al As New ArrayList
            Dim t As Transform
            For Each t In mTransforms
                Dim destName As String = ""
                Dim sourceName As String = ""
                ' A transform without its own SourceCol reads the first SourceCols entry; with no
                ' source columns the name stays empty and the fallback below applies.
                If t.SourceCol Is Nothing Then
                    If Not SourceCols Is Nothing AndAlso SourceCols.Count <> 0 Then
                        sourceName = CType(SourceCols(0), Column).SystemColName
                    End If
                Else
                    sourceName = t.SourceCol.SystemColName
                End If
                ' A column not found in the row's table is replaced by the table's first column,
                ' so each transform still receives a value.
                If Not dr.Table.Columns.Contains(sourceName) AndAlso dr.Table.Columns.Count > 0 Then
                    sourceName = dr.Table.Columns(0).ColumnName
                End If
                destName = t.ProcessThroughTransform(sNull(dr(sourceName), 0))
                ' Two transforms on the same source get the same tag, so in template mode the
                ' first Replace uses up every occurrence of it.
                al.Add(New TransformOutput(sourceName & "_Output", destName))
            Next

            'If there is a complete output override with this then we do only the output Substring expression

            If mTransformCompleteOutput <> "" Then
                ' Template mode starts from the template text itself, so a template containing no
                ' tags is returned unchanged.
                dataoutput = mTransformCompleteOutput
                Dim ok As TransformOutput
                For Each ok In al
                    If mTransformCompleteOutput.Trim.ToLower = "output" Then
                        dataoutput = ok.Result
                    Else
                        dataoutput = dataoutput.Replace(ok.OutputName, ok.Result)
                    End If
                Next
            Else
                Dim result As TransformOutput
                For Each result In al
                    ' Each pass overwrites the output, leaving the last transform's result.
                    dataoutput = result.Result
                Next
            End If


        Catch ex As Exception
            Return ""
        End Try

        Return dataoutput
    End Function

    ''' <summary>
    ''' Orders hidden columns before visible ones, then visible columns by ascending DisplayOrder;
    ''' two hidden columns compare equal whatever their order. Example: visible columns with orders
    ''' 2 and 5 sort 2 first, and a hidden column sorts ahead of both. An argument that is Nothing
    ''' or not a Column raises inside the Try and returns 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Try
            Dim c As Column
            c = CType(obj, Column)
            If c.IsHidden And Me.IsHidden Then
                Return 0
            ElseIf c.IsHidden Then
                Return 1
            ElseIf Me.IsHidden Then
                Return -1
            ElseIf c.DisplayOrder > Me.DisplayOrder Then
                Return -1
            ElseIf c.DisplayOrder < Me.DisplayOrder Then
                Return 1
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Cache entry pairing a ClientID with its default TAcctID; both start at 0, so an entry whose
    ''' query failed reports 0.
    ''' </summary>
    Private Class ClientTAcct

        Dim _TacctID As Int32 = 0
        Public Property TacctID() As Int32
            Get
                Return _TacctID
            End Get
            Set(ByVal value As Int32)
                _TacctID = value
            End Set
        End Property
        Dim _ClientID As Int32 = 0
        Public Property ClientID() As Int32
            Get
                Return _ClientID
            End Get
            Set(ByVal value As Int32)
                _ClientID = value
            End Set
        End Property

    End Class


End Class
