''' <summary>
''' Checks one row of form data, given as a list of strings, against per-column regular expressions
''' and returns HTML-formatted messages for the cells that fail. LoadRules builds a shared rule list
''' on the first ValidateRow call, and every later row reuses it. Each rule pairs a form type and a
''' one-based column number with a display name, an HTML guideline and a pattern. ValidateRow takes
''' the form type from the first cell and looks up a rule for each later cell. It makes some
''' optional name patterns required, based on the value at index 22, and adds space checks before
''' reporting.
''' </summary>
Friend Class IrisValidator
	''' <summary>
	''' The private constructor blocks instances, since all state and entry points are shared.
	''' </summary>
	Private Sub New()
	End Sub
	''' <summary>
	''' Filled once by LoadRules and then only read by ValidateRow. A lookup takes the first rule
	''' whose form type and column number both match, so when two rules share that pair, the one
	''' earlier in the list wins.
	''' </summary>
	Private Shared rules As List(Of IrisValidationRule)

	''' <summary>
	''' Defines the full rule table for the two form types that have rules, "1099-NEC" and
	''' "1099-MISC". Both carry the same 21 column numbers with the same patterns and guidelines. A
	''' row whose first cell names any other form type finds no rules, so all of its cells pass.
	''' </summary>
	Private Shared Sub LoadRules()
		' The Nothing check makes the build happen only on the first call. Later ValidateRow calls
		' reuse the same list instead of recreating it for every row.
		If rules Is Nothing Then
			' Patterns with a minimum of 1, as in {1,35}, reject an empty value. Patterns with a
			' minimum of 0, as in {0,40}, accept it. ZIP example: "12309" and "123091234" pass,
			' while "12309-1234" fails on the dash and 8 digits fail. The state patterns match
			' upper case only, so "tx" fails. The phone pattern makes its whole group optional, so
			' an empty phone passes.
			rules = New List(Of IrisValidationRule) From {
			 New IrisValidationRule("1099-NEC", 4, "Payer Taxpayer ID Number*", "123-23-1234", "Digits and dashes only. Business TINs (EIN) must be in XX-XXXXXXX format. Caliber does not " &
				"support other Payer types", "^\d{2}-\d{7}$"),
			 New IrisValidationRule("1099-NEC", 6, "Payer Business or Entity Name Line 1", "Pat Rivera Company", "•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses 0, ampersand (&), and apostrophe (')<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'-]{0,40}$"),
			 New IrisValidationRule("1099-NEC", 7, "Payer Business or Entity Name Line 2", "", "•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses (), ampersand (&), apostrophe ('), slash (/), and percent (%)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'/%-]{0,40}$"),
			 New IrisValidationRule("1099-NEC", 13, "Payer Address Line 1*", "1234 Midway Rd", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) ampersand (&)<br />" &
				"apostrophe ( ' )<br />" &
				"period ( . ) hash ( # )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 &'.#-]{1,35}$"),
			 New IrisValidationRule("1099-NEC", 14, "Payer Address Line 2", "", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) ampersand (&)<br />" &
				"apostrophe ( ' )<br />" &
				"period ( . ) hash ( # )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 &'.#-]{0,35}$"),
			 New IrisValidationRule("1099-NEC", 15, "Payer City/Town*", "Dallas", "•Length: Max 40 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) ampersand (&)<br />" &
				"apostrophe ( ' )<br />" &
				"period ( . ) space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 &'.-]{1,40}$"),
			 New IrisValidationRule("1099-NEC", 16, "Payer State/Province/Territory *", "Texas (TX)", "•Must be entered as their 2 letter abbreviation<br />" &
				"•Link to 2 letter abbreviation: https://www.irs.gov/pub/irsutl/zip_code_and_state_abbreviations.pdf",
				"^(AL|AK|AZ|AR|CA|CO|CT|DE|DC|FL|GA|HI|ID|IL|IN|IA|KS|KY|LA|ME|MD|MA|MI|MN|MS|MO|MT|NE|NV|NH|NJ|NM|NY|NC|ND|OH|OK|OR|PA|RI|SC|SD|TN|TX|UT|VT|VA|WA|WV|WI|WY|AS|FM|GU|MH|MP|PW|PR|VI|AA|AE|AP)$"),
			 New IrisValidationRule("1099-NEC", 17, "Payer ZIP/Postal Code*", "12309", "ZIP/Postal Code must be exactly 5, 9 or 12 digits<br />", "^\d{5}(\d{4})?(\d{3})?$"),
			 New IrisValidationRule("1099-NEC", 19, "Payer Phone", "2145555555", "•Domestic Phone must be in one of the following formats: 1231231234, 123-123-1234, (123) 123-1234<br />" &
				"•International Phone must be 15 digits or less and may only include the " & Chr(34) & "+" & Chr(34) & " symbol at the beginning",
				"^(?:\d{10}|\d{3}-\d{3}-\d{4}|\(\d{3}\) \d{3}-\d{4}|\+?\d{1,15})?$"),
			 New IrisValidationRule("1099-NEC", 22, "Recipient Taxpayer ID Number", "123-23-1234", "•Business TINs (EIN, QI-EIN) must be in XX-XXXXXXX format<br />" &
				"•Individual TINs (SSN, ITIN, ATIN) must be in XXX-XX-XXXX format<br />" &
				"•Undeterminable TINs (UND) must be in XXXXXXXXX format", "^(?:\d{2}-\d{7}|\d{3}-\d{2}-\d{4}|\d{9})$"),
			 New IrisValidationRule("1099-NEC", 24, "Recipient Business or Entity Name Line 1", "ABC123", "•Required if Name Type = " & Chr(34) & "B" & Chr(34) & " (Business)<br />" &
				"•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses 0, ampersand (&), and apostrophe (')<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'-]{0,40}$"),
			 New IrisValidationRule("1099-NEC", 25, "Recipient Business or Entity Name Line 2", "", "•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses (), ampersand (&), apostrophe ('), slash (/), and percent (%)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'/%-]{0,40}$"),
			 New IrisValidationRule("1099-NEC", 26, "Recipient First Name", "Alex", "•Required if Name Type = " & Chr(34) & "I" & Chr(34) & " (Indiviual)<br />" &
				"•Required if Last Name is filled out<br />" &
				"•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-NEC", 27, "Recipient Middle Name", "Morgan", "•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-NEC", 28, "Recipient Last Name (Surname)", "Rivera", "•Required if Name Type = " & Chr(34) & "I" & Chr(34) & " (Individual)<br />" &
				"•Required if First Name is filled out<br />" &
				"•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-NEC", 29, "Recipient Suffix", "", "•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-NEC", 31, "Recipient Address Line 1*", "1234 Midway Rd", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) slash ( / )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 /-]{1,35}$"),
			 New IrisValidationRule("1099-NEC", 32, "Recipient Address Line 2", "", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) slash ( / )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 /-]{0,35}$"),
			 New IrisValidationRule("1099-NEC", 33, "Recipient City/Town*", "Dallas", "•Length: Max 40 characters<br />" &
				"•May only be alphabet characters and the following special characters: space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 ]{1,40}$"),
			 New IrisValidationRule("1099-NEC", 34, "Recipient State/Province/Territory *", "TX", "[Domestic]<br />" &
				"•Must be entered as their 2 letter abbreviation<br />" &
				"•Link to 2 letter abbreviation: https://www.irs.gov/pub/irsutl/zip_code_and_state_abbreviations.pdf<br />" &
				"<br />" &
				"[Foreign] NOTE: Caliber does not support nor validate foreign addresses and these may need directly edited in the CSV file.<br />" &
				"•Length: Max 17 characters<br />" &
				"•Alpha-numeric characters (A-Z, 0-9) and spaces only<br />" &
				"•May not contain leading, trailing, and adjacent spaces",
				"^(AL|AK|AZ|AR|CA|CO|CT|DE|DC|FL|GA|HI|ID|IL|IN|IA|KS|KY|LA|ME|MD|MA|MI|MN|MS|MO|MT|NE|NV|NH|NJ|NM|NY|NC|ND|OH|OK|OR|PA|RI|SC|SD|TN|TX|UT|VT|VA|WA|WV|WI|WY|AS|FM|GU|MH|MP|PW|PR|VI|AA|AE|AP)$"),
			 New IrisValidationRule("1099-NEC", 35, "Recipient ZIP/Postal Code*", "12309", "[Domestic]<br />" &
				"•Length: Exactly 5, 9 or 12 characters<br />" &
				"•Digits only<br />" &
				"<br />" &
				"NOTE: Caliber does not support nor validate foreign addresses and these may need directly edited in the CSV file.<br />" &
				"[Foreign]<br />" &
				"•Length: Max 9 characters<br />" &
				"•Alpha-numeric characters only (A-Z, 0-9)", "^\d{5}(\d{4})?(\d{3})?$"),
			 New IrisValidationRule("1099-MISC", 4, "Payer Taxpayer ID Number*", "123-23-1234", "Digits and dashes only. Business TINs (EIN) must be in XX-XXXXXXX format. Caliber does not " &
				"support other Payer types", "^\d{2}-\d{7}$"),
			 New IrisValidationRule("1099-MISC", 6, "Payer Business or Entity Name Line 1", "Pat Rivera Company", "•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses 0, ampersand (&), and apostrophe (')<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'-]{0,40}$"),
			 New IrisValidationRule("1099-MISC", 7, "Payer Business or Entity Name Line 2", "", "•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses (), ampersand (&), apostrophe ('), slash (/), and percent (%)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'/%-]{0,40}$"),
			 New IrisValidationRule("1099-MISC", 13, "Payer Address Line 1*", "1234 Midway Rd", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) ampersand (&)<br />" &
				"apostrophe ( ' )<br />" &
				"period ( . ) hash ( # )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 &'.#-]{1,35}$"),
			 New IrisValidationRule("1099-MISC", 14, "Payer Address Line 2", "", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) ampersand (&)<br />" &
				"apostrophe ( ' )<br />" &
				"period ( . ) hash ( # )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 &'.#-]{0,35}$"),
			 New IrisValidationRule("1099-MISC", 15, "Payer City/Town*", "Dallas", "•Length: Max 40 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) ampersand (&)<br />" &
				"apostrophe ( ' )<br />" &
				"period ( . ) space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 &'.-]{1,40}$"),
			 New IrisValidationRule("1099-MISC", 16, "Payer State/Province/Territory *", "Texas (TX)", "•Must be entered as their 2 letter abbreviation<br />" &
				"•Link to 2 letter abbreviation: https://www.irs.gov/pub/irsutl/zip_code_and_state_abbreviations.pdf",
				"^(AL|AK|AZ|AR|CA|CO|CT|DE|DC|FL|GA|HI|ID|IL|IN|IA|KS|KY|LA|ME|MD|MA|MI|MN|MS|MO|MT|NE|NV|NH|NJ|NM|NY|NC|ND|OH|OK|OR|PA|RI|SC|SD|TN|TX|UT|VT|VA|WA|WV|WI|WY|AS|FM|GU|MH|MP|PW|PR|VI|AA|AE|AP)$"),
			 New IrisValidationRule("1099-MISC", 17, "Payer ZIP/Postal Code*", "12309", "ZIP/Postal Code must be exactly 5, 9 or 12 digits<br />", "^\d{5}(\d{4})?(\d{3})?$"),
			 New IrisValidationRule("1099-MISC", 19, "Payer Phone", "2145555555", "•Domestic Phone must be in one of the following formats: 1231231234, 123-123-1234, (123) 123-1234<br />" &
				"•International Phone must be 15 digits or less and may only include the " & Chr(34) & "+" & Chr(34) & " symbol at the beginning",
				"^(?:\d{10}|\d{3}-\d{3}-\d{4}|\(\d{3}\) \d{3}-\d{4}|\+?\d{1,15})?$"),
			 New IrisValidationRule("1099-MISC", 22, "Recipient Taxpayer ID Number", "123-23-1234", "•Business TINs (EIN, QI-EIN) must be in XX-XXXXXXX format<br />" &
				"•Individual TINs (SSN, ITIN, ATIN) must be in XXX-XX-XXXX format<br />" &
				"•Undeterminable TINs (UND) must be in XXXXXXXXX format", "^(?:\d{2}-\d{7}|\d{3}-\d{2}-\d{4}|\d{9})$"),
			 New IrisValidationRule("1099-MISC", 24, "Recipient Business or Entity Name Line 1", "ABC123", "•Required if Name Type = " & Chr(34) & "B" & Chr(34) & " (Business)<br />" &
				"•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses 0, ampersand (&), and apostrophe (')<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'-]{0,40}$"),
			 New IrisValidationRule("1099-MISC", 25, "Recipient Business or Entity Name Line 2", "", "•Length: Max 40 characters<br />" &
				"•May only contain alphabet letters, numbers, blank space (), and the following special characters: hyphen (-), pound (#), parentheses (), ampersand (&), apostrophe ('), slash (/), and percent (%)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 #()&'/%-]{0,40}$"),
			 New IrisValidationRule("1099-MISC", 26, "Recipient First Name", "Alex", "•Required if Name Type = " & Chr(34) & "I" & Chr(34) & " (Indiviual)<br />" &
				"•Required if Last Name is filled out<br />" &
				"•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-MISC", 27, "Recipient Middle Name", "Morgan", "•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-MISC", 28, "Recipient Last Name (Surname)", "Rivera", "•Required if Name Type = " & Chr(34) & "I" & Chr(34) & " (Individual)<br />" &
				"•Required if First Name is filled out<br />" &
				"•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-MISC", 29, "Recipient Suffix", "", "•Length: Max 20 characters<br />" &
				"•May only contain alphabet letters, blanks ( ) and hyphens (-)<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z -]{0,20}$"),
			 New IrisValidationRule("1099-MISC", 31, "Recipient Address Line 1*", "1234 Midway Rd", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) slash ( / )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 /-]{1,35}$"),
			 New IrisValidationRule("1099-MISC", 32, "Recipient Address Line 2", "", "•Length: Max 35 characters<br />" &
				"•May only be alpha-numeric characters and the following special characters: hyphen ( - ) slash ( / )<br />" &
				"space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 /-]{0,35}$"),
			 New IrisValidationRule("1099-MISC", 33, "Recipient City/Town*", "Dallas", "•Length: Max 40 characters<br />" &
				"•May only be alphabet characters and the following special characters: space ( )<br />" &
				"•May not contain leading, trailing, and adjacent spaces", "^[a-zA-Z0-9 ]{1,40}$"),
			 New IrisValidationRule("1099-MISC", 34, "Recipient State/Province/Territory *", "TX", "[Domestic]<br />" &
				"•Must be entered as their 2 letter abbreviation<br />" &
				"•Link to 2 letter abbreviation: https://www.irs.gov/pub/irsutl/zip_code_and_state_abbreviations.pdf<br />" &
				"<br />" &
				"[Foreign] NOTE: Caliber does not support nor validate foreign addresses and these may need directly edited in the CSV file.<br />" &
				"•Length: Max 17 characters<br />" &
				"•Alpha-numeric characters (A-Z, 0-9) and spaces only<br />" &
				"•May not contain leading, trailing, and adjacent spaces",
				"^(AL|AK|AZ|AR|CA|CO|CT|DE|DC|FL|GA|HI|ID|IL|IN|IA|KS|KY|LA|ME|MD|MA|MI|MN|MS|MO|MT|NE|NV|NH|NJ|NM|NY|NC|ND|OH|OK|OR|PA|RI|SC|SD|TN|TX|UT|VT|VA|WA|WV|WI|WY|AS|FM|GU|MH|MP|PW|PR|VI|AA|AE|AP)$"),
			 New IrisValidationRule("1099-MISC", 35, "Recipient ZIP/Postal Code*", "12309", "[Domestic]<br />" &
				"•Length: Exactly 5, 9 or 12 characters<br />" &
				"•Digits only<br />" &
				"<br />" &
				"NOTE: Caliber does not support nor validate foreign addresses and these may need directly edited in the CSV file.<br />" &
				"[Foreign]<br />" &
				"•Length: Max 9 characters<br />" &
				"•Alpha-numeric characters only (A-Z, 0-9)", "^\d{5}(\d{4})?(\d{3})?$")}
		End If
	End Sub

	''' <summary>
	''' Returns an empty string when every checked cell passes. Otherwise it returns one HTML
	''' message per failing cell, in column order, joined by paragraph separators. Index 0 must hold
	''' the form type, and it is never validated itself. An empty list makes the formColumns(0) read
	''' throw before any rule is consulted.
	''' </summary>
	Public Shared Function ValidateRow(formColumns As List(Of String)) As String
		' Collects one entry per failing cell. Its order follows the loop, so the messages appear
		' in column order.
		Dim messages As New List(Of String)

		Dim formType As String = formColumns(0)

		' Must run before the rule lookup below, because the shared list stays Nothing until the
		' first load.
		LoadRules()

		Dim b3RecipientNameControlColumns As Integer() = {24, 26, 28}
		' Starts at 1 because index 0 is the form type. Indexes whose rule column has no entry,
		' such as index 22 (column 23) or anything past index 34, are walked but left unchecked.
		For i As Integer = 1 To formColumns.Count - 1
			' This local copy of the loop index is what the lookup lambda below captures.
			Dim columnNumber As Integer = i
			' If an element is Nothing, the regex call further down throws instead of reporting a
			' message.
			Dim val As String = formColumns(i)

			' Rule columns count from 1 and list indexes from 0, so index i is checked by the rule
			' for column i + 1. For example, formColumns(3) is checked by the rule with column 4,
			' the payer TIN pattern. formColumns(34) is checked by column 35, the recipient ZIP
			' pattern.
			Dim rule As IrisValidationRule = rules.FirstOrDefault(Function(r) r.FormType = formType AndAlso r.ColumnNumber = columnNumber + 1) 'HACK since im 0 based

			' Nothing means this column has no rule for this form type, so the cell is skipped
			' without any message.
			If Not rule Is Nothing Then
				' The pattern is copied into a local so the Replace below only changes this row's
				' copy. The shared rule keeps its optional form for the next row.
				Dim reg As String = rule.RegExp

				' Index 22 (rule column 23) is compared to "B" and "I" to turn an optional field into
				' a required one. This applies to rule column 24 when it holds "B", and to rule
				' columns 26 and 28 when it holds "I". Index 22 is only read when a rule exists for
				' the current index, so shorter rows never reach it.
				If (columnNumber + 1 = 24 AndAlso formColumns(22) = "B") OrElse ({26, 28}.Contains(columnNumber + 1) AndAlso formColumns(22) = "I") Then
					' Replacing "{0" with "{1" only changes the lower length bound. For example,
					' "^[a-zA-Z -]{0,20}$" becomes "^[a-zA-Z -]{1,20}$", so an empty first name
					' now fails when index 22 holds "I". Patterns that have no "{0", such as the
					' state list, are left as they are.
					reg = reg.Replace("{0", "{1")
				End If

				' The regex alone accepts spaces anywhere within its character class, so the three
				' string checks enforce the rule against leading, trailing and doubled spaces. For
				' example, "Dallas " matches "^[a-zA-Z0-9 ]{1,40}$" but fails on EndsWith, and
				' "Fort  Worth" fails on the double space. An empty value never trips these
				' checks, so only its pattern decides whether it passes.
				If Not System.Text.RegularExpressions.Regex.IsMatch(val, reg) OrElse val.StartsWith(" ") OrElse val.EndsWith(" ") OrElse val.Contains("  ") Then
					' Only the cell value is HTML-encoded, because the guideline text already
					' contains "<br />" markup that must render as-is. The length is included so
					' that hidden spaces or over-long values show up in the message.
					messages.Add($"The value '<b>{System.Net.WebUtility.HtmlEncode(val)}</b>' (length: {val.Length}) for '<b>{rule.FieldName}</b>' does not meet one or more these guidelines:<br /> {rule.FormatGuideline}")
				End If
			End If
		Next

		' Only inner separators are placed between messages, so the outermost "<p>" and "</p>" are
		' not part of the result. One message comes back unchanged, and an empty list gives an
		' empty string.
		Return String.Join("</p>" & vbNewLine & "<p>", messages)
	End Function

	''' <summary>
	''' An immutable holder for one column's check. ValidateRow matches on FormType and
	''' ColumnNumber, tests RegExp, and shows FieldName and FormatGuideline when a cell fails.
	''' </summary>
	Public Class IrisValidationRule
		''' <summary>
		''' The column number arrives as text and is converted here to the integer that ValidateRow
		''' compares with its index plus one. Text that CInt cannot read as a number makes
		''' construction throw.
		''' </summary>
		Public Sub New(FormType As String, columnNumber As String, fieldName As String, exampleValue As String, formatGuideline As String, regExp As String)
			Me.FormType = FormType
			' CInt also rounds any fractional text to a whole number, so the stored value is
			' always an Integer lookup key.
			Me.ColumnNumber = CInt(columnNumber)
			Me.FieldName = fieldName
			Me.ExampleValue = exampleValue
			Me.FormatGuideline = formatGuideline
			Me.RegExp = regExp
		End Sub

		''' <summary>
		''' Compared with the row's first cell when ValidateRow looks up a rule.
		''' </summary>
		Public ReadOnly Property FormType As String
		''' <summary>
		''' A one-based column position. Index 0 of the row maps to column 1.
		''' </summary>
		Public ReadOnly Property ColumnNumber As Integer
		''' <summary>
		''' Inserted into failure messages as bold text without encoding.
		''' </summary>
		Public ReadOnly Property FieldName As String
		Public ReadOnly Property ExampleValue As String
		''' <summary>
		''' An HTML fragment whose "&lt;br /&gt;" tags become line breaks in the failure message. It
		''' is inserted as-is, not encoded.
		''' </summary>
		Public ReadOnly Property FormatGuideline As String
		''' <summary>
		''' All patterns in the table are anchored with "^" and "$", so the whole cell must match,
		''' not just a part of it. ValidateRow may raise a "{0" lower bound to "{1" on a local copy,
		''' but this value stays unchanged.
		''' </summary>
		Public ReadOnly Property RegExp As String
	End Class
End Class
