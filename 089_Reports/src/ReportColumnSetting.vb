' Holds the text style of one report section (font, colour, emphasis and alignment) for a report
' column. It loads that style from a database row and writes it back through a stored procedure.
' The colour is kept twice: as a "#RRGGBB" string for storage and as a Color. The FontColor and
' FriendlyColor setters each refresh the other, so both should be changed only through those
' properties. Save builds its parameters from the current fields through LoadDBParams and hands
' them to DT.ExecuteSP.
Imports AlmeVo
Public Class ReportColumnSetting
    ''' <summary>
    ''' Values are stored as integers in SettingColumnType, and the aliases share numbers with other
    ''' members, so a value read back as 0 or 3 cannot show which name was used.
    ''' </summary>
    Public Enum ReportSectionTypes

        TitleArea = 0
        ColumnHeader
        ColumnData
        ColumnTotal
        ' The names the options form and the style builder give these sections: the td.header
        ' rule the builder writes for AllSection styles the title rows.
        ColumnTotals = ColumnTotal
        AllSection = TitleArea

    End Enum
    ''' <summary>
    ''' Filled from the row's ID column; LoadDBParams does not pass it.
    ''' </summary>
    Private mID As Integer = 0
    Private mSectionType As ReportSectionTypes
    Private mFontName As String = "arial"
    Private mFontSize As Integer = 8
    Private mFontColor As String = "#000000"
    Private mFriendlyColor As System.Drawing.Color = System.Drawing.Color.Black
    Private mBold As Boolean = False
    Private mItalic As Boolean = False
    Private mUnderline1 As Boolean = False
    Private mOverline As Boolean = False
    Private mTextAlign As String = "Column Default"
    Private mURDColumnID As Integer = 0
    Private mParentURDID As Integer = 0

    Public Sub New(rs As ReportSectionTypes)
        mSectionType = rs
        ' Set through the property rather than the field so that mFriendlyColor is derived from
        ' the same string.
        FontColor = "#000000"
    End Sub
    Public Sub New(dr As DataRow)
        mID = iNull(dr("ID"), 0, True)
        mURDColumnID = iNull(dr("URDColumnID"), 0, True)
        mParentURDID = iNull(dr("ParentURDID"), 0, True)
        ' The integer is converted straight to the enum, so a number outside 0 to 3 is kept as it
        ' is without an error.
        mSectionType = iNull(dr("SettingColumnType"), 0, True)
        mFontSize = iNull(dr("Fontsize"), 0, True)
        mFontName = sNull(dr("FontName"), 0, True)
        ' Going through FontColor also fills mFriendlyColor, so the stored text must be "#" plus
        ' six hex digits, or Substring or Parse throws out of this constructor.
        FontColor = sNull(dr("FontColor"), 0, True)
        mBold = bNull(dr("Bold"), 0, True)
        mItalic = bNull(dr("Italic"), 0, True)
        mUnderline1 = bNull(dr("Underline"), 0, True)
        ' Rows from tables without an Overline column leave it False, so such result sets still
        ' load.
        If dr.Table.Columns.Contains("Overline") Then mOverline = bNull(dr("Overline"), 0, True)
        mTextAlign = sNull(dr("TextAlign"), 0, True)
    End Sub
    Public Property ReportSectionType As ReportSectionTypes
        Get
            Return mSectionType
        End Get
        Set(value As ReportSectionTypes)
            mSectionType = value
        End Set
    End Property
    Public Property FontName As String
        Get
            Return mFontName
        End Get
        Set(value As String)
            mFontName = value
        End Set
    End Property
    Public Property FontSize As Integer
        Get
            Return mFontSize
        End Get
        Set(value As Integer)
            mFontSize = value
        End Set
    End Property
    Public Property FontColor As String
        Get
            Return mFontColor
        End Get
        Set(value As String)
            mFontColor = value
            'convert mFontColor to friendlycolor
            Dim r As Integer = Integer.Parse(mFontColor.Substring(1, 2), Globalization.NumberStyles.HexNumber)
            Dim g As Integer = Integer.Parse(mFontColor.Substring(3, 2), Globalization.NumberStyles.HexNumber)
            Dim b As Integer = Integer.Parse(mFontColor.Substring(5, 2), Globalization.NumberStyles.HexNumber)
            mFriendlyColor = Color.FromArgb(255, r, g, b)

        End Set
    End Property
    Public Property Bold As Boolean
        Get
            Return mBold
        End Get
        Set(value As Boolean)
            mBold = value
        End Set
    End Property
    Public Property Italic As Boolean
        Get
            Return mItalic
        End Get
        Set(value As Boolean)
            mItalic = value
        End Set
    End Property
    Public Property Underline1 As Boolean
        Get
            Return mUnderline1
        End Get
        Set(value As Boolean)
            mUnderline1 = value
        End Set
    End Property
    Public Property Overline As Boolean
        Get
            Return mOverline
        End Get
        Set(value As Boolean)
            mOverline = value
        End Set
    End Property
    ''' <summary>
    ''' The overline declaration, "" without Overline. With Underline1 too it names both, as it
    ''' follows the underline declaration and a later text-decoration replaces an earlier one.
    ''' </summary>
    Public ReadOnly Property OverlineStyle As String
        Get
            If Not Overline Then Return ""
            Return If(Underline1, "text-decoration:underline overline;", "text-decoration:overline;")
        End Get
    End Property
    Public Property TextAlignment As String
        Get
            Return mTextAlign
        End Get
        Set(value As String)
            mTextAlign = value
        End Set
    End Property
    Public Property FriendlyColor As System.Drawing.Color
        Get
            Return mFriendlyColor
        End Get
        Set(value As System.Drawing.Color)
            mFriendlyColor = value
            ' Hex drops leading zeros, so each part is padded to two digits: R=10, G=255 and B=0
            ' give "A", "FF" and "0", which become "#0AFF00". The Color's alpha is not kept in the
            ' string.
            Dim r As String = Hex(mFriendlyColor.R).ToString
            Dim g As String = Hex(mFriendlyColor.G).ToString
            Dim b As String = Hex(mFriendlyColor.B).ToString
            If r.Length = 1 Then r = "0" & r
            If g.Length = 1 Then g = "0" & g
            If b.Length = 1 Then b = "0" & b
            mFontColor = "#" & r & g & b
        End Set
    End Property
    Public Property URDColumnID As Integer
        Get
            Return mURDColumnID
        End Get
        Set(value As Integer)
            mURDColumnID = value
        End Set
    End Property
    Public Property ParentURDID As Integer
        Get
            Return mParentURDID
        End Get
        Set(value As Integer)
            mParentURDID = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when ExecuteSP succeeds. On a False result erMsg holds whatever ExecuteSP
    ''' left there, and any exception's message is copied into it.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim myParams() As OleDb.OleDbParameter = Nothing
            myParams = LoadDBParams()
            If Not DT.ExecuteSP("SaveURDColumnSetting", myParams, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim myParams As New ArrayList
        ' OleDb binds parameters by position, so this order has to match SaveURDColumnSetting's
        ' parameter list. The section type goes as its enum number, and FontColor's size of 7 fits
        ' "#RRGGBB".
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mURDColumnID, "@URDColumnID", ParameterDirection.Input, 0))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mParentURDID, "@ParentURDID", ParameterDirection.Input, 0))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mSectionType, "@SettingColumnType", ParameterDirection.Input, 0))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mFontSize, "@FontSize", ParameterDirection.Input, 0))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFontName, "@FontName", ParameterDirection.Input, 50))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFontColor, "@FontColor", ParameterDirection.Input, 7))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mTextAlign, "@TextAlign", ParameterDirection.Input, 50))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mBold, "@Bold", ParameterDirection.Input, 0))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mItalic, "@Italic", ParameterDirection.Input, 0))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUnderline1, "@Underline", ParameterDirection.Input, 0))
        myParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOverline, "@Overline", ParameterDirection.Input, 0))

        ' ToArray with the element type yields an OleDbParameter array rather than an Object
        ' array, which matches the declared return type.
        Return myParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function

End Class
