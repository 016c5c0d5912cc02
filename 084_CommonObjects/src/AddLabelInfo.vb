' Holds one mailing-label record and renders it as text. The DataRow constructor fills the fields
' from whichever columns the row's table has, choosing a display name by fallback and swapping in
' the unit address when asked to or when the row needs it. Three output paths read those fields: a
' fixed pipe-delimited string, a single data line built from a template, and a multi-line label
' whose lines are pruned around empty fields before substitution.
Imports AlmeVo.xNullFunctions

Public Class AddLabelInfo
    ''' <summary>
    ''' Unlike the other fields this one starts as Nothing, so it is Nothing after the parameterless
    ''' constructor; GetTextString appends "" before trimming, and the resident check tests IsNot
    ''' Nothing, for that reason.
    ''' </summary>
    Private mDisplayName As String
    Private mAddress1 As String = ""
    Private mAddress2 As String = ""
    Private mCity As String = ""
    Private mState As String = ""
    Private mZip As String = ""
    Private mUnitNumber As String = ""
    Private mLotNumber As String = ""
    Private mCountry As String = ""
    Private mParcelNumber As String = ""
    Private mAccountNumber As String = ""
    Private mTitle As String = ""
    Private mGroupName As String = ""
    Private mLastName As String = ""
    Private mClientCode As String = ""
    Private mInCareOf As String = ""

    Property DisplayName As String
        Get
            Return mDisplayName
        End Get
        Set(ByVal value As String)
            mDisplayName = value
        End Set
    End Property
    Property LastName As String
        Get
            Return mLastName
        End Get
        Set(ByVal value As String)
            mLastName = value
        End Set
    End Property
    Property Address1 As String
        Get
            Return mAddress1
        End Get
        Set(ByVal value As String)
            mAddress1 = value
        End Set
    End Property
    Property Address2 As String
        Get
            Return mAddress2
        End Get
        Set(ByVal value As String)
            mAddress2 = value
        End Set
    End Property
    Property City As String
        Get
            Return mCity
        End Get
        Set(ByVal value As String)
            mCity = value
        End Set
    End Property
    Property State As String
        Get
            Return mState
        End Get
        Set(ByVal value As String)
            mState = value
        End Set
    End Property
    Property Zip As String
        Get
            Return mZip
        End Get
        Set(ByVal value As String)
            mZip = value
        End Set
    End Property
    Property UnitNumber As String
        Get
            Return mUnitNumber
        End Get
        Set(ByVal value As String)
            mUnitNumber = value
        End Set
    End Property
    Property LotNumber As String
        Get
            Return mLotNumber
        End Get
        Set(ByVal value As String)
            mLotNumber = value
        End Set
    End Property
    Property Country As String
        Get
            Return mCountry
        End Get
        Set(ByVal value As String)
            mCountry = value
        End Set
    End Property
    Property ParcelNumber As String
        Get
            Return mParcelNumber
        End Get
        Set(ByVal value As String)
            mParcelNumber = value
        End Set
    End Property
    Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal value As String)
            mAccountNumber = value
        End Set
    End Property
    Property Title As String
        Get
            Return mTitle
        End Get
        Set(ByVal value As String)
            mTitle = value
        End Set
    End Property
    Property GroupName As String
        Get
            Return mGroupName
        End Get
        Set(ByVal value As String)
            mGroupName = value
        End Set
    End Property
    Property ClientCode As String
        Get
            Return mClientCode
        End Get
        Set(ByVal value As String)
            mClientCode = value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the value as given, while the DataRow constructor adds the "c/o " prefix
    ''' itself, so callers setting this directly must supply any prefix.
    ''' </summary>
    Property InCareOf As String
        Get
            Return mInCareOf
        End Get
        Set(ByVal value As String)
            mInCareOf = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves every text field blank except DisplayName, which stays Nothing until set.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Each field is read only when its column exists in the row's table, so absent columns leave
    ''' the blank defaults in place; values go through sNull before use.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal bForceUnitAddress As Boolean)
        If dr.Table.Columns.Contains("DisplayName") Then mDisplayName = sNull(dr.Item("DisplayName"), 0, True)
        If dr.Table.Columns.Contains("LastName") Then mLastName = sNull(dr.Item("LastName"), 0, True)
        ' Display name falls back in order: DisplayName, then FirstName1 plus LastName1 joined by
        ' a space and trimmed, then Entity when non-empty, then Name. Title is not read until
        ' further down, so mTitle is still blank here.
        If mDisplayName = "" And mTitle = "" AndAlso dr.Table.Columns.Contains("FirstName1") Then mDisplayName = (sNull(dr.Item("FirstName1"), 0, True) & " " & sNull(dr.Item("LastName1"), 0, True)).Trim
        If mDisplayName = "" And dr.Table.Columns.Contains("Entity") AndAlso sNull(dr.Item("Entity"), 0, True) <> "" Then mDisplayName = sNull(dr.Item("Entity"), 0, True).Trim
        If mDisplayName = "" And dr.Table.Columns.Contains("Name") Then mDisplayName = sNull(dr.Item("Name"), 0, True).Trim
        If Not bForceUnitAddress Then
            ' A display name of "resident", trimmed and in any case, switches the label to the
            ' unit address even when the caller passed False.
            If mDisplayName IsNot Nothing AndAlso mDisplayName <> "" AndAlso mDisplayName.Trim.ToLower = "resident" Then bForceUnitAddress = True
        End If
        If dr.Table.Columns.Contains("Address1") Then mAddress1 = sNull(dr.Item("Address1"), 0, True)
        If dr.Table.Columns.Contains("Address2") Then mAddress2 = sNull(dr.Item("Address2"), 0, True)
        If dr.Table.Columns.Contains("City") Then mCity = sNull(dr.Item("City"), 0, True)
        If dr.Table.Columns.Contains("State") Then mState = sNull(dr.Item("State"), 0, True)
        If dr.Table.Columns.Contains("ZipCode") Then mZip = sNull(dr.Item("ZipCode"), 0, True)
        If dr.Table.Columns.Contains("UnitNumber") Then mUnitNumber = sNull(dr.Item("UnitNumber"), 0, True)
        If dr.Table.Columns.Contains("Country") Then mCountry = sNull(dr.Item("Country"), 0, True)
        ' And binds tighter than Or, so this is (blank Address1 and a UnitAddress1 column) or a
        ' forced unit address. Only fields whose Unit columns exist are overwritten; the rest keep
        ' the mailing values just read.
        If mAddress1.Trim = "" And dr.Table.Columns.Contains("UnitAddress1") Or bForceUnitAddress Then
            If dr.Table.Columns.Contains("UnitAddress1") Then mAddress1 = sNull(dr.Item("UnitAddress1"), 0, True)
            If dr.Table.Columns.Contains("UnitAddress2") Then mAddress2 = sNull(dr.Item("UnitAddress2"), 0, True)
            If dr.Table.Columns.Contains("UnitCity") Then mCity = sNull(dr.Item("UnitCity"), 0, True)
            If dr.Table.Columns.Contains("UnitState") Then mState = sNull(dr.Item("UnitState"), 0, True)
            If dr.Table.Columns.Contains("UnitZipCode") Then mZip = sNull(dr.Item("UnitZipCode"), 0, True)
            If dr.Table.Columns.Contains("UnitUnitNumber") Then mUnitNumber = sNull(dr.Item("UnitUnitNumber"), 0, True)
            If dr.Table.Columns.Contains("UnitCountry") Then mCountry = sNull(dr.Item("UnitCountry"), 0, True)
        End If
        If dr.Table.Columns.Contains("Title") Then mTitle = sNull(dr.Item("Title"), 0, True)
        If dr.Table.Columns.Contains("GroupName") Then mGroupName = sNull(dr.Item("GroupName"), 0, True)
        If dr.Table.Columns.Contains("LotNumber") Then mLotNumber = sNull(dr.Item("LotNumber"), 0, True)
        If dr.Table.Columns.Contains("ParcelNumber") Then mParcelNumber = sNull(dr.Item("ParcelNumber"), 0, True)
        If dr.Table.Columns.Contains("AccountNumber") Then mAccountNumber = sNull(dr.Item("AccountNumber"), 0, True)
        If dr.Table.Columns.Contains("ClientCode") Then mClientCode = sNull(dr.Item("ClientCode"), 0, True)
        ' A non-empty value gets the "c/o " prefix, so "Jane Smith" is stored as "c/o Jane Smith";
        ' an empty value stays empty.
        If dr.Table.Columns.Contains("InCareOf") Then mInCareOf = IIf(sNull(dr.Item("InCareOf"), 0, True) <> "", "c/o ", "") & sNull(dr.Item("InCareOf"), 0, True)
    End Sub

    ''' <summary>
    ''' Returns six pipe-separated parts: trimmed name, Address1 with the unit appended after a
    ''' comma, Address2, City, State, Zip; Country is not included. For example, Address1 "12 Oak
    ''' St" with unit "4B" gives "12 Oak St, 4B".
    ''' </summary>
    Public Function GetTextString()
        Return (mDisplayName & "").Trim & "|" & mAddress1 & IIf(mUnitNumber = "", "", ", " & mUnitNumber) & "|" & _
          mAddress2 & "|" & mCity & "|" & mState & "|" & mZip
    End Function
    ''' <summary>
    ''' Fills the template lblSet.DataLine with field values and returns it as one physical line.
    ''' </summary>
    Public Function GetTextLine(ByVal lblSet As LabelSetting) As String
        Dim sLine As String = lblSet.DataLine
        Dim strCountry As String = ""
        ' Country depends on the label setting: Always uses it as stored, NotUSA blanks it when it
        ' is "usa" or "united states" in any case, and None always blanks it.
        Select Case lblSet.CountryOption
            Case LabelSetting.CountryOptions.Always
                strCountry = mCountry
            Case LabelSetting.CountryOptions.NotUSA
                If Not mCountry.ToLower = "usa" And Not mCountry.ToLower = "united states" Then
                    strCountry = mCountry
                Else
                    strCountry = ""

                End If
            Case LabelSetting.CountryOptions.None
                strCountry = ""
        End Select
        ' Tokens are replaced one after another, so text inserted by an earlier replacement that
        ' happens to contain a later token is substituted as well.
        sLine = sLine.Replace("[AccountNumber]", mAccountNumber)
        sLine = sLine.Replace("[Address1]", mAddress1)
        sLine = sLine.Replace("[Address2]", mAddress2)
        sLine = sLine.Replace("[City]", mCity)
        sLine = sLine.Replace("[DisplayName]", mDisplayName)
        sLine = sLine.Replace("[State]", mState)
        sLine = sLine.Replace("[ZipCode]", mZip)
        sLine = sLine.Replace("[Country]", strCountry)
        sLine = sLine.Replace("[UnitNumber]", mUnitNumber)
        sLine = sLine.Replace("[LotNumber]", mLotNumber)
        sLine = sLine.Replace("[ParcelNumber]", mParcelNumber)
        sLine = sLine.Replace("[Title]", mTitle)
        sLine = sLine.Replace("[GroupName]", mGroupName)
        sLine = sLine.Replace("[ClientCode]", mClientCode)
        sLine = sLine.Replace("[InCareOf]", mInCareOf)
        ' Doubling runs after substitution, so quotes from both the template and the field values
        ' are escaped, as quoted spreadsheet fields need.
        sLine = sLine.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)

        'Data line is used when printing pins on commercial printers using Excel file
        If sLine.Contains(ControlChars.Cr) Or sLine.Contains(ControlChars.Lf) Or sLine.Contains(ControlChars.CrLf) Then
            sLine = sLine.Replace(ControlChars.Cr, "")
            sLine = sLine.Replace(ControlChars.Lf, "")
            sLine = sLine.Replace(ControlChars.CrLf, "")
        End If
        Return sLine
    End Function
    ''' <summary>
    ''' Builds a multi-line label from lblSet.Format, removing empty tokens at the start or end of
    ''' each line and dropping lines that end up blank. Country is always the stored value here; the
    ''' setting's CountryOption is not used.
    ''' </summary>
    Public Function GetTextString(ByVal lblSet As LabelSetting) As String
        Dim strFormat As String = lblSet.Format
        ' Splitting on LF alone leaves a CR at the end of each CRLF line, which the Trim below
        ' removes.
        Dim strLines() As String = strFormat.Split(Chr(10))
        Dim strReplaceItem() As String = New String() {"[AccountNumber]", "[Address1]", "[Address2]", "[City]", _
          "[DisplayName]", "[State]", "[ZipCode]", "[Country]", "[UnitNumber]", "[LotNumber]", "[ParcelNumber]", "[Title]", _
          "[GroupName]", _
          "[ClientCode]", _
          "[InCareOf]"}
        ' Entries line up by index with strReplaceItem; Title goes through the property, which
        ' returns the same field.
        Dim strReplaceWith() As String = New String() {mAccountNumber, mAddress1, mAddress2, mCity, _
          mDisplayName, mState, mZip, mCountry, mUnitNumber, mLotNumber, mParcelNumber, Title, _
          mGroupName, _
          mClientCode, _
          mInCareOf}
        strFormat = ""

        For intX As Integer = 0 To strLines.Length - 1
            strLines(intX) = strLines(intX).Trim
            ' Tokens are checked in array order, so trimming by one token can expose another. For
            ' example, "[City] [State]" with both empty first becomes "[State]" through the City
            ' check, then "" through the State check, and the line is dropped.
            For intY As Integer = 0 To strReplaceItem.Length - 1
                ' For a trailing empty token, everything after the last remaining "]" is cut,
                ' which removes separators. For example, "[City], [State] [ZipCode]" with no zip
                ' becomes "[City], [State]". A line left with no token at all becomes blank.
                If strLines(intX).EndsWith(strReplaceItem(intY)) And strReplaceWith(intY) = "" Then
                    strLines(intX) = strLines(intX).Replace(strReplaceItem(intY), "")
                    If strLines(intX).Contains("]") Then
                        strLines(intX) = strLines(intX).Substring(0, strLines(intX).LastIndexOf("]") + 1)
                    Else
                        strLines(intX) = ""
                    End If
                ElseIf strLines(intX).StartsWith(strReplaceItem(intY)) And strReplaceWith(intY) = "" Then
                    strLines(intX) = strLines(intX).Replace(strReplaceItem(intY), "")
                    If strLines(intX).Contains("[") Then
                        strLines(intX) = strLines(intX).Substring(strLines(intX).IndexOf("["))
                    Else
                        strLines(intX) = ""
                    End If
                End If
            Next
            ' Blank lines are skipped and the rest are joined with CRLF, so the result never
            ' starts or ends with a line break. Lines without any tokens are kept as literal text.
            If strLines(intX) <> "" Then
                If strFormat = "" Then
                    strFormat = strLines(intX)
                Else
                    strFormat = strFormat & vbCrLf & strLines(intX)
                End If
            End If
        Next


        ' Substitution runs on the pruned text, so values equal to "" only reach tokens that sat
        ' in the middle of a line.
        strFormat = strFormat.Replace("[AccountNumber]", mAccountNumber)
        strFormat = strFormat.Replace("[Address1]", mAddress1)
        strFormat = strFormat.Replace("[Address2]", mAddress2)
        strFormat = strFormat.Replace("[City]", mCity)
        strFormat = strFormat.Replace("[DisplayName]", mDisplayName)
        strFormat = strFormat.Replace("[State]", mState)
        strFormat = strFormat.Replace("[ZipCode]", mZip)
        strFormat = strFormat.Replace("[Country]", mCountry)
        strFormat = strFormat.Replace("[UnitNumber]", mUnitNumber)
        strFormat = strFormat.Replace("[LotNumber]", mLotNumber)
        strFormat = strFormat.Replace("[ParcelNumber]", mParcelNumber)
        strFormat = strFormat.Replace("[Title]", mTitle)
        strFormat = strFormat.Replace("[GroupName]", mGroupName)
        strFormat = strFormat.Replace("[ClientCode]", mClientCode)
        strFormat = strFormat.Replace("[InCareOf]", mInCareOf)
        Return strFormat
    End Function

End Class
