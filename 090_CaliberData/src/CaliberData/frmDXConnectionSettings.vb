' Lets a user view, test and save how the application connects: a direct OLE DB database, a web
' service, a binary service, or a combination picked in a radio group. The constructor loads one
' ConnectionSettings object into mSettings, and the Load event copies it into the controls. Change
' handlers then enable Save and clear cached test results. Test buttons write the field values
' into mSettings and ping the target. Save copies every field into mSettings, re-tests whatever
' has not passed, persists the settings and closes with OK; a Ctrl-held advanced click instead
' saves a connection set picked in another dialog.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils.Behaviors
Imports SharedObjects
Imports AlmeVo

Namespace CaliberData
Public Class frmDXConnectionSettings

#Region "Private Vars"
    ''' <summary>
    ''' The single settings object the form edits. It is filled in the constructor, changed by the
    ''' test functions and by Save, and replaced outright by the advanced dialog's selection.
    ''' </summary>
    Private mSettings As ConnectionSettings = Nothing
    ''' <summary>
    ''' Caches a passed database test so Save can skip retesting it. Any change to the database
    ''' fields, or to the web port, resets it to False.
    ''' </summary>
    Private bGoodDBTest As Boolean = False
    ''' <summary>
    ''' Caches a passed web service test. Any change to the web server, port, virtual path or SSL
    ''' box resets it to False.
    ''' </summary>
    Private bGoodWSTest As Boolean = False
    ''' <summary>
    ''' True until the Load event has filled the controls, so the change events fired by that
    ''' filling do not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Set from the Ctrl modifier on key down and cleared on any key up. It gates the advanced
    ''' button.
    ''' </summary>
    Private bCTRLPressed As Boolean = False
    ''' <summary>
    ''' Set only by the advanced flow and never reset here. While it is True, btnSave_Click copies
    ''' the fields into mSettings and closes with OK, with no tests, messages or Save call.
    ''' </summary>
    Private bByPassTestingAlert As Boolean = False
#End Region

#Region "Constructor/Form Events"
    Public Sub New()
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        lblASMXFile.Text = Globals.gASMXFileName

        ' Settings are read before the Load event, because the Load functions dereference
        ' mSettings. If loading fails, the message is shown and the form continues with whatever
        ' the new object holds.
        LoadSettings()
    End Sub

    Private Sub frmConnectionSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadConnectionSetting()
        LoadWebServiceSetting()
        LoadBinaryServiceSetting()
        ' Cleared only after all three loaders run, so their TextChanged and CheckedChanged events
        ' leave Save disabled.
        bIsLoading = False


        'Make form fit minimum resolution for melribex
        If Not (Me.LookAndFeel Is Nothing) Then
            If Me.LookAndFeel.ActiveSkinName = "melribexskin" Then
                ' When that skin is active, the form grows by 16 pixels in height and 8 in width.
                Me.Height += 16
                Me.Width += 8
            End If
        End If

        ControlsLib.AutomationNameApplier.Apply(Me)

    End Sub

    Private Sub frmConnectionSettings_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
#End Region

#Region "Load Functions"
    Private Sub LoadConnectionSetting()
        'Determine last known connection
        rgConnectionType.SelectedIndex = mSettings.ConnectionType

        'Load data source, user and password from ConnectionString
        If (mSettings.ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectConnectionOnly) Or _
            (mSettings.ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOrWebService) Then
            ' The string is parsed only for the two types that use a direct connection. For the
            ' other types the database boxes keep their designer defaults.
            ParseConnectionString()
        End If
    End Sub

    Private Sub ParseConnectionString()
        ' Each entry is split at its first '=', and everything after that '=' is read. Keys
        ' are trimmed and lower-cased, and both short and long synonyms are accepted. A key that
        ' is absent leaves its field at its designer default; a key with no value clears the
        ' field.
        Dim sStrArr() As String = mSettings.ConnectionString.Split(";")

        Dim count As Integer = 0
        Do While count <= (sStrArr.Length - 1)
            ' The limit of 2 keeps any later '=' in the value. For example, "PWD=a=b" gives the
            ' key "pwd" and the value "a=b". An empty entry, such as the one after a trailing ';',
            ' yields an empty key that matches no case.
            Dim sTempArr() As String = sStrArr(count).Trim.Split(New Char() {"="c}, 2)
            If sTempArr.Length > 0 Then
                Select Case sTempArr(0).Trim.ToLower
                    ' Provider, persist security info and integrated security are recognised but
                    ' ignored. ConstructConnectionString always writes its own provider.
                    Case "provider"
                    Case "persist security info"
                    Case "server", "data source"
                        If sTempArr.Length > 1 Then
                            Me.txtServer.Text = sTempArr(1).Trim
                        Else
                            Me.txtServer.Text = ""
                        End If
                    Case "database", "initial catalog"
                        If sTempArr.Length > 1 Then
                            Me.txtDatabase.Text = sTempArr(1).Trim
                        Else
                            Me.txtDatabase.Text = ""
                        End If
                    Case "uid", "user id"
                        If sTempArr.Length > 1 Then
                            Me.txtUsername.Text = sTempArr(1).Trim
                        Else
                            Me.txtUsername.Text = ""
                        End If
                    Case "pwd", "password"
                        If sTempArr.Length > 1 Then
                            Me.txtPassword.Text = sTempArr(1).Trim
                        Else
                            Me.txtPassword.Text = ""
                        End If
                    Case "integrated security"
                End Select
            End If

            count += 1
        Loop
    End Sub

    Private Sub LoadWebServiceSetting()
        ' SSL is set before the server text. When the server text is set, its change handler may
        ' then force SSL on and lock the box.
        chkUseSSL.Checked = mSettings.SecureServer
        txtWebServer.Text = mSettings.WSServer
        txtPort.Text = mSettings.WSPort
        txtVirtualPath.Text = mSettings.WSVirtualDir
    End Sub

    Private Sub LoadBinaryServiceSetting()
        txtBinaryServer.Text = mSettings.BinaryServer
        txtBinaryServerPort.Text = CStr(mSettings.BinaryServerPort)
    End Sub

    Private Sub LoadSettings()
        Dim sMsg As String = ""
        mSettings = New ConnectionSettings

        ' On failure, only a warning is shown; the constructor and Load still go on to use
        ' mSettings.
        If mSettings.Load(sMsg) = False Then
            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub rgConnectionType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgConnectionType.SelectedIndexChanged
        ' Each group is enabled only for the types that use it. For example,
        ' BinaryServiceOrWebService enables both the web service group and the binary group but
        ' disables the direct group.
        grpDirect.Enabled = (rgConnectionType.SelectedIndex = AlmeVo.Enums.ConnectionTypes.DirectConnectionOnly) Or _
                                (rgConnectionType.SelectedIndex = AlmeVo.Enums.ConnectionTypes.DirectOrWebService)
        grpWebService.Enabled = (rgConnectionType.SelectedIndex = AlmeVo.Enums.ConnectionTypes.WebServiceOnly) _
            Or (rgConnectionType.SelectedIndex = AlmeVo.Enums.ConnectionTypes.DirectOrWebService) _
            Or (rgConnectionType.SelectedIndex = AlmeVo.Enums.ConnectionTypes.BinaryServiceOrWebService)
        grpBinaryServer.Enabled = (rgConnectionType.SelectedIndex = AlmeVo.Enums.ConnectionTypes.BinaryServiceOnly) _
            Or (rgConnectionType.SelectedIndex = AlmeVo.Enums.ConnectionTypes.BinaryServiceOrWebService)
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim sMsg As String = ""

        'Test Web Service
        bGoodWSTest = TestWS(sMsg)

        If bGoodWSTest Then
            MsgBox("A successful connection was made to the " + AlmeVo.Globals.gBrandName + " web service using the provided connection settings.", MsgBoxStyle.Information, "Web Service Connection Successful")
        Else
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Web Service Connection Failed")
        End If
    End Sub

    ''' <summary>
    ''' The screen values are written into mSettings before pinging. They therefore stay in the
    ''' object even if the user never saves. Both a False ping and an exception give the same
    ''' message, and the exception detail is not kept.
    ''' </summary>
    Private Function TestWS(ByRef eMsg As String) As Boolean
        mSettings.WSServer = txtWebServer.Text.Trim
        mSettings.WSPort = txtPort.Text.Trim
        mSettings.WSVirtualDir = txtVirtualPath.Text.Trim
        mSettings.SecureServer = chkUseSSL.Checked

        Dim sURL As String = mSettings.URL
        Try
            Dim dData As New CaliberData.Data
            If dData.Ping(mSettings.URL) Then
                Return True
            Else
                eMsg = "Unable to make a connection to the " + AlmeVo.Globals.gBrandName + " web service with the provided connection settings."
                Return False
            End If
        Catch ex As Exception
            eMsg = "Unable to make a connection to the " + AlmeVo.Globals.gBrandName + " web service with the provided connection settings."
            Return False
        End Try
    End Function

    Private Function TestDBConnection(ByRef msg As String) As Boolean
        Try
            Dim sConnect As String = ConstructConnectionString()
            ' The Using block disposes of the connection on every path, including the Return
            ' statements inside it.
            Using cnnTest As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(sConnect)

            'See if connection can be opened
            cnnTest.Open()

            If cnnTest.State = ConnectionState.Open Then
                msg = "A successful direct connection was made to the " + AlmeVo.Globals.gBrandName + " database using the provided connection settings."
                ' Only a connection that opens is stored back into mSettings.
                mSettings.ConnectionString = sConnect
                Return True
            Else
                msg = "Unable to make a direct connection to the " + AlmeVo.Globals.gBrandName + " database with the current connection settings."
                Return False
            End If
            End Using
        Catch ex As Exception
            msg = "Unable to make a direct connection to the " + AlmeVo.Globals.gBrandName + " database with the current connection settings."
            Return False
        End Try
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sMsg As String = ""

        mSettings.WSServer = txtWebServer.Text.Trim
        mSettings.WSVirtualDir = txtVirtualPath.Text.Trim
        mSettings.WSPort = txtPort.Text.Trim
        mSettings.SecureServer = chkUseSSL.Checked
        mSettings.ConnectionString = ConstructConnectionString()
        mSettings.ConnectionType = CType(rgConnectionType.SelectedIndex, AlmeVo.Enums.ConnectionTypes)
        mSettings.BinaryServer = txtBinaryServer.Text
        ' CInt needs the binary port box to hold a number.
        mSettings.BinaryServerPort = CInt(txtBinaryServerPort.Text)

        If bByPassTestingAlert = False Then  'if this is set to true, don't run any theses alert messages or testing because we already know that all of that was good earlier testing in the advanced connection settings form.
            'BEFORE WE SAVE ANYTHING AND LOG OUT THE USER, RE-CONFIRM DB SETTINGS ARE STILL OK
            If (bGoodWSTest = False) And (mSettings.ConnectionType <> AlmeVo.Enums.ConnectionTypes.DirectConnectionOnly) And _
                (mSettings.ConnectionType <> AlmeVo.Enums.ConnectionTypes.BinaryServiceOnly) Then
                If TestWS(sMsg) = False Then
                    If MsgBox("There was an error connecting to the web service using these settings." + ControlChars.CrLf + ControlChars.CrLf + "Do you want to save anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Web Service Settings Error") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' Indices 1 and 2 get the database test, unless that test has already passed. Index 3
            ' and above get the binary test, which has no cached flag and so runs on every save.
            If ((rgConnectionType.SelectedIndex > 0) And (rgConnectionType.SelectedIndex < 3)) Then
                If (bGoodDBTest = False) Then
                    If (TestDBConnection(sMsg) = False) Then
                        If (MsgBox("There was an error making a direct connection to the database using these settings." + ControlChars.CrLf + ControlChars.CrLf + "Do you want to save anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Direct Database Settings Error") = MsgBoxResult.No) Then
                            Exit Sub
                        End If
                    End If
                End If
            ElseIf rgConnectionType.SelectedIndex >= 3 Then
                'TestBS
                If TestBS(sMsg) = False Then
                    If MsgBox("There was an error making a direct connection to the binary service using these settings." + ControlChars.CrLf + ControlChars.CrLf + "Do you want to save anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Binary Service Settings Error") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            'Continue to save settings - Then logout - Login Required
            If Save(sMsg) Then
                If bByPassTestingAlert = False Then
                    MsgBox("Your connection settings have been saved." + ControlChars.CrLf + ControlChars.CrLf + "You will now be logged out of " + AlmeVo.Globals.gBrandName + " and will need to log back in.", MsgBoxStyle.Information, "Settings Saved - Log In Required")
                End If
            Else
                MsgBox("An error occurred while attempting to save these settings.  The error was:  " & sMsg, MsgBoxStyle.Exclamation, "Save Settings Error")
                Exit Sub
            End If
        End If

        ' Setting DialogResult on a modal form closes it, and the caller receives OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Returns True only when mSettings.Save succeeds. An exception's message is passed back
    ''' through erMsg instead of being raised.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            If mSettings.Save(erMsg) Then
                Return True
            End If
        Catch ex As Exception
            erMsg = ex.Message
        End Try

        Return False
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The enabled Save button serves as the unsaved-changes flag. If the user answers Yes, the
        ' Save logic runs; that logic can leave the dialog open if the user then declines to save
        ' after a failed test.
        If btnSave.Enabled Then
            If MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                btnSave.PerformClick()
                Exit Sub
            End If
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

#Region "Other Functions"
    Private Function ConstructConnectionString() As String
        Dim sString As String = ""

        ' On one named machine, one server name is replaced by another before the string is built.
        ' The new text is written into txtServer, which fires its change events.
        If (System.Environment.MachineName.Trim.ToUpper = "DEVWORKSTATION01") _
            And (txtServer.Text.Trim.ToLower = "sqlhost01.example") Then
            txtServer.Text = "sqlhost.example"
        End If
        ' Values go in unquoted. A server, user or password containing ';' will not read
        ' back the same in ParseConnectionString.
        sString = "Provider=SQLOLEDB;Server=" + txtServer.Text + ";Database=" + txtDatabase.Text
        sString += ";UID=" + txtUsername.Text + ";PWD=" + txtPassword.Text

        Return sString
    End Function

    Private Function IsValidated() As Boolean

        Return True
    End Function
#End Region

    Private Sub txtWebServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWebServer.TextChanged, txtVirtualPath.TextChanged, chkUseSSL.CheckedChanged, txtPort.TextChanged
        bGoodWSTest = False
        ' A host ending in that suffix forces SSL on and locks the box. Setting Checked fires
        ' CheckedChanged, which re-enters this handler once with the same result.
        If txtWebServer.Text.EndsWith("hostedcloud.example", True, System.Globalization.CultureInfo.InvariantCulture) Then
            chkUseSSL.Checked = True
            chkUseSSL.Enabled = False
        Else
            chkUseSSL.Enabled = True
        End If

        Try
            llWebAddress.Text = "http" & IIf(chkUseSSL.Checked, "s", "") & "://" & _
                IIf(txtWebServer.Text = "", "<server>", txtWebServer.Text) & _
                IIf((txtPort.Text = "") Or (txtPort.Text = "80"), "", ":" + txtPort.Text) & "/" & _
                IIf(txtVirtualPath.Text = "", "<virtual path>", txtVirtualPath.Text) & _
                Globals.gASMXFileName
        Catch ex As Exception

        End Try
    End Sub

    Private Sub llWebAddress_HyperlinkClick(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llWebAddress.HyperlinkClick
        Try
            ' Opens the shown address in a browser process. Any failure is swallowed.
            Process.Start("iexplore", llWebAddress.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnTestDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestDB.Click
        Dim sMsg As String = ""

        bGoodDBTest = TestDBConnection(sMsg)
        If bGoodDBTest Then
            MsgBox(sMsg, MsgBoxStyle.Information, "Direct Database Connection Successful")
        Else
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Direct Database Connection Failed")
        End If
    End Sub

    ''' <summary>
    ''' txtPort also appears in this list, so editing the web service port clears the database test
    ''' flag as well.
    ''' </summary>
    Private Sub txtServer_TextChanged(sender As Object, e As System.EventArgs) Handles txtServer.TextChanged, txtDatabase.TextChanged, txtUsername.TextChanged, txtPassword.TextChanged, txtPort.TextChanged
        bGoodDBTest = False
    End Sub

    Private Sub FormChanged(sender As Object, e As System.EventArgs) Handles rgConnectionType.SelectedIndexChanged, txtWebServer.TextChanged, txtPort.TextChanged, txtVirtualPath.TextChanged, chkUseSSL.CheckedChanged, txtServer.TextChanged, txtDatabase.TextChanged, txtUsername.TextChanged, txtPassword.TextChanged, txtBinaryServerPort.TextChanged, txtBinaryServer.TextChanged
        ' Any edit after loading enables Save. btnCancel_Click also reads that button state to
        ' decide whether to offer saving.
        If Not bIsLoading Then
            btnSave.Enabled = True
        End If

    End Sub

    Private Sub btnAdv_Click(sender As Object, e As System.EventArgs) Handles btnAdv.Click

        ' The click is honoured only while Ctrl is held, as tracked by the KeyDown and KeyUp
        ' handlers. The flag is cleared at the end, so each use needs Ctrl again.
        If bCTRLPressed Then
            ' A fresh snapshot of the on-screen values is handed to the picker. mSettings is not
            ' touched unless the user makes a selection.
            Dim o As ConnectionSettings = New ConnectionSettings()
            With o
                .ConnectionString = ConstructConnectionString()
                .ConnectionType = CType(rgConnectionType.SelectedIndex, AlmeVo.Enums.ConnectionTypes)
                .SecureServer = chkUseSSL.Checked
                .WSPort = txtPort.Text
                .WSServer = txtWebServer.Text
                .WSVirtualDir = txtVirtualPath.Text

                .BinaryServer = txtBinaryServer.Text
                .BinaryServerPort = CInt(txtBinaryServerPort.Text)
            End With

            Dim connectionSettings As frmDXMultipleConnections = New frmDXMultipleConnections(o)
            If connectionSettings.ShowDialog() = DialogResult.OK AndAlso connectionSettings.HasSelection Then
                mSettings = connectionSettings.SelectedCS
                Dim saveError As String = ""
                ' The chosen settings are saved right away and a failed save is reported.
                ' Reloading the fields then fires the change handlers, which reset the test flags
                ' and enable Save.
                Dim bSaved As Boolean = mSettings.Save(saveError)
                If Not bSaved Then
                    MsgBox("An error occurred while attempting to save these settings.  The error was:  " & saveError, MsgBoxStyle.Exclamation, "Save Settings Error")
                End If

                LoadConnectionSetting()
                LoadWebServiceSetting()
                LoadBinaryServiceSetting()

                ' If the picker reports that its default or testing button was used, Save is
                ' clicked with the bypass set. The form then closes with OK, without retesting or
                ' saving again.
                If bSaved AndAlso connectionSettings.DefaultOrTestingButtonClicked Then  'This means a call to the testing data was made and we don't need to re-test or ask the user if they want to save anything...so just save
                    bByPassTestingAlert = True
                    btnSave.PerformClick()
                End If
            End If
        Else
            MsgBox("You are not authorized to use this feature.", MsgBoxStyle.Exclamation, "Feature Not Accessible")
        End If

        bCTRLPressed = False
    End Sub

    Private Sub btnAdv_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, rgConnectionType.KeyDown, chkUseSSL.KeyDown, txtDatabase.KeyDown, txtPassword.KeyDown, txtPort.KeyDown, txtServer.KeyDown, txtUsername.KeyDown, txtVirtualPath.KeyDown, txtWebServer.KeyDown, btnTest.KeyDown, btnTestDB.KeyDown, btnSave.KeyDown, btnCancel.KeyDown, btnAdv.KeyDown
        ' The flag becomes True whenever any key goes down on the listed controls while Ctrl is
        ' among the modifiers.
        bCTRLPressed = e.Control
    End Sub

    Private Sub btnAdv_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp, rgConnectionType.KeyUp, chkUseSSL.KeyUp, txtDatabase.KeyUp, txtPassword.KeyUp, txtPort.KeyUp, txtServer.KeyUp, txtUsername.KeyUp, txtVirtualPath.KeyUp, txtWebServer.KeyUp, btnTest.KeyUp, btnTestDB.KeyUp, btnSave.KeyUp, btnCancel.KeyUp, btnAdv.KeyUp
        bCTRLPressed = False
    End Sub

    Private Sub btnTestBinary_Click(sender As System.Object, e As System.EventArgs) Handles btnTestBinary.Click
        Dim sMsg As String = ""

        If TestBS(sMsg) Then
            MsgBox("A successful connection was made to the " + AlmeVo.Globals.gBrandName + " binary service using the provided connection settings.", MsgBoxStyle.Information, "Binary Service Connection Successful")
        Else
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Binary Service Connection Failed")
        End If
    End Sub

    ''' <summary>
    ''' Like TestWS, it writes the screen values into mSettings before pinging. The port conversion
    ''' sits before the Try, so only errors from the ping itself become the generic message.
    ''' </summary>
    Private Function TestBS(ByRef eMsg As String) As Boolean
        mSettings.BinaryServer = txtBinaryServer.Text.Trim
        mSettings.BinaryServerPort = CInt(txtBinaryServerPort.Text.Trim)

        Try
            Dim dData As New CaliberData.Data
            ' The binary server and port from mSettings are passed to PingBS together with the
            ' fixed arguments 100000 and 3.
            If dData.PingBS(mSettings.BinaryServer, mSettings.BinaryServerPort, 100000, 3) Then
                Return True
            Else
                eMsg = "Unable to make a connection to the " + AlmeVo.Globals.gBrandName + " binary service with the provided connection settings."
                Return False
            End If
        Catch ex As Exception
            eMsg = "Unable to make a connection to the " + AlmeVo.Globals.gBrandName + " binary service with the provided connection settings."
            Return False
        End Try
    End Function

End Class
End Namespace
