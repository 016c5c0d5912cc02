' Represents one release record (number, date, link and a list of change entries) and renders it
' as a plain-text or HTML release note. Rows come in through the DataRow constructor, and
' LoadChanges fills the change list from the LoadVersionChanges procedure. Text, HTML and Delete
' call LoadChanges only while the list is still Nothing. Both renderers walk the list in stored
' order and start a category heading whenever the category differs from the previous entry. Save
' and Delete go through Globals.DT, and Delete removes the child changes after the version itself.
Imports AlmeVo

Public Class CaliberVersion

   Private mVersionID As Integer
   Private mVersionNumber As String = ""
   Private mVersionDate As Date
   ''' <summary>
   ''' Stays Nothing until LoadChanges or the Changes getter sets it. The renderers and Delete treat
   ''' Nothing as the signal to load from the database.
   ''' </summary>
   Private mChanges As ArrayList
   Private mURL As String = ""

   Public Property VersionID() As Integer
      Get
         Return mVersionID
      End Get
      Set(ByVal value As Integer)
         mVersionID = value
      End Set
   End Property

   Public Property VersionNumber() As String
      Get
         Return mVersionNumber
      End Get
      Set(ByVal value As String)
         mVersionNumber = value
      End Set
   End Property

   Public Property VersionDate() As Date
      Get
         Return mVersionDate
      End Get
      Set(ByVal value As Date)
         mVersionDate = value
      End Set
   End Property

   ''' <summary>
   ''' The getter creates an empty list instead of loading one. Reading Changes before Text, HTML or
   ''' Delete therefore leaves those methods using that empty or caller-filled list, not the stored
   ''' changes.
   ''' </summary>
   Public Property Changes() As ArrayList
      Get
         If mChanges Is Nothing Then mChanges = New ArrayList
         Return mChanges
      End Get
      Set(ByVal value As ArrayList)
         mChanges = value
      End Set
   End Property


   Public Property URL() As String
      Get
         Return mURL
      End Get
      Set(ByVal value As String)
         mURL = value
      End Set
   End Property

   Public Overrides Function ToString() As String
      Return mVersionNumber
   End Function

   Public Sub New()

   End Sub

   Public Sub New(dr As DataRow)

      mVersionID = xNullFunctions.iNull(dr("VersionID"), 0, True)
      mVersionNumber = xNullFunctions.sNull(dr("VersionNumber"), 0, True)
      mVersionDate = xNullFunctions.dNull(dr("VersionDate"), 0, True)
      mURL = xNullFunctions.sNull(dr("URL"), 0, True)

   End Sub

   ''' <summary>
   ''' cr is the caller's line break, and AppendLine adds the platform newline after it, so header
   ''' lines end with cr plus a newline and bullet lines with vbNewLine plus a newline. Grouping
   ''' compares only with the previous entry: categories A, A, B give header A, two bullets, a blank
   ''' cr line, header B and one bullet, while A, B, A prints the A header twice.
   ''' </summary>
   Public Function Text(cr As String) As String

      If mChanges Is Nothing Then LoadChanges()
      Dim sb As New System.Text.StringBuilder
      Dim sCategory As String = ""
      Dim bFirst As Boolean = True

      sb.AppendLine("Version Number: " & mVersionNumber & cr)
      sb.AppendLine("Release Date:   " & mVersionDate.ToShortDateString() & cr)
      sb.AppendLine(cr)
      sb.AppendLine(cr)

      For Each chg As CaliberVersionChange In mChanges

         If sCategory <> chg.Category Then

            If bFirst Then
               bFirst = False
            Else
               sb.AppendLine(cr)
            End If

            sb.AppendLine(chg.Category.ToUpper & cr)

            sCategory = chg.Category
         End If

         sb.AppendLine("    • " & chg.ChangeText & vbNewLine)

      Next

      ' The replacement runs over the whole built string, so <br> or <br /> stored in change text
      ' becomes cr in the output.
      Return sb.ToString.Replace("<br>", cr).Replace("<br />", cr)

   End Function

   ''' <summary>
   ''' Uses the same grouping as Text, with a blue upper-case category row, a spacer row before
   ''' every heading except the first, and one bullet row per change. Number, date and change text
   ''' go in without encoding, so any markup inside them is rendered.
   ''' </summary>
   Public Function HTML() As String

      If mChanges Is Nothing Then LoadChanges()
      Dim sb As New System.Text.StringBuilder
      Dim sCategory As String = ""
      Dim bFirst As Boolean = True

      sb.AppendLine("<html>" & vbNewLine)
      sb.AppendLine("   <body>" & vbNewLine)
      sb.AppendLine("      <div style=""font-family: Arial, Helvetica, sans-serif; font-size: small"">" & vbNewLine)
      sb.AppendLine("      <table width=""100%"">" & vbNewLine)
      sb.AppendLine("            <tr>" & vbNewLine)
      sb.AppendLine("               <td align=""center"">" & vbNewLine)
      sb.AppendLine("                  <h2>Caliber Version Changes</h2></td></tr>" & vbNewLine)
      sb.AppendLine("            <tr>" & vbNewLine)
      sb.AppendLine("               <td>&nbsp;</td>" & vbNewLine)
      sb.AppendLine("            </tr>" & vbNewLine)
      sb.AppendLine("            <tr>" & vbNewLine)
      sb.AppendLine("               <td>" & vbNewLine)
      sb.AppendLine("                  <table>" & vbNewLine)
      sb.AppendLine("                     <tr>" & vbNewLine)
      sb.AppendLine("                        <td>Version Number:  </td>")
      sb.AppendLine("                        <td style=""color:blue;""><b>" & mVersionNumber & "</b></td>" & vbNewLine)
      sb.AppendLine("                     </tr>" & vbNewLine)
      sb.AppendLine("                     <tr>" & vbNewLine)
      sb.AppendLine("                        <td>Release Date:  </td>")
      sb.AppendLine("                        <td style=""color:blue;""><b>" & mVersionDate.ToShortDateString() & "</b></td>" & vbNewLine)
      sb.AppendLine("                     </tr>" & vbNewLine)
      sb.AppendLine("                  </table></td>" & vbNewLine)
      sb.AppendLine("            </tr>" & vbNewLine)
      sb.AppendLine("            <tr>" & vbNewLine)
      sb.AppendLine("               <td>&nbsp;</td>" & vbNewLine)
      sb.AppendLine("            </tr>" & vbNewLine)
      sb.AppendLine("            <tr>" & vbNewLine)
      sb.AppendLine("               <td><u>Changes</u></td>" & vbNewLine)
      sb.AppendLine("            </tr>" & vbNewLine)

      For Each chg As CaliberVersionChange In mChanges

         If sCategory <> chg.Category Then

            If bFirst Then
               bFirst = False
            Else
               sb.AppendLine("            <tr>" & vbNewLine)
               sb.AppendLine("               <td align=""left"">" & vbNewLine)
               sb.AppendLine("                  &nbsp;</td></tr>" & vbNewLine)
            End If

            sb.AppendLine("            <tr>" & vbNewLine)
            sb.AppendLine("               <td align=""left"" style=""color:blue;"">" & vbNewLine)
            sb.AppendLine("                  &nbsp;" & chg.Category.ToUpper & "</td></tr>" & vbNewLine)

            sCategory = chg.Category
         End If

         sb.AppendLine("            <tr>" & vbNewLine)
         sb.AppendLine("               <td align=""left"">" & vbNewLine)
         sb.AppendLine("                  &nbsp;&nbsp;&nbsp;&bull;&nbsp;" & chg.ChangeText & "</td></tr>" & vbNewLine)

      Next

      sb.AppendLine("         </table>" & vbNewLine)
      sb.AppendLine("      </div>" & vbNewLine)
      sb.AppendLine("   </body>" & vbNewLine)
      sb.AppendLine("</html>" & vbNewLine)

      Return sb.ToString

   End Function


   ''' <summary>
   ''' Always starts a new list, so calling it again drops unsaved additions. If SelectFill fails,
   ''' the list stays empty and sErrorMsg is not passed on.
   ''' </summary>
   Public Sub LoadChanges()

      Dim sSQL As String = ""
      Dim ds As New DataSet
      Dim sErrorMsg As String = ""
      Dim dr As DataRow

      mChanges = New ArrayList

      sSQL = "EXEC LoadVersionChanges " & xNullFunctions.iNull(mVersionID, 1, True)
      If Globals.DT.SelectFill(sSQL, "Changes", ds, sErrorMsg) Then
         For Each dr In ds.Tables("Changes").Rows
            mChanges.Add(New CaliberVersionChange(dr))
         Next
      End If

   End Sub


   ''' <summary>
   ''' The version number is sized at 20. The URL's size follows its current length, so an empty URL
   ''' gets size 0.
   ''' </summary>
   Private Function LoadDBParams() As OleDb.OleDbParameter()

      Dim listParams As New ArrayList

      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mVersionNumber, "@VersionNumber", ParameterDirection.Input, 20))
      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mVersionDate, 0, True), "@VersionDate", ParameterDirection.Input, 0))
      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mURL, "@URL", ParameterDirection.Input, Len(mURL)))

      Return DirectCast(listParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

   End Function

   ''' <summary>
   ''' On failure the message is shown in a box, also returned through eMsg, and the method returns
   ''' False.
   ''' </summary>
   Public Function Save(ByRef eMsg As String) As Boolean

      Dim prms() As OleDb.OleDbParameter
      prms = LoadDBParams()

      If Not Globals.DT.ExecuteSP("SaveVersion", prms, eMsg) Then
         MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
         Return False
      Else
         If mVersionID <= 0 Then mVersionID = xNullFunctions.iNull(prms(prms.Length - 1).Value, 0, True)
         Return True
      End If

   End Function

   Public Function Delete(ByRef eMsg As String) As Boolean

      Dim sSQL As String = ""

      ' Loads the children before DeleteObject runs, so the loop below has the change list even if
      ' it was never read.
      If mChanges Is Nothing Then LoadChanges()

      sSQL = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.Version, 1, True) & ", " & xNullFunctions.iNull(mVersionID, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
      If Not Globals.DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
         Return False
      Else
         ' Runs only after the version row is deleted. Each child's result is ignored, so the
         ' method returns True even if a change fails, though that failure's text is left in eMsg.
         For Each chg As CaliberVersionChange In mChanges
            chg.Delete(eMsg)
         Next
         Return True
      End If

   End Function

End Class
