Public Class frmClosedPeriodMultiDialog

    Private mAllowOverride As Boolean = False
    Private mOverride As Boolean = False
    Private mClients As ArrayList
    Public Property Overridden() As Boolean
        Get
            Return mOverride
        End Get

        Set(ByVal Value As Boolean)
            mOverride = Value
        End Set
    End Property
    Public Sub New(ByVal bAllowOverride As Boolean, ByVal arClients As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mAllowOverride = bAllowOverride
        mClients = arClients

    End Sub
    Private Sub SetupForm()

        ' With Yes hidden, the user can only leave through No/OK, which returns Cancel.
        If Not mAllowOverride Then

            'If we are not allowing the user to override,
            'blank out the yes/override button, set the
            'main message to state that no overrides are allowed by the current user
            lblMainMessage.Text = "You lack sufficient privileges to override this setting. This transaction will be canceled."
            btnYes.Visible = False
            btnNo.Text = "OK"

        End If

    End Sub

    Private Function LoadClientList(ByRef erMsg As String) As Boolean

        Try

            lstClients.Items.Clear()

            ' A Nothing or empty client list just leaves the list box empty, with no error shown.
            If Not (mClients Is Nothing) Then

                If mClients.Count > 0 Then

                    ' Each item is cast to ComboObj. Any other type throws, is caught below and
                    ' returns False, and items added before it stay in the list.
                    For Each oCombo As ComboObj In mClients

                        lstClients.Items.Add(oCombo)

                    Next

                End If

            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True

    End Function

    Private Sub frmClosedPeriodMultiDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetupForm()

        Dim erMsg As String = ""
        If Not LoadClientList(erMsg) Then

            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

        End If

    End Sub

    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click
        ' Only the Yes button sets this, so closing the form or pressing No leaves Overridden
        ' False unless the caller set it beforehand.
        mOverride = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
