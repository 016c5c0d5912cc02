' Records the outcome of delivering one letter to one recipient, with fields the sending code
' fills in. The parameterized constructor prefills Recipient and a multi-line Address by querying
' the table that matches the recipient type. Tenant and Contact read Contacts by ID. A tenant with
' a non-positive ID instead gets the unit address linked to the contact with the absolute ID,
' labelled with the client's resident label or "Resident". Vehicle reads ClientContacts and Vendor
' reads Vendors. A query error is stored in FailReason and stops the lookup.
Imports AlmeVo

Public Class SendLetterResult
  ' This class holds information about the result of the delivery of
  ' a single communication letter to a recipient.
  Public Property Recipient() As String
  Public Property DeliveryMethod() As Enums.DeliveryMethods
  Public Property Used3rdPartyPrinter() As Boolean
  Public Property PrinterName() As String
  Public Property Address() As String
  Public Property Success() As Boolean
  Public Property FailReason() As String
  Public Property TemplateName() As String
  ''' <summary>
  ''' Defaults to False; the other properties start as Nothing or False.
  ''' </summary>
  Public Property SavedAsFile() As Boolean = False
  ''' <summary>
  ''' Leaves every field at its default for callers that fill the result themselves.
  ''' </summary>
  Public Sub New()

  End Sub
  Public Sub New(ByVal RecipientType As Enums.ObjectTypes, ByVal RecipientID As Integer)
    ' Queries only for a positive ID, or for a tenant with any ID. Other types with zero or
    ' negative IDs leave Recipient and Address unset.
    If RecipientID > 0 Or RecipientType = Enums.ObjectTypes.Tenant Then
      Dim ds As New DataSet
      Dim sErrors As String = ""
      Dim sCombinedSql As String = ""
      Select Case RecipientType
        Case Enums.ObjectTypes.Tenant, Enums.ObjectTypes.Contact
          ' A positive ID is a contact's own address. Zero or negative (tenant only) means that
          ' contact's unit, with Math.Abs giving the contact ID.
          If RecipientID > 0 Then
            sCombinedSql = "SELECT DisplayName, Address1, Address2, UnitNumber, City, State, ZipCode FROM Contacts WHERE ContactID = " & iNull(RecipientID, 1)
          Else
            sCombinedSql =
        "SELECT ISNULL(cd.ResidentLabel, 'Resident') AS DisplayName, u.Address1, u.Address2, u.UnitNumber, u.City, u.State, u.ZipCode " &
        "FROM Units u " &
        "INNER JOIN UnitAccounts ua ON u.UnitID = ua.UnitID " &
        "INNER JOIN LinkContactToUnitAccount l ON ua.UnitAccountID = l.UnitAccountID " &
        "INNER JOIN Contacts c ON l.ContactID = c.ContactID " &
        "LEFT JOIN ClientDetails cd ON u.ClientID = cd.ClientID " &
        "WHERE c.ContactID = " & iNull(Math.Abs(RecipientID), 1)
          End If
          ' Errors come back as text; a non-empty value aborts before Recipient or Address is set.
          DT.SelectFill(sCombinedSql, "C", ds, sErrors)
          If sErrors <> "" Then
            FailReason = sErrors
            Exit Sub
          End If
          ' Each row overwrites the previous one, so when a contact links to several units the
          ' last row wins, and no rows leaves both values unset.
          For Each dr As DataRow In ds.Tables("C").Rows
            ' Address1 "12 Oak St", UnitNumber "4B", empty Address2, City "Springfield", State
            ' "IL", Zip "62701" give "12 Oak St, 4B", a line break, then "Springfield, IL  62701".
            ' When city, state and zip are all empty, no break is added.
            Recipient = sNull(dr.Item("DisplayName"))
            'combined: Address1, Address2, UnitNumber, City, State, Zip
            Address = sNull(dr.Item("Address1")) &
                           IIf(sNull(dr.Item("UnitNumber")) <> "", ", " & sNull(dr.Item("UnitNumber")), "") &
                           IIf(sNull(dr.Item("Address2")) <> "", vbCrLf & sNull(dr.Item("Address2")), "") &
                           IIf(sNull(dr.Item("City")) & sNull(dr.Item("State")) & sNull(dr.Item("ZipCode")) <> "", vbCrLf, "") &
                           sNull(dr.Item("City")) &
                           IIf(sNull(dr.Item("City")) & sNull(dr.Item("State")) <> "", ", " & sNull(dr.Item("State")) & "  ", "") &
                           sNull(dr.Item("ZipCode"))
          Next
        ' Vehicle recipients come from ClientContacts, whose name column is Name rather than
        ' DisplayName.
        Case Enums.ObjectTypes.Vehicle
          sCombinedSql = "SELECT Name, Address1, Address2, UnitNumber, City, State, ZipCode FROM ClientContacts WHERE ClientContactID = " & iNull(RecipientID, 1)
          DT.SelectFill(sCombinedSql, "C", ds, sErrors)
          If sErrors <> "" Then
            FailReason = sErrors
            Exit Sub
          End If
          For Each dr As DataRow In ds.Tables("C").Rows
            Recipient = sNull(dr.Item("Name"))
            'combined: Address1, Address2, UnitNumber, City, State, Zip
            Address = sNull(dr.Item("Address1")) &
                           IIf(sNull(dr.Item("UnitNumber")) <> "", ", " & sNull(dr.Item("UnitNumber")), "") &
                           IIf(sNull(dr.Item("Address2")) <> "", vbCrLf & sNull(dr.Item("Address2")), "") &
                           IIf(sNull(dr.Item("City")) & sNull(dr.Item("State")) & sNull(dr.Item("ZipCode")) <> "", vbCrLf, "") &
                           sNull(dr.Item("City")) &
                           IIf(sNull(dr.Item("City")) & sNull(dr.Item("State")) <> "", ", " & sNull(dr.Item("State")) & "  ", "") &
                sNull(dr.Item("ZipCode"))
          Next
        Case Enums.ObjectTypes.Vendor
          ' DBA is used when non-empty, else CompanyName. This table has no unit number, and its
          ' zip column is named Zip.
          sCombinedSql = "SELECT CASE WHEN ISNULL(DBA, '') <> '' THEN DBA ELSE CompanyName END AS Vendor, Address1, Address2, City, State, Zip " &
           "FROM Vendors WHERE VendorID = " & iNull(RecipientID, 1)
          DT.SelectFill(sCombinedSql, "V", ds, sErrors)
          If sErrors <> "" Then
            FailReason = sErrors
            Exit Sub
          End If
          ' The same overwrite rule applies, and the address omits the unit segment, e.g. "5 Main
          ' St", a line break, then "Dayton, OH  45402".
          For Each dr As DataRow In ds.Tables("V").Rows
            Recipient = sNull(dr.Item("Vendor"))
            'combined: Address1, Address2, City, State, Zip
            Address = sNull(dr.Item("Address1")) &
                                  IIf(sNull(dr.Item("Address2")) <> "", vbCrLf & sNull(dr.Item("Address2")), "") &
                                  IIf(sNull(dr.Item("City")) & sNull(dr.Item("State")) & sNull(dr.Item("Zip")) <> "", vbCrLf, "") &
                                  sNull(dr.Item("City")) &
                                  IIf(sNull(dr.Item("City")) & sNull(dr.Item("State")) <> "", ", " & sNull(dr.Item("State")) & "  ", "") &
                                  sNull(dr.Item("Zip"))
          Next
      End Select
    End If
  End Sub
End Class
