' Builds several ready-made ways of writing a contact's name from up to two people's first name,
' middle initial, last name, title and suffix, plus an optional third-party company, and shows
' each one as a radio button caption. Edits to any name part or suffix rebuild all captions
' through AdjustRBText. A separate handler rebuilds the list of names shared with the phone and
' email sub-controls. Picking an entry in cmbNameOptions checks the radio whose caption matches
' it, except while _Loading is set.
Imports Common_Objects
Imports AlmeVo.Enums
Partial Public Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Picks one of four layouts depending on which person has any name part filled, then writes
    ''' rFFL, rFLFL, rTTFL, rTTL and rFF together, so all five captions stay consistent.
    ''' </summary>
    Private Sub AdjustRBText()
        ' A person counts as missing only when first name, middle initial and last name are all
        ' empty.
        Dim FName1Missing As Boolean = txtFirstName1.Text = "" And txtMI1.Text = "" And txtLastName1.Text = ""
        Dim FName2Missing As Boolean = txtFirstName2.Text = "" And txtMI2.Text = "" And txtLastName2.Text = ""
        Dim LastNameIdentical As Boolean = False
        ' A middle initial gets a trailing period added if it lacks one, so "T" becomes "T." and
        ' "T." is left as is.
        Dim MI1 As String = IIf(txtMI1.Text <> "" And Not txtMI1.Text.EndsWith("."), txtMI1.Text & ".", txtMI1.Text)
        Dim MI2 As String = IIf(txtMI2.Text <> "" And Not txtMI2.Text.EndsWith("."), txtMI2.Text & ".", txtMI2.Text)
        ' The company is appended to every caption, but only when the checkbox is checked and the
        ' company text is not empty.
        Dim w3rdParty As String = IIf(chk3rdParty.Checked And txt3rdPartyCompany.Text <> "", ", " & txt3rdPartyCompany.Text, "")

        ' Last names are treated as identical when they match, when the second person has no first
        ' or last name, or when one is a prefix of the other, e.g. "Smith" and "Smi" while typing.
        If txtLastName1.Text = txtLastName2.Text Or (txtLastName2.Text = "" And txtFirstName2.Text = "") Then
            LastNameIdentical = True
        ElseIf txtLastName1.Text.Length >= txtLastName2.Text.Length Then
            ' An empty second last name would match as an empty prefix, so the second condition
            ' keeps it from counting.
            If txtLastName1.Text.Substring(0, txtLastName2.Text.Length) = txtLastName2.Text And txtLastName1.Text.Substring(0, txtLastName2.Text.Length) <> "" Then
                LastNameIdentical = True
            End If
        Else
            ' Here the first last name is the shorter one, and an empty first last name is
            ' excluded in the same way.
            If txtLastName2.Text.Substring(0, txtLastName1.Text.Length) = txtLastName1.Text And txtLastName1.Text <> "" Then
                LastNameIdentical = True
            End If
        End If

        'Assign gender title

        Dim Title1 As String = IIf(cboTitle1.SelectedItem = "", "Mr.", cboTitle1.SelectedItem)
        ' With no selection, the first title falls back to "Mr."; the second falls back to "Mrs."
        ' only when the last names are treated as identical.
        Dim Title2 As String = IIf(cboTitle2.SelectedItem = "" And LastNameIdentical, "Mrs.", cboTitle2.SelectedItem)
        Dim ar As New ArrayList
        ' With no names entered, fixed sample names show what each format looks like.
        If FName1Missing And FName2Missing Then
            rFFL.Text = "John T. and Jane S. Doe" & w3rdParty
            rFLFL.Text = "John T. or Jane S. Doe" & w3rdParty
            rTTFL.Text = Title1 & " and " & Title2 & " John T. Doe" & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & w3rdParty
            rTTL.Text = Title1 & " and " & Title2 & " Doe" & w3rdParty
            rFF.Text = "John and Jane" & w3rdParty

        ElseIf Not FName1Missing And FName2Missing Then
            ' With only the first person, rFFL and rFLFL come out the same because there is no
            ' second name to join with "and"/"or".
            rFFL.Text = txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " " & txtLastName1.Text & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & w3rdParty
            rFLFL.Text = txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " " & txtLastName1.Text & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & w3rdParty
            rTTFL.Text = Title1 & " " & txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " " & txtLastName1.Text & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & w3rdParty
            rTTL.Text = Title1 & " " & txtLastName1.Text & w3rdParty
            rFF.Text = txtFirstName1.Text & w3rdParty
        ElseIf FName1Missing And Not FName2Missing Then
            ' Mirrors the previous branch for the second person, using Title2 and the second
            ' suffix.
            rFFL.Text = txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName2.Text & IIf(cbiSuffix2nd.Text <> "", ", " & cbiSuffix2nd.Text, "") & w3rdParty
            rFLFL.Text = txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName2.Text & IIf(cbiSuffix2nd.Text <> "", ", " & cbiSuffix2nd.Text, "") & w3rdParty
            rTTFL.Text = Title2 & " " & txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName2.Text & IIf(cbiSuffix2nd.Text <> "", ", " & cbiSuffix2nd.Text, "") & w3rdParty
            rTTL.Text = Title2 & " " & txtLastName2.Text & w3rdParty
            rFF.Text = txtFirstName2.Text & w3rdParty
        ElseIf Not FName1Missing And Not FName2Missing Then
            ' Different last names: each person is written out in full with their own suffix,
            ' joined by "and" (rFFL, rTTFL) or "or" (rFLFL).
            If Not LastNameIdentical Then
                rFFL.Text = txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " " & txtLastName1.Text & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & " and " & txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName2.Text & IIf(cbiSuffix2nd.Text <> "", ", " & cbiSuffix2nd.Text, "") & w3rdParty
                rFLFL.Text = txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " " & txtLastName1.Text & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & " or " & txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName2.Text & IIf(cbiSuffix2nd.Text <> "", ", " & cbiSuffix2nd.Text, "") & w3rdParty
                rTTFL.Text = Title1 & " " & txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " " & txtLastName1.Text & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & " and " & Title2 & " " & txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName2.Text & IIf(cbiSuffix2nd.Text <> "", ", " & cbiSuffix2nd.Text, "") & w3rdParty
                rTTL.Text = Title1 & " " & txtLastName1.Text & " and " & Title2 & " " & txtLastName2.Text & w3rdParty
                rFF.Text = txtFirstName1.Text & " and " & txtFirstName2.Text & w3rdParty
            Else
                ' Shared last name: both first names are followed by the first last name once,
                ' e.g. "John T. and Jane S. Smith"; only rTTFL keeps a suffix, and only the first
                ' person's.
                rFFL.Text = txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " and " & txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName1.Text & w3rdParty
                rFLFL.Text = txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " or " & txtFirstName2.Text & IIf(MI2 <> "", " " & MI2, "") & " " & txtLastName1.Text & w3rdParty
                rTTFL.Text = Title1 & " and " & Title2 & " " & txtFirstName1.Text & IIf(MI1 <> "", " " & MI1, "") & " " & txtLastName1.Text & IIf(cbiSuffix1st.Text <> "", ", " & cbiSuffix1st.Text, "") & w3rdParty
                rTTL.Text = Title1 & " and " & Title2 & " " & txtLastName1.Text & w3rdParty
                rFF.Text = txtFirstName1.Text & " and " & txtFirstName2.Text & w3rdParty
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler for text and selection changes of every name part and suffix control, so any
    ''' edit refreshes the captions.
    ''' </summary>
    Private Sub txtFirstName1_TextChanged(sender As Object, e As EventArgs) Handles txtLastName2.TextChanged, txtMI1.TextChanged, txtLastName1.TextChanged, txtMI2.TextChanged, cbiSuffix1st.TextChanged, cbiSuffix2nd.TextChanged, txtFirstName2.TextChanged, txtFirstName1.TextChanged, cbiSuffix2nd.SelectedIndexChanged, cbiSuffix1st.SelectedIndexChanged
        AdjustRBText()
    End Sub


    ''' <summary>
    ''' Copies the entity name into txtOther while txtOther is empty or one is a prefix of the
    ''' other. Example: txtOther "Acme" and entity "Acme Co" gets copied, but txtOther "Beta" stops
    ''' the copying. Clearing the entity matches as an empty prefix and clears txtOther.
    ''' </summary>
    Private Sub txtEntity_TextChanged(sender As Object, e As EventArgs) Handles txtEntity.TextChanged
        Dim FIsEntity As Boolean = False
        If txtOther.Text = "" Then
            FIsEntity = True
        ElseIf txtEntity.Text.Length >= txtOther.Text.Length Then
            If txtEntity.Text.Substring(0, txtOther.Text.Length) = txtOther.Text Then
                FIsEntity = True
            End If
        Else
            If txtOther.Text.Substring(0, txtEntity.Text.Length) = txtEntity.Text Then
                FIsEntity = True
            End If
        End If
        If FIsEntity Then
            txtOther.Text = txtEntity.Text
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the name choices passed to the phone and email controls; each ListItem pairs
    ''' display text with a NameOptions value.
    ''' </summary>
    Private Sub NameChanged_TextChanged(sender As Object, e As EventArgs) Handles txtEntity.TextChanged, txtLastName1.TextChanged, txtFirstName2.TextChanged, txtLastName2.TextChanged, txtFirstName1.TextChanged, txtDisplayName.TextChanged
        'Setup Phones' ListOfNames
        Dim ar As New List(Of ListItem)
        If txtFirstName1.Text <> "" Then ar.Add(New ListItem(txtFirstName1.Text & " " & txtLastName1.Text, NameOptions.First_First_Last))
        If txtFirstName2.Text <> "" Then ar.Add(New ListItem(txtFirstName2.Text & " " & txtLastName2.Text, NameOptions.Second_First_Last))
        If txtEntity.Text <> "" Then ar.Add(New ListItem(txtEntity.Text, NameOptions.Entity))
        ' A combined entry from txtDisplayName is offered only when there is no entity and both
        ' first names are filled.
        If txtEntity.Text = "" And txtFirstName1.Text <> "" And txtFirstName2.Text <> "" Then ar.Add(New ListItem(txtDisplayName.Text, NameOptions.Both_First_Last))
        ' If only the first last name is given, it is offered on its own and tagged as
        ' First_First_Last.
        If txtFirstName1.Text = "" And txtFirstName2.Text = "" And txtLastName1.Text <> "" And txtEntity.Text = "" Then ar.Add(New ListItem(txtLastName1.Text, NameOptions.First_First_Last))
        ' Both sub-controls receive the same list instance, each only if it exists.
        If uPhones IsNot Nothing Then uPhones.ListOfNames = ar
        If uEmail IsNot Nothing Then uEmail.ListOfNames = ar

    End Sub

    ''' <summary>
    ''' Keeps the radio buttons in step with the combo selection; ignored during loading and when
    ''' nothing is selected.
    ''' </summary>
    Private Sub cmbNameOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNameOptions.SelectedIndexChanged
        If Not _Loading Then
            If cmbNameOptions.SelectedItem Is Nothing Then Exit Sub

            ' Nothing changes when the chosen entry equals the current display name.
            If cmbNameOptions.SelectedItem <> txtDisplayName.Text Then
                If rPerson.Checked Then
                    If rFFL.Text = cmbNameOptions.SelectedItem.ToString Then
                        rFFL.Checked = True
                    ElseIf rFLFL.Text = cmbNameOptions.SelectedItem.ToString Then
                        rFLFL.Checked = True
                    ElseIf rTTFL.Text = cmbNameOptions.SelectedItem.ToString Then
                        rTTFL.Checked = True
                    ElseIf rTTL.Text = cmbNameOptions.SelectedItem.ToString Then
                        rTTL.Checked = True
                    ElseIf rFF.Text = cmbNameOptions.SelectedItem.ToString Then
                        rFF.Checked = True
                    Else
                        cmbNameOptions.SelectedItem.ToString()
                        ' A choice that matches none of the five captions is treated as a custom
                        ' name; this matching happens only when rPerson is checked.
                        rOther.Checked = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub txtDisplayName_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayName.TextChanged
    End Sub
End Class
