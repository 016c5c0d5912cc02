' Lets the user keep a list of default import definitions for the Lockbox import type: it lists
' them, adds one from an XML file and deletes the selected one. The constructor fills lstImports
' through LoadItems, and the add and delete handlers call LoadItems again after they succeed, so
' the list shows what is stored. Adding takes two steps. A stored procedure first creates the row
' and returns its new ID in an output parameter, and the XML bytes are then uploaded into
' DefinitionBlob for that ID. Failures are reported in message boxes rather than thrown.
Imports SharedObjects
Imports AlmeVo
Imports System.Data.OleDb
Imports System.IO
Public Class frmDefaultImports

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Icon = SharedObjects.Globals.Favicon
        ' Loading here means the form opens with the list already filled.
        LoadItems()

    End Sub

    Private Sub LoadItems()
        Dim ds As DataSet
        Dim ErrMsg As String
        Dim row As DataRow
        Dim cmbO As ComboObj


        Try
            ' The list is cleared first so that calls after an add or delete don't append
            ' duplicate entries; if the fill then fails, the list stays empty.
            lstImports.Items.Clear()

            Dim paramList As New ArrayList
            ' Lockbox is the import type used both here and in the save call, so any definition
            ' created by this form appears in this list.
            paramList.Add(BuildParam.BuildParam(OleDbType.Integer, Globals.ImportTypes.Lockbox, "@ImportTypeID", ParameterDirection.Input, 0))

            Dim params() As OleDbParameter = paramList.ToArray(GetType(OleDbParameter))

            ds = New DataSet

            ErrMsg = ""

            If Not Globals.DT.ExecuteSPFill("[GetDefaultImportDefinitions]", params, "ImportDefs", ds, ErrMsg) Then
                MsgBox(ErrMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            For Each row In ds.Tables("ImportDefs").Rows
                ' Each result row becomes one list entry pairing ImportDefinitionID with
                ' DefinitionName.
                cmbO = New ComboObj(xNullFunctions.iNull(row.Item("ImportDefinitionID"), 0, True), xNullFunctions.sNull(row.Item("DefinitionName"), 0, True))
                lstImports.Items.Add(cmbO)
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        Dim xDoc As Xml.XmlDocument = Nothing
        Dim ofd As OpenFileDialog = Nothing

        Try
            'browse for the file path
            ofd = New OpenFileDialog
            ofd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"

            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                'open the file
                xDoc = New Xml.XmlDocument
                xDoc.Load(ofd.FileName)
            End If

            ' xDoc stays Nothing only when the dialog is cancelled; a file that fails to load
            ' throws to the Catch instead.
            If xDoc Is Nothing Then Exit Sub

            Dim sName As String = "" 'Import Definition Name
            sName = InputBox("What do you want to name this default import?", "Name")

            ' InputBox returns an empty string on Cancel, so both cancelling and a blank name stop
            ' before anything is saved.
            If sName = "" Then Exit Sub

            Dim paramList As New ArrayList
            paramList.Add(BuildParam.BuildParam(OleDbType.Integer, Globals.ImportTypes.Lockbox, "@ImportTypeID", ParameterDirection.Input, 0))
            paramList.Add(BuildParam.BuildParam(OleDbType.VarChar, sName, "@ImportDefinitionName", ParameterDirection.Input, 0))
            ' @NewID must stay the last parameter because the ID is read back from
            ' params(params.Length - 1).
            paramList.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

            Dim params() As OleDbParameter = paramList.ToArray(GetType(OleDbParameter))

            Dim ErrMsg As String = ""

            If Not Globals.DT.ExecuteSP("SaveDefaultImportDefinition", params, ErrMsg) Then
                MsgBox(ErrMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                Dim iImportDefinitionID As Integer = xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)

                ' The XML is uploaded and the list reloaded only when a positive ID comes back.
                If iImportDefinitionID > 0 Then
                    'upload the xml file
                    Dim xStream As MemoryStream = New MemoryStream
                    ' Saving re-serializes the loaded document into memory rather than copying the
                    ' file's bytes as they were.
                    xDoc.Save(xStream)

                    ' The upper bound is Length - 1, so a 500-byte stream gives indices 0 to 499;
                    ' Position is reset because Save leaves it at the end, where ReadByte would
                    ' return -1.
                    Dim byteDoc(xStream.Length - 1) As Byte
                    xStream.Position = 0


                    For ix% = 0 To xStream.Length - 1
                        Try
                            byteDoc(ix) = xStream.ReadByte
                        Catch ex As Exception
                        End Try
                    Next


                    ' The bytes go into DefinitionBlob of the row whose ImportDefinitionID equals
                    ' the new ID; if this fails, the row created by the save call is not removed
                    ' here.
                    If Not Globals.DT.UploadObject(byteDoc, "DefaultImportDefinitions", "ImportDefinitionID", "DefinitionBlob", iImportDefinitionID, ErrMsg) Then
                        MsgBox(ErrMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    LoadItems()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Finally
            ' The dialog is disposed whether the add succeeded, was cancelled or threw.
            If ofd IsNot Nothing Then ofd.Dispose()
        End Try

    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Dim cmbO As ComboObj
        Dim ErrMsg As String
        Dim sSQL As String

        Try
            If lstImports.SelectedItem Is Nothing Then Exit Sub

            cmbO = lstImports.SelectedItem

            ' Only Yes deletes; No and Cancel both leave the list untouched.
            If MsgBox("Are you sure you want to PERMANENTLY delete " & cmbO.ToString & "?", MsgBoxStyle.YesNoCancel, "Confirm") = MsgBoxResult.Yes Then

                ErrMsg = ""
                sSQL = "EXEC [DeleteDefaultImportDefinitions] " & xNullFunctions.iNull(cmbO.ID, 1, True)

                If Not Globals.DT.ExecuteSQL(sSQL, ErrMsg, Nothing) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                LoadItems()
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        ' Setting DialogResult closes the modal form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
