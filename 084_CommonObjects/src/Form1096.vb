' Renders filer details, contact lines, totals and the Box 6 form-type mark of a 1096 form onto a
' bitmap. Callers set the text and number properties, TaxYear and DocType, then read kc, which
' redraws the whole image from the current fields on every read. TaxYear picks the layout: from
' FirstTaxYearWithSeparateAddressFields onward, DrawFilerBlock2026 draws separate room, city,
' state, country and ZIP fields. Earlier years draw FilersName, StreetAddress and CSZ as three
' lines. The year also moves the Box 6 mark positions returned by Box6CheckboxX.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Imports System.Data.OleDb
Imports AlmeVo

Public Class Form1096

    Private mBMP1096 As Bitmap

    ''' <summary>
    ''' Alignment marks both Box 6 positions with M and N instead of an X. None matches no Box 6
    ''' case, so nothing is drawn there. NEC is the same value as F1099Nec, so both mark the NEC
    ''' position.
    ''' </summary>
    Public Enum TypeOfForm
        Alignment = 0
        F1099Nec = 1
        F1099Misc = 2
        ' Names the 005 (Caliber) files use.
        None = 3
        NEC = F1099Nec
    End Enum

    Public Sub New()
    End Sub

#Region "Properties"

    ''' <summary>
    ''' TaxYear values at or above this switch both the filer address layout and the Box 6 mark
    ''' positions.
    ''' </summary>
    Public Const FirstTaxYearWithSeparateAddressFields As Integer = 2026
    ''' <summary>
    ''' One vertical position serves every Box 6 mark; only the horizontal position depends on year
    ''' and form type.
    ''' </summary>
    Public Const Box6CheckboxY As Integer = 1327

    Private Const Box6MiscX2025 As Integer = 330
    Private Const Box6NecX2025 As Integer = 460
    Private Const Box6MiscX2026 As Integer = 590
    Private Const Box6NecX2026 As Integer = 720

    ''' <summary>
    ''' Bitmap resolution in dots per inch, which sets how large point-sized fonts render in pixels:
    ''' an 8.25-point font at 304 dpi spans about 35 pixels.
    ''' </summary>
    Dim res As Integer = 304
    ''' <summary>
    ''' Defaults to 2026, so the separate-field layout applies unless TaxYear is set lower.
    ''' </summary>
    Private mTaxYear As Integer = 2026

    Private mFilersName As String = ""
    Private mStreetAddress As String = ""
    Private mCSZ As String = ""
    Private mRoomOrSuite As String = ""
    Private mCity As String = ""
    Private mState As String = ""
    Private mCountry As String = ""
    Private mZip As String = ""
    Private mNameOfPersonToContact As String = ""
    Private mPhone As String = ""
    Private mEmail As String = ""
    Private mFax As String = ""
    Private mFederalTaxID As String = ""
    Private mTotalNumberOfForms As Integer = 0
    Private mTotalAmount As Decimal = 0

    Private m1096Font As New Font("Tahoma", 8.25, FontStyle.Regular)
    ''' <summary>
    ''' Replaces mBMP1096 with a new canvas and draws every field at fixed pixel positions, so all
    ''' coordinates here assume the 3300 by 1650 size at res dpi.
    ''' </summary>
    Private Sub Draw1096()
        mBMP1096 = New Bitmap(3300, 1650)
        mBMP1096.SetResolution(res, res)
        Dim _Size As SizeF
        If mBMP1096 Is Nothing = False Then
            Dim g As Graphics = Graphics.FromImage(mBMP1096)
            g.FillRectangle(Brushes.Transparent, 0, 0, mBMP1096.Width, mBMP1096.Height)

            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
            ' Filer's Name
            If UsesSeparateAddressFields Then
                DrawFilerBlock2026(g)
            Else
                ' Each older-layout line is measured against a 1150 by 100 limit and drawn in a
                ' rectangle of the measured size plus 4 pixels of width, so text longer than the
                ' limit wraps inside that rectangle.
                _Size = g.MeasureString(mFilersName, m1096Font, New Size(1150, 100), StringFormat.GenericDefault)
                _Size.Width += 4
                g.DrawString(mFilersName, m1096Font, Brushes.Black, New Rectangle(140, 340, _Size.Width, _Size.Height))


                ' Street Address
                _Size = g.MeasureString(mStreetAddress, m1096Font, New Size(1150, 100), StringFormat.GenericDefault)
                _Size.Width += 4
                g.DrawString(mStreetAddress, m1096Font, Brushes.Black, New Rectangle(140, 490, _Size.Width, _Size.Height))


                ' City, ST ZIP
                _Size = g.MeasureString(mCSZ, m1096Font, New Size(1150, 100), StringFormat.GenericDefault)
                _Size.Width += 4
                g.DrawString(mCSZ, m1096Font, Brushes.Black, New Rectangle(140, 640, _Size.Width, _Size.Height))
            End If


            '   Person to contact
            _Size = g.MeasureString(mNameOfPersonToContact, m1096Font, New Size(700, 100), StringFormat.GenericDefault)
            _Size.Width += 4
            ' The contact name and email use a narrower 700-pixel limit than the filer lines and
            ' are drawn for every tax year.
            g.DrawString(mNameOfPersonToContact, m1096Font, Brushes.Black, New Rectangle(100, 740, _Size.Width, _Size.Height))

            ' Person to contact email
            _Size = g.MeasureString(mEmail, m1096Font, New Size(700, 100), StringFormat.GenericDefault)
            _Size.Width += 4
            g.DrawString(mEmail, m1096Font, Brushes.Black, New Rectangle(100, 840, _Size.Width, _Size.Height))

            '   Phone Number
            Dim oPhone As String = mPhone.Replace("-", "").Replace("(", "").Replace(")", "")
            Dim AreaCode As String = ""
            Dim AreaCodeless As String = ""

            ' Dashes and parentheses are stripped first, and only a result of exactly 10
            ' characters is split into an area code and a dashed 3-4 number. For example,
            ' 312-555-0199 becomes 3125550199 and is drawn as 312 and 555-0199. By contrast, (312)
            ' 555-0199 keeps its space, has 11 characters, and is drawn whole in the number
            ' position with no area code.
            If oPhone.ToCharArray.Count = 10 Then
                AreaCode = oPhone.Substring(0, 3)
                AreaCodeless = oPhone.Substring(3, 3) & "-" & oPhone.Substring(6, 4)
            Else
                AreaCodeless = mPhone
            End If
            If Not AreaCode = "" Then
                g.DrawString(AreaCode, m1096Font, Brushes.Black, 903, 740)
            End If
            g.DrawString(AreaCodeless, m1096Font, Brushes.Black, 1020, 740)

            ' The fax goes on the email row at the same x positions as the phone, and only when
            ' Fax is not empty, whereas the phone is always drawn.
            If Not mFax = "" Then
                '   Fax
                oPhone = mFax.Replace("-", "").Replace("(", "").Replace(")", "")
                AreaCode = ""
                AreaCodeless = ""

                If oPhone.ToCharArray.Count = 10 Then
                    AreaCode = oPhone.Substring(0, 3)
                    AreaCodeless = oPhone.Substring(3, 3) & "-" & oPhone.Substring(6, 4)
                Else
                    AreaCodeless = mFax
                End If
                If Not AreaCode = "" Then
                    g.DrawString(AreaCode, m1096Font, Brushes.Black, 903, 840)
                End If
                g.DrawString(AreaCodeless, m1096Font, Brushes.Black, 1020, 840)

            End If

            '   Federal Tax num
            g.DrawString(mFederalTaxID, m1096Font, Brushes.Black, 120, 940)

            '   Total Forms
            g.DrawString(mTotalNumberOfForms, m1096Font, Brushes.Black, 1040, 940)

            '   Total Amount
            g.DrawString(FormatNumber(mTotalAmount, 2), m1096Font, Brushes.Black, 1750, 940)

            'check box bottom left
            Dim miscCheckboxX As Integer = Box6CheckboxX(mTaxYear, TypeOfForm.F1099Misc)
            Dim necCheckboxX As Integer = Box6CheckboxX(mTaxYear, TypeOfForm.F1099Nec)
            Using checkboxFont As New Font("Tahoma", 8.25, FontStyle.Bold)
                Select Case mDocType
                    Case TypeOfForm.F1099Nec
                        g.DrawString("X", checkboxFont, Brushes.Black, necCheckboxX, Box6CheckboxY)
                    Case TypeOfForm.F1099Misc
                        g.DrawString("X", checkboxFont, Brushes.Black, miscCheckboxX, Box6CheckboxY)
                    Case TypeOfForm.Alignment
                        g.DrawString("M", checkboxFont, Brushes.Black, miscCheckboxX, Box6CheckboxY)
                        g.DrawString("N", checkboxFont, Brushes.Black, necCheckboxX, Box6CheckboxY)
                End Select
            End Using
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws the separate-field filer block in the same x 140 column as the older layout. Room or
    ''' suite and ZIP sit in a right-hand column at x 1043, and country sits beside state on one
    ''' row.
    ''' </summary>
    Private Sub DrawFilerBlock2026(ByVal g As Graphics)
        DrawField(g, mFilersName, 140, 340, 1230)
        DrawField(g, mStreetAddress, 140, 442, 870)
        DrawField(g, mRoomOrSuite, 1043, 442, Box6MiscX2025)
        DrawField(g, mCity, 140, 542, 1230)
        DrawField(g, mState, 140, 640, 455)
        DrawField(g, mCountry, 625, 640, 385)
        DrawField(g, mZip, 1043, 640, Box6MiscX2025)
    End Sub

    ''' <summary>
    ''' Skips blank or whitespace values and draws the trimmed text on one line within maxWidth in a
    ''' 50-pixel-tall rectangle. Long text is cut at the last fitting character instead of wrapping
    ''' into the next field.
    ''' </summary>
    Private Sub DrawField(ByVal g As Graphics, ByVal value As String, ByVal x As Integer, ByVal y As Integer, ByVal maxWidth As Integer)
        If String.IsNullOrWhiteSpace(value) Then Exit Sub
        Using format As New StringFormat(StringFormat.GenericDefault)
            format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
            format.Trimming = StringTrimming.Character
            g.DrawString(value.Trim(), m1096Font, Brushes.Black, New RectangleF(x, y, maxWidth, 50), format)
        End Using
    End Sub

    ''' <summary>
    ''' Returns the x pixel for the Box 6 mark. For NEC it is 460 before
    ''' FirstTaxYearWithSeparateAddressFields and 720 from then on; for MISC it is 330 and then 590.
    ''' Any other form type, including Alignment and None, throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function Box6CheckboxX(taxYear As Integer, docType As TypeOfForm) As Integer
        Dim useSeparateAddressLayout As Boolean = taxYear >= FirstTaxYearWithSeparateAddressFields
        Select Case docType
            Case TypeOfForm.F1099Nec
                Return If(useSeparateAddressLayout, Box6NecX2026, Box6NecX2025)
            Case TypeOfForm.F1099Misc
                Return If(useSeparateAddressLayout, Box6MiscX2026, Box6MiscX2025)
            Case Else
                Throw New ArgumentOutOfRangeException(NameOf(docType), docType, "Box 6 only supports 1099-MISC and 1099-NEC.")
        End Select
    End Function

    ''' <summary>
    ''' True from FirstTaxYearWithSeparateAddressFields on; then RoomOrSuite, City, State, Country
    ''' and Zip are drawn and CSZ is ignored. Earlier years draw CSZ and ignore those fields.
    ''' </summary>
    Public ReadOnly Property UsesSeparateAddressFields() As Boolean
        Get
            Return mTaxYear >= FirstTaxYearWithSeparateAddressFields
        End Get
    End Property

    Public Property TaxYear() As Integer
        Get
            Return mTaxYear
        End Get
        Set(ByVal value As Integer)
            mTaxYear = value
        End Set
    End Property

    Public Property RoomOrSuite() As String
        Get
            Return mRoomOrSuite
        End Get
        Set(ByVal value As String)
            mRoomOrSuite = value
        End Set
    End Property

    Public Property City() As String
        Get
            Return mCity
        End Get
        Set(ByVal value As String)
            mCity = value
        End Set
    End Property

    Public Property State() As String
        Get
            Return mState
        End Get
        Set(ByVal value As String)
            mState = value
        End Set
    End Property

    Public Property Country() As String
        Get
            Return mCountry
        End Get
        Set(ByVal value As String)
            mCountry = value
        End Set
    End Property

    Public Property Zip() As String
        Get
            Return mZip
        End Get
        Set(ByVal value As String)
            mZip = value
        End Set
    End Property

    ''' <summary>
    ''' Reading redraws from the current fields and returns a new bitmap each time, so a bitmap
    ''' assigned through the setter is replaced on the next read.
    ''' </summary>
    Public Property kc() As Bitmap
        Get
            Draw1096()
            Return mBMP1096
        End Get
        Set(ByVal value As Bitmap)
            mBMP1096 = value
        End Set
    End Property

    Public Property FilersName() As String
        Get
            Return mFilersName
        End Get
        Set(ByVal value As String)
            mFilersName = value
        End Set
    End Property

    Public Property StreetAddress() As String
        Get
            Return mStreetAddress
        End Get
        Set(ByVal value As String)
            mStreetAddress = value
        End Set
    End Property

    Public Property CSZ() As String
        Get
            Return mCSZ
        End Get
        Set(ByVal value As String)
            mCSZ = value
        End Set
    End Property

    Public Property NameOfPersonToContact() As String
        Get
            Return mNameOfPersonToContact
        End Get
        Set(ByVal value As String)
            mNameOfPersonToContact = value
        End Set
    End Property

    Public Property Phone() As String
        Get
            Return mPhone
        End Get
        Set(ByVal value As String)
            mPhone = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return mEmail
        End Get
        Set(ByVal value As String)
            mEmail = value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return mFax
        End Get
        Set(ByVal value As String)
            mFax = value
        End Set
    End Property


    Public Property FederalTaxID() As String
        Get
            Return mFederalTaxID
        End Get
        Set(ByVal value As String)
            mFederalTaxID = value
        End Set
    End Property

    Public Property TotalAmount() As Decimal
        Get
            Return mTotalAmount
        End Get
        Set(ByVal value As Decimal)
            mTotalAmount = value
        End Set
    End Property

    Public Property TotalNumberOfForms() As Integer
        Get
            Return mTotalNumberOfForms
        End Get
        Set(ByVal value As Integer)
            mTotalNumberOfForms = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Alignment, so a form whose DocType is never set gets M and N in both Box 6
    ''' positions.
    ''' </summary>
    Private mDocType As TypeOfForm = TypeOfForm.Alignment
    Public Property DocType() As TypeOfForm
        Get
            Return mDocType
        End Get
        Set(ByVal value As TypeOfForm)
            mDocType = value
        End Set
    End Property

    Private mPrinted As Boolean = False
    Public Property Printed() As Boolean
        Get
            Return mPrinted
        End Get
        Set(ByVal value As Boolean)
            mPrinted = value
        End Set
    End Property


#End Region

End Class
