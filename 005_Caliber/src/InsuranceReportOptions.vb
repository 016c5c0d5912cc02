''' <summary>
''' Holds the settings for an insurance report and is marked serializable so they can be stored as a
''' whole. Three parallel 26-entry sets describe the report columns: mFieldNames gives the display
''' headers, mColumnNames gives the SQL expression at the same index, and mFieldOrder gives the
''' display order as two-digit indexes. mFieldSelect holds one 0/1 flag for each position in that
''' order. LoadCLST fills a checked list from the order and flags, SetColumns reads the user's
''' reordering and checks back into them, and GetColumnName turns a header into its SQL expression.
''' The remaining properties hold filter choices, two of which are derived from others.
''' </summary>
<Serializable()>
Public Class InsuranceReportOptions
    ''' <summary>
    ''' Each index in this array is the key shared with mColumnNames and mFieldOrder, so all three
    ''' must keep the same 26 entries in the same order.
    ''' </summary>
    Public mFieldNames() As String = {"Insured Name", "Insured Type", "Policy Name", "Insurance Company", "Policy Number",
            "Begin Date", "Expiration Date", "Amount", "Deductible", "Insurance Type", "Hold Payments", "Notes", "Agent Name", "Agent Company Name",
            "Address1", "Address2", "City", "State", "ZipCode", "Country", "Phone", "Cell", "Fax", "Email", "Mgmt Co Add'l Insured", "Exempt"}
    ''' <summary>
    ''' Entry n is the SELECT expression for header n of mFieldNames. The first two build the
    ''' insured's display name and type from whichever of the vendor or client joins matched, and
    ''' fall back to an empty string.
    ''' </summary>
    Public mColumnNames() As String = {
        "CASE WHEN ISNULL(v.VendorID, 0) <> 0 THEN v.CompanyName + CASE WHEN ISNULL(v.DBA, '') <> '' AND v.DBA <> v.CompanyName THEN ' (dba: ' + v.DBA + ')' ELSE '' END + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + v.Location ELSE '' END " +
            "WHEN ISNULL(c.ClientID, 0) <> 0 THEN c.ClientName ELSE '' END",
        "CASE WHEN ISNULL(v.VendorID, 0) <> '' THEN 'Vendor' WHEN ISNULL(c.ClientID, 0) <> 0 THEN 'Client' ELSE '' END",
        "i.Name",
        "i.InsuranceCompany",
        "i.PolicyNumber",
        "i.BeginDate",
        "i.ExpirationDate",
        "i.Amount",
        "i.Deductible",
        "it.InsuranceType",
        "i.HoldPaymentsOnExpiration",
        "i.Notes",
        "i.AgentName",
        "i.AgentCompanyName",
        "i.Address1",
        "i.Address2",
        "i.City",
        "i.State",
        "i.ZipCode",
        "i.Country",
        "i.Phone",
        "i.Cell",
        "i.Fax",
        "i.Email",
        "i.MgmtCoAdditionalInsured",
        "ISNULL(v.InsuranceExempt, 0)"
        }
    ''' <summary>
    ''' Uses two characters per column, 52 in all. The default lists indexes 00 through 25 in their
    ''' natural order.
    ''' </summary>
    Public mFieldOrder As String = "0001020304050607080910111213141516171819202122232425"
    ''' <summary>
    ''' Holds one flag per entry of mFieldOrder, matched by position. The default checks positions
    ''' 0-9, 12, 13, 20, 21 and 24, so Notes (10), Address1 (14) and Exempt (25), for example, start
    ''' unchecked.
    ''' </summary>
    Private mFieldSelect As String = "11111111110011000000110010"
    Private mAllInsurance As Int32 = 0 '0=ALL; 1 = without; 2=without - missing
    Private mDays As Int32 = 30
    Private mInsuredType As Int32 = 2
    Private mVAll As Boolean = True
    Private mVID As Int32 = 0
    Private mCAll As Boolean = True
    Private mCID As Int32 = 0
    Private mShowNoInsurance As Boolean = False
    Private mIncludeExempt As Boolean = False
    Private mIncludeInactive As Boolean = False
    Private mIncludeAllExpiredPolicies As Boolean = False

    Public Property AllInsurance1 As Int32
        Get
            Return mAllInsurance
        End Get
        Set(value As Int32)
            mAllInsurance = value
        End Set
    End Property
    Public Property Days As Int32
        Get
            Return mDays
        End Get
        Set(value As Int32)
            mDays = value
        End Set
    End Property
    Public Property InsuredType As Int32
        Get
            Return mInsuredType
        End Get
        Set(value As Int32)
            mInsuredType = value
        End Set
    End Property
    Public Property VAll As Boolean
        Get
            Return mVAll
        End Get
        Set(value As Boolean)
            mVAll = value
        End Set
    End Property
    Public Property VID As Int32
        Get
            Return mVID
        End Get
        Set(value As Int32)
            mVID = value
        End Set
    End Property
    Public Property [CAll] As Boolean
        Get
            Return mCAll
        End Get
        Set(value As Boolean)
            mCAll = value
        End Set
    End Property
    Public Property CID As Int32
        Get
            Return mCID
        End Get
        Set(value As Int32)
            mCID = value
        End Set
    End Property
    Public Property IncludeAllExpiredPolicies As Boolean
        Get
            Return mIncludeAllExpiredPolicies
        End Get
        Set(value As Boolean)
            mIncludeAllExpiredPolicies = value
        End Set
    End Property
    ''' <summary>
    ''' Returns VID only when InsuredType is 0 and VAll is False, CID only when InsuredType is 1 and
    ''' CAll is False, and 0 otherwise. With the default InsuredType of 2 it is always 0.
    ''' </summary>
    Public ReadOnly Property InsuredTypeID As Int32
        Get
            If mInsuredType = 0 And Not VAll Then
                InsuredTypeID = VID
            ElseIf mInsuredType = 1 And Not [CAll] Then
                InsuredTypeID = CID
            Else
                InsuredTypeID = 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Computed from AllInsurance1 rather than from its own field, so setting AllInsurance1 to 2 is
    ''' the only way to make it True.
    ''' </summary>
    Public ReadOnly Property ShowNoInsurance As Boolean
        Get
            If AllInsurance1 = 2 Then
                ShowNoInsurance = True
            Else
                ShowNoInsurance = False
            End If
        End Get

    End Property
    Public Property IncludeExempt As Boolean
        Get
            IncludeExempt = mIncludeExempt
        End Get
        Set(ByVal Value As Boolean)
            mIncludeExempt = Value
        End Set
    End Property
    Public Property IncludeInactive As Boolean
        Get
            IncludeInactive = mIncludeInactive
        End Get
        Set(ByVal Value As Boolean)
            mIncludeInactive = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds both strings from the list's current item order and check states, so it should run
    ''' after the user has finished rearranging. Each item's text is looked up in mFieldNames and
    ''' its index is written as two digits; for example, Amount (7) becomes 07 and Email (23) stays
    ''' 23.
    ''' </summary>
    Public Sub SetColumns(ByVal clst As ControlsLib.TGCheckedListBox)
        Dim s As String
        Dim i As Int32
        mFieldOrder = ""
        mFieldSelect = ""

        For i = 0 To clst.Items.Count - 1
            s = clst.Items(i).ToString
            mFieldOrder &= IIf(Array.IndexOf(mFieldNames, s) < 10, "0", "") & Array.IndexOf(mFieldNames, s).ToString
            mFieldSelect &= IIf(clst.GetItemChecked(i), "1", "0")
        Next
    End Sub
    ''' <summary>
    ''' Works as the inverse of SetColumns: the order string is read two characters at a time,
    ''' position i/2 picks the matching flag, and the flag character 1 or 0 converts to a checked or
    ''' unchecked state. If either string is malformed, the exception is swallowed and the list
    ''' keeps whatever items were added before it.
    ''' </summary>
    Public Sub LoadCLST(ByRef clst As ControlsLib.TGCheckedListBox)


        Dim s As String
        Dim i As Int32

        clst.Items.Clear()
        Try
            For i = 0 To mFieldOrder.Length - 1 Step 2
                s = mFieldOrder.Substring(i, 2)
                clst.Items.Add(mFieldNames(CInt(s)), CBool(mFieldSelect.Substring(CInt(i / 2), 1)))
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Maps a display header back to its SQL expression through the shared index, so hdr must
    ''' exactly match an entry in mFieldNames.
    ''' </summary>
    Public Function GetColumnName(ByVal hdr As String) As String
        Return mColumnNames(Array.IndexOf(mFieldNames, hdr))
    End Function

End Class
