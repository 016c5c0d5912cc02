' Loads a client's collection policy text into a text box when the form is built, and writes the
' edited text back through a stored procedure when Save is clicked. The constructor keeps the
' client ID in mClientID, and the save handler reuses it, so both calls target the same client.
' Save sets DialogResult to OK only after the procedure succeeds, while Cancel sets it to Cancel.
' A paint handler fills the client area with a gradient.
Imports System.Drawing.Drawing2D
Imports AlmeVo
Public Class frmCollectionPolicy
    ''' <summary>
    ''' Set once by the constructor and read again by btnSave_Click.
    ''' </summary>
    Dim mClientID As Integer = 0
    Public Sub New(iClientID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        'Carry Info
        mClientID = iClientID

        'Prepare Parameters
        Dim paramArrayList As ArrayList
        Dim TempParam As OleDb.OleDbParameter
        paramArrayList = New ArrayList
        TempParam = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input)
        paramArrayList.Add(TempParam)
        Dim params As OleDb.OleDbParameter() = CType(paramArrayList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

        'Load Collection Policy 
        Dim sCollectionPolicy As String = ""
        Dim objCollectionPolicy As Object = Nothing
        Dim strErr As String = ""
        If Not DT.ExecuteSPScalarObject("LoadClientCollectionPolicy", params, objCollectionPolicy, strErr) Then
            ' A failure whose message contains the DBNull-to-Integer conversion text is tolerated
            ' and leaves the box empty; any other error is shown and the constructor returns
            ' before filling the text box.
            If Not strErr.Trim.ToLower.Contains("conversion from type 'dbnull' to type 'integer' is not valid.") Then
                MsgBox(strErr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        Else
            ' A successful call that returns Nothing also leaves the policy empty.
            If Not objCollectionPolicy Is Nothing Then
                sCollectionPolicy = sNull(objCollectionPolicy)
            End If
        End If
        TextBox1.Text = sCollectionPolicy
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sCollectionPolicy As String = TextBox1.Text

        'Prepare Parameters
        Dim paramArrayList As ArrayList
        Dim TempParam As OleDb.OleDbParameter
        paramArrayList = New ArrayList
        TempParam = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input)
        paramArrayList.Add(TempParam)
        ' The text box content is sent unchanged, an empty string included.
        TempParam = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, sCollectionPolicy, "@CollectionPolicy", ParameterDirection.Input)
        paramArrayList.Add(TempParam)
        Dim params As OleDb.OleDbParameter() = CType(paramArrayList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

        Dim strerror As String = ""
        ' On failure the error is shown and DialogResult is left as it was.
        If Not DT.ExecuteSP("SaveClientCollectionPolicy", params, strerror) Then
            MsgBox(strerror, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmCollectionPolicy_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repainted over the whole client rectangle on every Paint event.
        ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)
    End Sub
End Class
