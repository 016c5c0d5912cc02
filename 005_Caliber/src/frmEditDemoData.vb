' Lets the user edit the demo values of field codes in a grid. Loading adds one row per field
' code, tags it with the code's ID, and marks image codes with "Edit Image" in the third cell.
' Double-clicking a row either opens the image editor, which uploads a JPEG at once, or asks for
' new text. Cell changes after loading are collected in mTrueList, and Save writes back only those
' entries.
Imports Caliber.DataTier
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects


Public Class frmEditDemoData

#Region "Private Vars"
    Private bChanged As Boolean = False
    ''' <summary>
    ''' Stays True until the first load finishes, so cells created by LoadFieldCodes are not counted
    ''' as edits and do not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Pending edits keyed by field code ID, each holding the latest column-1 text; there is at
    ''' most one entry per ID because later edits update the existing entry.
    ''' </summary>
    Private mTrueList As New List(Of SharedObjects.ComboObj)
#End Region
#Region "Loads"
    Private Sub LoadFieldCodes()
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sErr As String = ""
        dgMain.ClearDG()
        sSQL = "EXEC LoadFieldCodes -1"
        DT.SelectFill(sSQL, "FC", ds, sErr)
        If sErr <> "" Then
            MessageBox.Show(sErr)
            Exit Sub
        End If
        For Each dr As DataRow In ds.Tables("FC").Rows
            Dim dgTemp As New DJDataGridViewRow
            ' The row Tag holds the field code ID (0 when null); the change tracker and Save use
            ' it to match rows to edits.
            dgTemp.Tag = xNullFunctions.iNull(dr.Item("ID"), 0, True)
            ' The handler for double-clicks tests for this "Edit Image" text to choose image
            ' editing over text input.
            If xNullFunctions.bNull(dr.Item("IsImage"), 0, True) Then
                dgTemp.CreateCells(dgMain, xNullFunctions.sNull(dr.Item("Code"), 0, True), xNullFunctions.sNull(dr.Item("DemoData"), 0, True), "Edit Image")
            Else
                dgTemp.CreateCells(dgMain, xNullFunctions.sNull(dr.Item("Code"), 0, True), xNullFunctions.sNull(dr.Item("DemoData"), 0, True), "")
            End If
        Next
        dgMain.SetProperties()
    End Sub
    Private Sub EditThisImage(ByVal FieldCodeID As Integer)
        Dim frm As New frmEditDemoImage(FieldCodeID)
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If frm.pb.Image IsNot Nothing Then
                Dim img As Image = frm.pb.Image
                Dim imageBytes As Byte() = Nothing
                Dim ms As New System.IO.MemoryStream
                Dim sErr As String = ""
                ' The image is copied into a new Bitmap and saved as JPEG, so the uploaded bytes
                ' are JPEG whatever format the picture box held.
                Dim bitImage As New System.Drawing.Bitmap(img)
                bitImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                bitImage.Dispose()
                ' Rewind after saving, or Read would start at the end of the stream and copy
                ' nothing.
                ms.Position = 0
                ' VB array bounds are upper bounds, so a 5,000-byte stream gives indexes 0 to
                ' 4999, exactly 5,000 bytes.
                ReDim imageBytes(ms.Length - 1)
                ms.Read(imageBytes, 0, imageBytes.Length)
                ms.Close()
                ' Writes the bytes into the DemoImage column of the FieldCodes row with this ID,
                ' whether or not the form is later saved or cancelled.
                DT.UploadObject(imageBytes, "FieldCodes", "ID", "DemoImage", FieldCodeID, sErr)
                If sErr <> "" Then MessageBox.Show(sErr)
            End If
        End If
        frm.Dispose()
    End Sub

#End Region
#Region "Events"
    Private Sub frmEditDemoData_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        LoadFieldCodes()
        bIsLoading = False
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sErr As String = ""
        Dim sSql As String = ""
        ' Rows with no entry in mTrueList were not edited and are skipped; the first database
        ' error stops the loop and keeps the dialog open, and earlier updates stay written.
        For Each row As DataGridViewRow In dgMain.AllRows
            Dim iTemp As Integer = CInt(xNullFunctions.iNull(row.Tag, 0, True))
            Dim cTemp As ComboObj = mTrueList.Find(Function(c) c.ID = iTemp)
            If cTemp IsNot Nothing Then
                sSql = String.Format("EXEC UpdateFieldCode {0}, {1}", xNullFunctions.sNull(cTemp.Text, 1, True), xNullFunctions.iNull(cTemp.ID, 1, True))
                DT.Update(sSql, sErr)
                If sErr <> "" Then
                    MessageBox.Show(sErr)
                    Exit Sub
                End If
            End If
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub dgMain_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Bound to CellDoubleClick despite its name.
        Dim xRow As DataGridViewRow = dgMain.AllRows(e.RowIndex)
        If xNullFunctions.sNull(dgMain.GetCellValue(xRow, 2), 0, True) = "Edit Image" Then
            EditThisImage(CInt(xRow.Tag))
        Else
            Dim sText As String = dgMain.GetCellValue(xRow, 1)
            Dim sNewText As String = InputBox("New Data:", "New Test Data", sText)
            ' Cancel returns an empty string and leaves the data as it was; a value is cleared in the grid's cell.
            If sNewText <> "" AndAlso sNewText <> sText Then 'Need to set the cell value
                dgMain.SetCellValue(xRow, 1, sNewText)
            End If
        End If
    End Sub
    Private Sub dgMain_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        If Not bIsLoading Then
            ' A change in any column from 1 onward records the row's current column-1 text, which
            ' is the value Save sends.
            If e.ColumnIndex >= 1 Then
                Dim iTemp As Integer = CInt(dgMain.AllRows(e.RowIndex).Tag)
                Dim sTempText As String = CStr(dgMain.GetCellValue(dgMain.AllRows(e.RowIndex), 1))
                Dim myC As ComboObj = mTrueList.Find(Function(c) c.ID = iTemp)
                If myC Is Nothing Then 'add the values
                    mTrueList.Add(New ComboObj(iTemp, sTempText))
                Else
                    myC.Text = sTempText
                End If
            End If
            bChanged = True
            btnSave.Enabled = True
        End If
    End Sub
    Private Sub frmEditDemoData_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' Also bound to CellValueChanged, so it runs alongside the handler above and repeats only its
    ''' flag updates.
    ''' </summary>
    Private Sub dgMain_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles dgMain.CellValueChanged
        If Not bIsLoading Then
            bChanged = True
            btnSave.Enabled = True
        End If
    End Sub
#End Region

End Class
