' Turns a list of Form1099 records into one XML data packet, saves it to the xfp path, zips it to
' zfp and sends the archive as a base64 batch to a web service, returning success and putting any
' failure text in erMsg. BuildAndTransmitEllelorFile groups the records by AssociationID into
' Payer elements. Each Payer holds a company block and one Payee per record, with a NEC or MISC
' form and its amounts. CreateNode, AppendNode and AppendNonzeroNode build every element, escaping
' and cleaning values and dropping empty or zero ones, while Trunc caps field lengths. Saving,
' zipping and transmitting must run in that order, because each step reads the file the step
' before it wrote.
Imports CaliberData
Imports Common_Objects
Imports Common_Objects.Globals
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip.ZipFile
Imports System.ServiceModel

''' <summary>
''' The class has no fields, so each call builds its own XmlDocument and service client and calls
''' share no state.
''' </summary>
Public Class EllelorIntegration

    ''' <summary>
    ''' Returns True only when the packet is saved, zipped and transmitted without error. Otherwise
    ''' it returns False with the reason in erMsg. The username goes to the service as the batch
    ''' e-mail address, and redirectURL receives whatever URL the service sends back.
    ''' </summary>
    Public Function BuildAndTransmitEllelorFile(ByVal ARPrintableItems As ArrayList, ByVal xfp As String, ByVal zfp As String, username As String, password As String, ByVal btesting As Boolean, ByRef redirectURL As String, testCases As AvailableTestCases?, ByRef erMsg As String) As Boolean
        Try
            ' In test mode the supplied password is replaced before it reaches TransmitToEllelor,
            ' so the caller's value is not sent.
            If btesting Then
                password = "<TEST_PASSWORD>"
            End If
            ' Clear empties the caller's own ArrayList object, because only the reference was
            ' passed ByVal. The fixed sample records are then added in the order 51 to 55, then
            ' 100 to 102, whatever flags are set.
            If testCases.HasValue Then
                ARPrintableItems.Clear()
                With testCases.Value
                    If .TC51 Then ARPrintableItems.Add(BuildTestCase51)
                    If .TC52 Then ARPrintableItems.Add(BuildTestCase52)
                    If .TC53 Then ARPrintableItems.Add(BuildTestCase53)
                    If .TC54 Then ARPrintableItems.Add(BuildTestCase54)
                    If .TC55 Then ARPrintableItems.Add(BuildTestCase55)
                    If .TC100 Then ARPrintableItems.Add(BuildTestCase100)
                    If .TC101 Then ARPrintableItems.Add(BuildTestCase101)
                    If .TC102 Then ARPrintableItems.Add(BuildTestCase102)
                End With
            End If
            ' Distinct association IDs, kept in first-seen order. The order of Payer elements in
            ' the packet follows this list.
            Dim ccAssociations As New ArrayList()
            ' Every item must be a Form1099. Any other item throws an InvalidCastException, which
            ' the outer Catch turns into erMsg and a False result.
            For Each f1099 As Form1099 In ARPrintableItems
                If Not ccAssociations.Contains(f1099.AssociationID) Then ccAssociations.Add(f1099.AssociationID)
            Next
            Dim xmlDoc As New Xml.XmlDocument
            Dim ProducerCode As String = "E"
            'create data packet node    
            Dim DeclarationNode = xmlDoc.CreateXmlDeclaration("1.0", Nothing, Nothing)
            DeclarationNode.Encoding = "UTF-8"
            xmlDoc.InsertBefore(DeclarationNode, xmlDoc.DocumentElement)
            Dim at As Xml.XmlAttribute
            ' The root element is given the prefix gwx, and the namespace declarations are then
            ' added as ordinary attributes.
            Dim node As Xml.XmlNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "gwx", "DataPacket", "gwx")
            at = xmlDoc.CreateAttribute("Version") : at.Value = "2.0" : node.Attributes.Append(at)
            at = xmlDoc.CreateAttribute("xmlns:gwx") : at.Value = "http://www.greatland.com/Schemas/GWX/1.0/" : node.Attributes.Append(at)
            at = xmlDoc.CreateAttribute("xmlns:xsi") : at.Value = "http://www.w3.org/2001/XMLSchema-instance" : node.Attributes.Append(at)
            xmlDoc.AppendChild(node)
            For Each assoc As Integer In ccAssociations
                ' Each Payer element starts with no name. A PayerCompany block is written only
                ' when the association name differs from the last one written within that Payer.
                Dim payername As String = ""
                ' The records for this association keep their original list order, so Payee
                ' elements appear in the same order as the input.
                Dim vendorIDs As New Generic.List(Of Form1099)
                For Each f1099 As Form1099 In ARPrintableItems
                    If f1099.AssociationID = assoc Then
                        vendorIDs.Add(f1099)
                    End If
                Next
                If vendorIDs.Count > 0 Then
                    ' The Payer's ID and TIN come from the first record of the group. Every record
                    ' in the group shares the AssociationID, but the EIN is taken from this one
                    ' only.
                    Dim currf As Form1099 = vendorIDs.Item(0)
                    Dim Payer As Xml.XmlNode
                    Payer = xmlDoc.CreateElement("Payer")
                    at = xmlDoc.CreateAttribute("PayerId") : at.Value = currf.AssociationID : Payer.Attributes.Append(at)
                    node.AppendChild(Payer)
                    ' Dashes are removed before truncating, so an EIN such as 12-3456789 becomes
                    ' the nine-digit 123456789.
                    Dim thisnode = CreateNode(xmlDoc, "TIN", Trunc(currf.AssociationEIN.Replace("-", "").Trim, 9))
                    Payer.AppendChild(thisnode)
                    thisnode = CreateNode(xmlDoc, "TypeOfTIN", ProducerCode.Trim)
                    Payer.AppendChild(thisnode)
                    For Each vnd As Form1099 In vendorIDs
                        Dim thisName As String = vnd.VendorName
                        Dim ThatName As String = ""
                        ' For a sole proprietor with a personal name, that name is the main name
                        ' and the DBA (or the vendor name, if there is no DBA) goes to the second
                        ' line. Otherwise the vendor name is the main name and the DBA is the
                        ' second line.
                        If vnd.IsSoleProprietor AndAlso Trim(vnd.SoleProprietorName) <> "" Then
                            thisName = vnd.SoleProprietorName
                            ' VB string comparison treats Nothing as equal to "", so a missing DBA
                            ' also falls back to the vendor name.
                            If vnd.DBA <> "" Then ThatName = vnd.DBA Else ThatName = vnd.VendorName
                        Else
                            thisName = vnd.VendorName : ThatName = vnd.DBA
                        End If
                        ' Clearing a duplicate second name makes AppendNode skip NameLine2,
                        ' because it writes nothing for empty values.
                        If thisName = ThatName Then ThatName = ""
                        If payername <> vnd.AssociationName Then
                            payername = vnd.AssociationName
                            Dim vendname As Xml.XmlNode = CreateNode(xmlDoc, "PayerCompany", "")
                            Payer.AppendChild(vendname)
                            AppendNode(xmlDoc, vendname, "Name1", Trunc(vnd.AssociationName, 34))
                            If vnd.AssociationName2 <> "" Then AppendNode(xmlDoc, vendname, "Name2", Trunc(vnd.AssociationName2, 34))
                            If vnd.AssociationIsForeignAddress Then AppendNode(xmlDoc, vendname, "ForeignAddress", "true")
                            AppendNode(xmlDoc, vendname, "Addr1", Trunc(vnd.AssociationAddress1, 34))
                            AppendNode(xmlDoc, vendname, "Addr2", Trunc(vnd.AssociationAddress2, 34))
                            AppendNode(xmlDoc, vendname, "City", Trunc(vnd.AssociationCity, 20))
                            If vnd.AssociationIsForeignAddress Then
                                AppendNode(xmlDoc, vendname, "ForeignStateOrProvince", Trunc(vnd.AssociationForeignStateOrProvince, 23))
                                AppendNode(xmlDoc, vendname, "ForeignPostalCode", Trunc(vnd.AssociationForeignPostalCode, 15))
                                AppendNode(xmlDoc, vendname, "CountryCode", Trunc(vnd.AssociationCountryCode, 2))
                            Else
                                AppendNode(xmlDoc, vendname, "USState", Trunc(vnd.AssociationState, 2))
                                AppendNode(xmlDoc, vendname, "USZipCode", Trunc(vnd.AssociationZip, 5))
                                AppendNode(xmlDoc, vendname, "USZipExt", Trunc(vnd.AssociationZipPlus4, 4))
                            End If
                            ' Spaces, parentheses and dashes are removed, so "(123) 456-7890" is
                            ' written as 1234567890.
                            AppendNode(xmlDoc, vendname, "Phone", Trunc(vnd.BillingPhone.Replace(" ", "").Replace("(", "").Replace(")", "").Replace("-", ""), 20))
                        End If
                        Dim vendname2 As Xml.XmlNode = Payer.AppendChild(CreateNode(xmlDoc, "Payee", ""))
                        ' A sole proprietor is reported with the SSN and TIN type S, and anyone
                        ' else with the federal tax ID and type E.
                        If vnd.IsSoleProprietor Then
                            AppendNode(xmlDoc, vendname2, "TIN", vnd.SSN.Replace("-", "")) : AppendNode(xmlDoc, vendname2, "TypeOfTIN", "S")
                        Else
                            AppendNode(xmlDoc, vendname2, "TIN", vnd.VendorFederalTaxID.Replace("-", "")) : AppendNode(xmlDoc, vendname2, "TypeOfTIN", "E")
                        End If
                        AppendNode(xmlDoc, vendname2, "NameLine2", Trunc(ThatName, 34))
                        AppendNode(xmlDoc, vendname2, "AssociationName", Trunc(thisName, 34))
                        If vnd.VendorIsForeignAddress Then AppendNode(xmlDoc, vendname2, "ForeignAddress", "true")
                        AppendNode(xmlDoc, vendname2, "Addr1", Trunc(vnd.VendorAddress1, 34))
                        AppendNode(xmlDoc, vendname2, "Addr2", Trunc(vnd.VendorAddress2, 34))
                        AppendNode(xmlDoc, vendname2, "City", Trunc(vnd.VendorCity, 20))
                        If vnd.VendorIsForeignAddress Then
                            AppendNode(xmlDoc, vendname2, "ForeignStateOrProvince", Trunc(vnd.VendorForeignStateOrProvince, 23))
                            AppendNode(xmlDoc, vendname2, "ForeignPostalCode", Trunc(vnd.VendorForeignPostalCode, 15))
                            AppendNode(xmlDoc, vendname2, "CountryCode", Trunc(vnd.VendorCountryCode, 2))
                        Else
                            AppendNode(xmlDoc, vendname2, "USState", Trunc(vnd.VendorState, 2))
                            AppendNode(xmlDoc, vendname2, "USZipCode", Trunc(vnd.VendorZip, 5))
                            AppendNode(xmlDoc, vendname2, "USZipExt", Trunc(vnd.VendorZipExtension, 4))
                        End If
                        ' AppendNode drops empty values, so this call adds no element.
                        AppendNode(xmlDoc, vendname2, "EmailAddress", "")
                        Dim vendname3 As Xml.XmlNode = vendname2.AppendChild(CreateNode(xmlDoc, "PayeeForms", ""))
                        ' Only the NEC type produces a Form1099NEC. ATY, MISC, Box1 and any other
                        ' type all produce a Form1099MISC, and the box-by-box branch below uses
                        ' usenec and usemisc to pick fields.
                        Dim usenec As Boolean = vnd.Type1099 = Enums.Ten99Types.NEC
                        Dim usemisc As Boolean = Not usenec
                        Dim vendname4 As Xml.XmlNode = vendname3.AppendChild(CreateNode(xmlDoc, IIf(usenec, "Form1099NEC", "Form1099MISC"), ""))
                        ' The integer 1 is converted implicitly to the attribute's string value
                        ' "1".
                        at = xmlDoc.CreateAttribute("Occurrence") : at.Value = 1 : vendname4.Attributes.Append(at)

                        Dim saa As Integer = 0
                        ' saa starts at 0 and receives the next number for this vendor.
                        DT.SelectScalarInteger("EXEC [GetNextEllelorAcctNum] " & iNull(vnd.VendorID, 1, True), saa, "")
                        Dim AcctNum As String = saa.ToString
                        ' The number is left-padded with zeros to 20 characters, so 42 becomes 18
                        ' zeros followed by 42. Numbers that are already 20 digits or longer are
                        ' left as they are.
                        While AcctNum.Length < 20
                            AcctNum = "0" & AcctNum
                        End While
                        ' A non-empty TestAcctNum replaces the generated number. The sample
                        ' records set one, so test packets carry fixed account numbers.
                        If vnd.TestAcctNum <> "" Then AcctNum = vnd.TestAcctNum
                        AppendNode(xmlDoc, vendname4, "AcctNumber", AcctNum)
                        ' The FATCA flag is written only on MISC forms and only when it has a
                        ' value. A NEC record with the flag set, such as test case 100, writes no
                        ' FATCA element.
                        If usemisc Then If vnd.FATCAFilingRequirement.HasValue Then AppendNode(xmlDoc, vendname4, "FATCAFilingReqInd", If(vnd.FATCAFilingRequirement.Value, "true", "false"))
                        AppendNode(xmlDoc, vendname4, "TreasTipOccupationCode1", vnd.TreasTipOccupationCode1)
                        AppendNode(xmlDoc, vendname4, "TreasTipOccupationCode2", vnd.TreasTipOccupationCode2)
                        ' The direct-sales flag is written for both form types whenever it is set,
                        ' as the text "true" or "false".
                        If Not vnd.Box7DirectSalesInd Is Nothing Then AppendNode(xmlDoc, vendname4, "DirectSalesInd", If(vnd.Box7DirectSalesInd.Value, "true", "false"))
                        AppendNode(xmlDoc, vendname4, "StateNameOne", vnd.StateAbbrv1)
                        AppendNode(xmlDoc, vendname4, "StateNameTwo", vnd.StateAbbrv2)
                        AppendNode(xmlDoc, vendname4, "StateIdOne", vnd.StateTaxID1)
                        AppendNode(xmlDoc, vendname4, "StateIdTwo", vnd.StateTaxID2)
                        ' Child elements are added in the order of the calls below, so moving a
                        ' call changes the element order inside the amounts block.
                        Dim vendname5 As Xml.XmlNode = vendname4.AppendChild(CreateNode(xmlDoc, IIf(usenec, "ReturnAmountsForm1099NEC", "ReturnAmountsForm1099MISC"), ""))
                        ' A non-zero CompensationAmount writes a single amount, chosen by the
                        ' record's type, and every box field is ignored. For example, ATY with 500
                        ' writes GrossAttorneyProc 500 under ReturnAmountsForm1099MISC. A type not
                        ' listed leaves the amounts element empty.
                        If vnd.CompensationAmount <> 0 Then
                            ' this is clunky.... To remedy, apply filters Only the compensation value should be looked at. 
                            Select Case vnd.Type1099
                                Case Enums.Ten99Types.ATY : AppendNode(xmlDoc, vendname5, "GrossAttorneyProc", vnd.CompensationAmount)
                                Case Enums.Ten99Types.NEC : AppendNode(xmlDoc, vendname5, "NonEmpComp", vnd.CompensationAmount)
                                Case Enums.Ten99Types.MISC : AppendNode(xmlDoc, vendname5, "OtherIncome", vnd.CompensationAmount)
                                Case Enums.Ten99Types.Box1
                                    AppendNode(xmlDoc, vendname5, "Rents", vnd.CompensationAmount)
                                Case Else ' no one should come through here, but in case they do
                            End Select
                        Else
                            ' Box-by-box path: each field is written only if it is non-zero and
                            ' only if it belongs to the form chosen above. Withholding and the two
                            ' state lines are written for both forms.
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "Rents", vnd.Box1Rents)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "Royalties", vnd.Box2Royalties) ' this uplines to the 1010 entity - Royalties
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "OtherIncome", vnd.Box3OtherIncome) ' this uplines to the 1010 entity - misc
                            AppendNonzeroNode(xmlDoc, vendname5, "FITWithh", vnd.Box4FITWH)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "FishBoatProc", vnd.Box5FishingBoat)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "MedHealthPymnts", vnd.Box6Medical)
                            'box7
                            If usenec Then AppendNonzeroNode(xmlDoc, vendname5, "NonEmpComp", vnd.Box1NonEmployee)
                            ' For NEC forms, tips and overtime come right after NonEmpComp. For
                            ' MISC forms the same values are written further down, after
                            ' Sect409ADeferrals.
                            If usenec Then AppendNonzeroNode(xmlDoc, vendname5, "CashTips", vnd.CashTips)
                            If usenec Then AppendNonzeroNode(xmlDoc, vendname5, "OvertimeComp", vnd.OvertimeComp)
                            If usenec Then AppendNonzeroNode(xmlDoc, vendname5, "ExcessGoldenPymnts", vnd.Box13GoldenP)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "SubstitutePymnts", vnd.Box8SubstitutePayments)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "CropInsurance", vnd.Box9Crop)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "GrossAttorneyProc", vnd.Box10Attorney)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "FishPurchForResale", vnd.Box11FishPurchForResale)
                            AppendNonzeroNode(xmlDoc, vendname5, "StateTaxWithhOne", vnd.StTax1)
                            AppendNonzeroNode(xmlDoc, vendname5, "StateTaxWithhTwo", vnd.StTax2)
                            AppendNonzeroNode(xmlDoc, vendname5, "StateIncomeOne", vnd.STinc1)
                            AppendNonzeroNode(xmlDoc, vendname5, "StateIncomeTwo", vnd.STinc2)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "Sect409ADeferrals", vnd.Box12_409def) ' this downlines to the 1099 entity - 409a
                            ' per already example aug cert has this with bottom row, before income
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "CashTips", vnd.CashTips)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "OvertimeComp", vnd.OvertimeComp)
                            If usemisc Then AppendNonzeroNode(xmlDoc, vendname5, "Sect409AIncome", vnd.Box14_409inc)
                        End If
                    Next
                End If
            Next
            ' The XML must be on disk before zipping, and the zip must exist before
            ' TransmitToEllelor reads it. A failure in either later step leaves the saved XML file
            ' in place.
            xmlDoc.Save(xfp)
            If Not Zip1099File(xfp, zfp, erMsg) Then
                erMsg = "Failed to zip file: " & erMsg : Return False
            End If
            ' TransmitToEllelor has already filled erMsg when it returns False.
            If Not TransmitToEllelor(zfp, username, btesting, password, erMsg, redirectURL) Then Return False
        Catch ex As Exception
            ' Any exception during building, saving, zipping or sending ends the call here, with
            ' only the exception message in erMsg.
            erMsg = ex.Message : Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Sample payer with a foreign address and an attorney-type record. With CompensationAmount 0
    ''' and type ATY, it becomes a MISC form carrying OtherIncome 255000, GrossAttorneyProc 245000
    ''' and FishPurchForResale 235000.
    ''' </summary>
    Private Function BuildTestCase51() As Form1099
        Return New Form1099 With {.AssociationName = "J & J PHARMACEUTICALS INC", .AssociationName2 = "EARLY STAGES DIVISION", .AssociationAddress1 = "119 TUNNEL ROAD SUITE E",
                                  .AssociationAddress2 = "", .AssociationCity = "ETOBICOKE", .AssociationIsForeignAddress = True, .AssociationForeignStateOrProvince = "ON",
                                  .AssociationForeignPostalCode = "M9W5R1", .AssociationCountryCode = "CA", .AssociationEIN = "55-4464444", .AssociationID = 51, .CompensationAmount = 0,
                                  .VendorName = "ROSS VENDERPUT JONES & KALLIES", .DBA = "ATTORNEYS AT LAW", .VendorFederalTaxID = "38-8112224",
                                  .VendorAddress1 = "202 NORTH 2ND AVENUE", .VendorAddress2 = "", .VendorCity = "RALEIGH", .VendorState = "NC", .VendorZip = "27602",
                                  .BillingPhone = "(416) 741-4010", .Type1099 = Enums.Ten99Types.ATY, .VendorID = 51, .IsSoleProprietor = False,
                                  .TestAcctNum = "88877-89563", .Box3OtherIncome = 255000, .Box10Attorney = 245000, .Box11FishPurchForResale = 235000}
    End Function
    ''' <summary>
    ''' Sample sole proprietor with a foreign vendor address. The SSN is copied from the tax ID, and
    ''' Trunc cuts the country code "CANADA" to "CA". Type Box1 gives a MISC form with Rents 11100
    ''' and FATCAFilingReqInd "false".
    ''' </summary>
    Private Function BuildTestCase55() As Form1099
        Dim f1099 As Form1099 = New Form1099 With {.AssociationName = "GREAT LAKES HOME BUILDERS", .AssociationAddress1 = "3130 SOUTH RIDGE ROAD", .AssociationAddress2 = "", .AssociationCity = "GREEN BAY", .AssociationState = "WI", .AssociationZip = "54304",
                .AssociationEIN = "35-6982536", .BillingPhone = "(800) 266-4669", .AssociationID = 55, .CompensationAmount = 0, .VendorName = "MARIA J AGOSTO-CASAS",
                .VendorFederalTaxID = "391-84-7059", .IsSoleProprietor = True}
        With f1099
            .SSN = .VendorFederalTaxID
            .VendorAddress1 = "225 PLAZA DRIVE" : .VendorAddress2 = "BAYAMON MEDICAL PLAZA SUITE 207"
            .VendorCity = "ETOBICOKE" : .VendorForeignStateOrProvince = "ON" : .VendorForeignPostalCode = "M9W5R1" : .VendorIsForeignAddress = True : .VendorCountryCode = "CANADA"
            .FATCAFilingRequirement = False : .Type1099 = Enums.Ten99Types.Box1 : .VendorID = 55 : .TestAcctNum = "38965-82056-3"
            .Box1Rents = 11100
        End With
        Return f1099
    End Function
    ''' <summary>
    ''' Sample MISC record for a sole proprietor with no personal-name field, so the vendor name
    ''' becomes the main name. It writes Royalties 1526, Sect409ADeferrals 652 and Sect409AIncome
    ''' 2910.
    ''' </summary>
    Private Function BuildTestCase52() As Form1099
        Dim f1099 As Form1099 = New Form1099 With {.AssociationName = "GREAT LAKES HOME BUILDERS", .AssociationAddress1 = "3130 SOUTH RIDGE ROAD", .AssociationAddress2 = "", .AssociationCity = "GREEN BAY", .AssociationState = "WI", .AssociationZip = "54304",
                .AssociationEIN = "35-6982536", .AssociationID = 52, .CompensationAmount = 0, .VendorName = "RICHARD K SMITH", .VendorFederalTaxID = "388-88-4236"}
        With f1099
            .SSN = .VendorFederalTaxID
            .VendorAddress1 = "726 S PERKINS ST" : .VendorAddress2 = ""
            .VendorCity = "APPLETON" : .VendorState = "WI" : .VendorZip = "54913"
            .BillingPhone = "(800) 266-4669" : .Type1099 = Enums.Ten99Types.MISC : .VendorID = 52 : .Box2Royalties = 1526 : .Box12_409def = 652 : .Box14_409inc = 2910 : .IsSoleProprietor = True : .TestAcctNum = "0009523"
        End With
        Return f1099
    End Function
    ''' <summary>
    ''' Sample MISC record with two state lines, tips, overtime and a tip occupation code. The tips
    ''' and overtime are written after the state amounts, in the MISC-only position.
    ''' </summary>
    Private Function BuildTestCase53() As Form1099
        Dim f1099 As Form1099 = New Form1099 With {.AssociationName = "GREAT LAKES HOME BUILDERS", .AssociationAddress1 = "3130 SOUTH RIDGE ROAD", .AssociationAddress2 = "", .AssociationCity = "GREEN BAY", .AssociationState = "WI", .AssociationZip = "54304",
                .AssociationEIN = "35-6982536", .AssociationID = 53, .CompensationAmount = 0, .VendorName = "NICOLE M MARCOS", .IsSoleProprietor = True, .VendorFederalTaxID = "391-84-0751"}
        With f1099
            .SSN = .VendorFederalTaxID
            .VendorAddress1 = "9758 EAST COUNTY RD G" : .VendorAddress2 = ""
            .VendorCity = "SURING" : .VendorState = "WI" : .VendorZip = "54174"
            .BillingPhone = "(800) 266-4669" : .Type1099 = Enums.Ten99Types.MISC : .VendorID = 53 : .Box3OtherIncome = 3200 : .StateAbbrv1 = "WI" : .StTax1 = 112 : .StateTaxID1 = "036375692557239" : .STinc1 = 1600 : .StateAbbrv2 = "MI" : .StTax2 = 140 : .StateTaxID2 = "35-6982536" : .STinc2 = 1600 : .CashTips = 300 : .OvertimeComp = 240 : .TreasTipOccupationCode1 = "108" : .TestAcctNum = "2238"
        End With
        Return f1099
    End Function
    ''' <summary>
    ''' Sample Box1 record, which goes to a MISC form. It carries rents, federal withholding, one
    ''' state income line and overtime, with DirectSalesInd written as "false".
    ''' </summary>
    Private Function BuildTestCase54() As Form1099
        Dim f1099 As Form1099 = New Form1099 With {.AssociationName = "GREAT LAKES HOME BUILDERS", .AssociationAddress1 = "3130 SOUTH RIDGE ROAD", .AssociationAddress2 = "", .AssociationCity = "GREEN BAY", .AssociationState = "WI", .AssociationZip = "54304",
                .AssociationEIN = "35-6982536", .AssociationID = 54, .CompensationAmount = 0, .VendorName = "CHARTER BOAT FISHING CORPORATION", .VendorFederalTaxID = "32-1568974"}
        With f1099
            .VendorAddress1 = "782 MOURNING DOVE ROAD" : .VendorAddress2 = ""
            .VendorCity = "MUNISING" : .VendorState = "MI" : .VendorZip = "49862"
            .BillingPhone = "(800) 266-4669" : .Type1099 = Enums.Ten99Types.Box1 : .VendorID = 54 : .Box1Rents = 2473 : .Box4FITWH = 515 : .Box7DirectSalesInd = False : .STinc1 = 2473 : .OvertimeComp = 85 : .TestAcctNum = "00001222"
        End With
        Return f1099
    End Function
    ''' <summary>
    ''' Sample NEC record. FATCAFilingRequirement is set but is not written, because FATCA output is
    ''' limited to MISC forms. DirectSalesInd "true", NonEmpComp 950, CashTips 120 and OvertimeComp
    ''' 85 are written.
    ''' </summary>
    Private Function BuildTestCase100() As Form1099
        Dim f1099 As Form1099 = New Form1099 With {.AssociationName = "GREAT LAKES HOME BUILDERS", .AssociationAddress1 = "3130 SOUTH RIDGE ROAD", .AssociationAddress2 = "", .AssociationCity = "GREEN BAY", .AssociationState = "WI", .AssociationZip = "54304",
                .AssociationEIN = "35-6982536", .AssociationID = 100, .CompensationAmount = 0, .VendorName = "CHARTER BOAT FISHING CORPORATION", .VendorFederalTaxID = "32-1568974"}
        With f1099
            .VendorAddress1 = "782 MOURNING DOVE RD" : .VendorAddress2 = ""
            .VendorCity = "MUNISING" : .VendorState = "MI" : .VendorZip = "49862"
            .BillingPhone = "(800) 266-4669" : .Type1099 = Enums.Ten99Types.NEC : .VendorID = 100 : .Box7DirectSalesInd = True : .Box1NonEmployee = 950 : .Box4FITWH = 515 : .FATCAFilingRequirement = True : .CashTips = 120 : .TreasTipOccupationCode1 = "201" : .OvertimeComp = 85 : .IsSoleProprietor = False : .TestAcctNum = "00001222"
        End With
        Return f1099
    End Function
    ''' <summary>
    ''' Sample NEC record for a sole proprietor with one state line and cash tips.
    ''' </summary>
    Private Function BuildTestCase101() As Form1099
        Dim f1099 As Form1099 = New Form1099 With {.AssociationName = "GREAT LAKES HOME BUILDERS", .AssociationAddress1 = "3130 SOUTH RIDGE ROAD", .AssociationAddress2 = "", .AssociationCity = "GREEN BAY", .AssociationState = "WI", .AssociationZip = "54304",
                .AssociationEIN = "35-6982536", .AssociationID = 101, .CompensationAmount = 0, .VendorName = "RICHARD K SMITH", .IsSoleProprietor = True, .VendorFederalTaxID = "388-88-4236"}
        With f1099
            .SSN = .VendorFederalTaxID
            .VendorAddress1 = "726 S PERKINS ST" : .VendorAddress2 = ""
            .VendorCity = "APPLETON" : .VendorState = "WI" : .VendorZip = "54913"
            .BillingPhone = "(800) 266-4669" : .Type1099 = Enums.Ten99Types.NEC : .VendorID = 101 : .Box1NonEmployee = 3562 : .StateTaxID1 = "036375692118001" : .StateAbbrv1 = "WI" : .STinc1 = 3562 : .CashTips = 120 : .TreasTipOccupationCode1 = "510" : .TestAcctNum = "0009523"
        End With
        Return f1099
    End Function
    ''' <summary>
    ''' Sample NEC record with federal withholding and two state lines, each with its own tax, ID
    ''' and income.
    ''' </summary>
    Private Function BuildTestCase102() As Form1099
        Dim f1099 As Form1099 = New Form1099 With {.AssociationName = "GREAT LAKES HOME BUILDERS", .AssociationAddress1 = "3130 SOUTH RIDGE ROAD", .AssociationAddress2 = "", .AssociationCity = "GREEN BAY", .AssociationState = "WI", .AssociationZip = "54304",
                .AssociationEIN = "35-6982536", .AssociationID = 102, .CompensationAmount = 0, .VendorName = "NICOLE M MARCOS", .IsSoleProprietor = True, .VendorFederalTaxID = "391-84-0751"}
        With f1099
            .SSN = .VendorFederalTaxID
            .VendorAddress1 = "9758 EAST COUNTY RD G" : .VendorAddress2 = ""
            .VendorCity = "SURING" : .VendorState = "WI" : .VendorZip = "54174"
            .BillingPhone = "(800) 266-4669" : .Type1099 = Enums.Ten99Types.NEC : .VendorID = 102 : .Box1NonEmployee = 3200 : .Box4FITWH = 315 : .StateAbbrv1 = "WI" : .StTax1 = 112 : .StateTaxID1 = "036375692557239" : .STinc1 = 1200 : .StateAbbrv2 = "MI" : .StTax2 = 203 : .StateTaxID2 = "35-6982536" : .STinc2 = 2000 : .TestAcctNum = "2238"
        End With
        Return f1099
    End Function
    ''' <summary>
    ''' Returns the first Len characters, or the input unchanged if it is no longer. A Nothing input
    ''' throws, and the caller's Catch reports that.
    ''' </summary>
    Function Trunc(input As String, Len As Integer) As String
        If input.Length > Len Then input = input.Substring(0, Len)
        Return input
    End Function
    ''' <summary>
    ''' Zero amounts produce no element. Other amounts are converted implicitly from Decimal to
    ''' String, so 1526D is passed as "1526".
    ''' </summary>
    Private Sub AppendNonzeroNode(xdoc As Xml.XmlDocument, parnode As Xml.XmlNode, nodename As String, nodevalue As Decimal)
        If nodevalue <> 0 Then AppendNode(xdoc, parnode, nodename, nodevalue)
    End Sub
    ''' <summary>
    ''' Commas, slashes and apostrophes are removed and backslashes become spaces. Periods are
    ''' removed only when the value is not numeric, so "4.50" keeps its decimal point while "ST.
    ''' LOUIS" becomes "ST LOUIS". An empty result adds nothing.
    ''' </summary>
    Private Sub AppendNode(xdoc As Xml.XmlDocument, parnode As Xml.XmlNode, nodename As String, nodevalue As String)
        nodevalue = nodevalue.Replace(",", "").Replace("/", "").Replace("\", " ").Replace("'", "")
        ' Commas are removed first, so a value like "3,200.50" passes IsNumeric and keeps its
        ' period.
        If Not IsNumeric(nodevalue) Then nodevalue = nodevalue.Replace(".", "")
        nodevalue = nodevalue.Trim
        If nodevalue <> "" Then parnode.AppendChild(CreateNode(xdoc, nodename, nodevalue))
    End Sub
    ''' <summary>
    ''' Writes an archive at zipfilename holding the single XML file. It returns False with the
    ''' exception message if any step fails.
    ''' </summary>
    Private Function Zip1099File(ByVal xmlfilename As String, ByVal zipfilename As String, ByRef ermsg As String) As Boolean
        Try
            ' Any existing archive at the path is removed so the new one starts from nothing.
            If File.Exists(zipfilename) Then
                File.Delete(zipfilename)
            End If
            Dim zipped As ICSharpCode.SharpZipLib.Zip.ZipFile = Create(zipfilename)
            Dim newFile As New FileInfo(xmlfilename)

            ' Add only queues the entry. The archive is written on CommitUpdate, and Close
            ' releases the file before TransmitToEllelor reads it.
            zipped.BeginUpdate()
            ' The entry is stored under the file's bare name, so no directory path is kept inside
            ' the archive.
            zipped.Add(newFile.FullName, newFile.Name)
            zipped.CommitUpdate()
            zipped.Close()

            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Sends the whole zip as one base64 batch and reports success only when the service answers
    ''' with error code 1. The URL returned by the service is copied to redirectURL before the code
    ''' is checked, so a failed batch can still set it.
    ''' </summary>
    Private Function TransmitToEllelor(ByVal zipfilepath As String, ByVal emailaddr As String, ByVal btesting As Boolean, ByVal password As String, ByRef ermsg As String, ByRef redirectURL As String) As Boolean
        Try
            Dim strb64 As String = ""
            strb64 = System.Convert.ToBase64String(File.ReadAllBytes(zipfilepath))

            Dim epAddress As String = "meldarosdk.nelcoportal.com"
            If btesting Then
                epAddress = "https://meldarosdk.nelcoportal.com/IntegrationService.svc"
                epAddress = "https://sdkdev.nelcoportal.com/IntegrationService.svc"
                epAddress = "https://meldarosdkdev.nelcoportal.com/IntegrationService.svc"
            Else
                epAddress = "https://meldaro.nelcoportal.com/IntegrationService.svc"
            End If
            Dim batch As New ellelor.Batch()
            batch.BatchData = strb64
            batch.BatchFormat = ellelor.BatchDataFormat.GWXml
            ' Compressed tells the service the batch data is a zip archive, which matches what
            ' Zip1099File produced.
            batch.Compressed = True
            batch.Email = emailaddr
            batch.FormType = 1
            ' PATS is set to true only in test mode.
            batch.PATS = IIf(btesting, True, False)
            batch.Password = password
            'creating SvcIntegrationClient
            Dim svcEllelor As New ellelor.IntegrationServiceClient
            Dim address As New EndpointAddress(epAddress)
            svcEllelor.Endpoint.Address = address
            Dim batchresp As ellelor.BatchResponse = Nothing
            ' On success the client is closed normally. On any failure it is aborted and the
            ' exception is rethrown, so the outer Catch puts its message into ermsg.
            Try
                batchresp = svcEllelor.Transmit(batch)
                svcEllelor.Close()
            Catch
                svcEllelor.Abort()
                Throw
            End Try

            redirectURL = batchresp.RedirectUrl
            ' Known negative codes are mapped to readable text, and any other code gets a generic
            ' support message. For example, code -3 gives "...Error code -3:", then a new line,
            ' then the schema-validation advice.
            If batchresp.ErrorCode <> 1 Then
                Dim errorDic = New Dictionary(Of Integer, String)
                errorDic.Add(-1, "Credential check fails.  Email or password is invalid or not authorized")
                errorDic.Add(-2, "No forms found. Resend batch.")
                errorDic.Add(-3, "Batch fails schema validation. Check validation errors, correct errors in batch and retransmit.")
                errorDic.Add(-8, "FormType is invalid.")
                errorDic.Add(-13, "Invalid batch data format.")
                errorDic.Add(-14, "Unsupported form type for GWCsv")
                errorDic.Add(-15, String.Join(vbNewLine, {"Password does not meet the new following requirements:",
                                                         "• At least 1 uppercase character (A-Z)",
                                                         "• At least 1 lowercase character (a-z)",
                                                         "• At least 1 digit (0-9)",
                                                         "• At least 10 characters",
                                                         "• At most 128 characters"}))

                ermsg = String.Format("An error occurred during transmission.  Ellelor Error code {0}:", batchresp.ErrorCode) _
                    & vbNewLine + If(errorDic.ContainsKey(batchresp.ErrorCode), errorDic(batchresp.ErrorCode), "Contact Brightfield Support")
                Return False
            End If
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Sends one account-setup request built from fixed values to the test or live endpoint. Any
    ''' exception from AccountSetup is caught by the inner block, so the function still returns
    ''' True. Only failures while building the request or client reach ermsg.
    ''' </summary>
    Private Function SetupEllelorAccount(ByVal btesting As Boolean, ByRef ermsg As String) As Boolean
        Try
            Dim epAddress As String = "meldarosdk.nelcoportal.com"
            If btesting Then
                epAddress = "https://meldarosdk.nelcoportal.com/IntegrationService.svc"
                epAddress = "https://sdkdev.nelcoportal.com/IntegrationService.svc"
            Else
                epAddress = "https://meldaro.nelcoportal.com/IntegrationService.svc"
            End If
            Dim acctaddr1 As String = "100 Example Street"
            Dim acctaddr2 As String = "ste 200"
            Dim acctcity As String = "Springfield"
            Dim acctcompanyname As String = "Brightfield"
            Dim acctemail As String = "john.doe@brightfield.example"
            Dim acctext As String = "200"
            Dim acctfname As String = "John"
            Dim acctlname As String = "Doe"
            Dim acctpwd As String = "<ACCOUNT_PASSWORD>"
            Dim acctphone As String = "555 555 0100"
            Dim acctstate As String = "AZ"
            Dim acctzip As String = "00000"
            Dim request As New ellelor.AccountRequest()
            request.Addr1 = acctaddr1
            request.Addr2 = acctaddr2
            request.City = acctcity
            request.CompanyName = acctcompanyname
            request.Email = acctemail
            request.Ext = acctext
            request.FName = acctfname
            request.LName = acctlname
            request.Password = acctpwd
            request.Phone = acctphone
            request.State = acctstate
            request.Zip = acctzip

            'creating SvcIntegrationClient
            Dim svcEllelor As New ellelor.IntegrationServiceClient
            Dim address As New EndpointAddress(epAddress)
            svcEllelor.Endpoint.Address = address
            Try
                svcEllelor.AccountSetup(request)
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Returns a new, unattached element holding the escaped value. If the element name is invalid
    ''' or the escaped text cannot be parsed as XML, it returns Nothing.
    ''' </summary>
    Private Function CreateNode(ByRef xDoc As Xml.XmlDocument, ByVal sName As String, ByVal val As String) As Xml.XmlNode
        Try
            'create an element node
            Dim xEle As Xml.XmlElement

            xEle = xDoc.CreateElement(sName)

            ' InnerXml parses markup, so the value is escaped first. For example, "J & J
            ' PHARMACEUTICALS INC" goes in as "J &amp; J ..." and reads back as plain text.
            xEle.InnerXml = CleanStringForXML(val)

            Return xEle
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Private Function CleanStringForXML(ByVal input As String) As String
        ' The ampersand must be escaped first. Otherwise the "&" inside the "&lt;", "&gt;" and
        ' other entities added below would be escaped a second time.
        input = input.Replace("&", "&amp;")
        input = input.Replace("<", "&lt;")
        input = input.Replace(">", "&gt;")
        input = input.Replace("""", "&quot;")
        input = input.Replace("'", "&apos;")
        Return input
    End Function
    ''' <summary>
    ''' One flag per sample record. Each flag that is set adds that record when the structure is
    ''' passed to BuildAndTransmitEllelorFile.
    ''' </summary>
    Public Structure AvailableTestCases
        Dim TC51 As Boolean
        Dim TC52 As Boolean
        Dim TC53 As Boolean
        Dim TC54 As Boolean
        Dim TC55 As Boolean
        Dim TC100 As Boolean
        Dim TC101 As Boolean
        Dim TC102 As Boolean
    End Structure
End Class
