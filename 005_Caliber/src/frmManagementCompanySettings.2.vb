' Part of the management company settings form. The constructor hides the account numbering tab
' and shows the central disbursing box only for listed users. The helpers size a photo box, read
' the header logo setting, and load and save the header logo. LoadHeaderLogo keeps the loaded
' HeaderLogo in pbHeader.Tag, and SaveHeaderLogo reads it back from there along with the report
' checkbox, so a save writes something only after a successful load.
Imports AlmeVo
Imports CommonClasses
Imports CaliberData

Partial Public Class frmManagementCompanySettings
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Set by ResizePhoto each time it sizes a box for a bitmap, marking photo 1 as changed.
    ''' </summary>
    Dim bPhoto1Changed As Boolean = False
    Public bIsImage1NotFound As Boolean = False

    ''' <summary>
    ''' Cleared on the first Activated event so that the address tab is selected only once.
    ''' </summary>
    Dim bIsFirst As Boolean = True
    Dim bIsLoading As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        'do not show the account number tab until its finished 3/17/23
        If TabControl1.TabPages.Contains(Me.tpAccountNumbering) Then
            TabControl1.TabPages.Remove(Me.tpAccountNumbering)
        End If

        ' The current user name is lowercased before it is looked up in authUsers.
        If Common_Objects.Globals.authUsers.Contains(My.User.Name.ToLower()) Then
            chkCentralDisbursing.Visible = True
        Else
            chkCentralDisbursing.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' Sizes the box so the bitmap keeps its aspect ratio within 253 by 162. For example, a 506x162
    ''' image has a width ratio of 2 against a height ratio of 1, so the box becomes 253 wide and
    ''' 162/506*253 = 81 high. A 200x324 image takes the height branch instead: 162 high and
    ''' 200/324*162 = 100 wide. Images within both limits get the full 253x162 box and are centred
    ''' without scaling.
    ''' </summary>
    Private Sub ResizePhoto(ByRef bmp As Bitmap, ByRef pb As PictureBox)
        Dim dRatio As Double
        Dim iiHeight As Integer
        Dim iiWidth As Integer
        Dim iMaxWidth As Integer = 253
        Dim iMaxHeight As Integer = 162

        'resize the phote
        If bmp.Width > iMaxWidth Or bmp.Height > iMaxHeight Then
            pb.SizeMode = PictureBoxSizeMode.StretchImage
            ' When both ratios are equal, the height branch is taken.
            If bmp.Width / iMaxWidth > bmp.Height / iMaxHeight Then
                'set the width to maz width and fit on window
                If bmp.Width > iMaxWidth Then
                    pb.Width = iMaxWidth
                    iiHeight = bmp.Height
                    dRatio = iiHeight / bmp.Width
                    pb.Height = dRatio * pb.Width
                End If
            ElseIf bmp.Height > iMaxHeight Then
                pb.Height = iMaxHeight
                iiWidth = bmp.Width
                dRatio = iiWidth / bmp.Height
                pb.Width = dRatio * pb.Height
            End If
        Else
            pb.Width = 253
            pb.Height = 162
            pb.SizeMode = PictureBoxSizeMode.CenterImage
        End If
        bPhoto1Changed = True
    End Sub

    Private Function CheckHeaderLogoSettings() As Boolean
        Try
            Dim Err As String = ""
            Dim fValue As String = ""
            ' A failed read counts as off, and so does an empty value or exactly "false". The
            ' comparison is case-sensitive, so "False" turns it on.
            If Not DT.GetSettingValue("ShowClientInfoHeaderLogoTab", fValue, Err) Then Return False
            If fValue <> "" And fValue <> "false" Then Return True

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub LoadHeaderLogo()
        Try


            Dim refType As Enums.ObjectTypes = Enums.ObjectTypes.Client
            Dim fSource As String = ""
            Dim dsCL As New DataSet
            ' Asks for client ID 0 with the Client object type.
            Dim parms() As System.Data.OleDb.OleDbParameter = New ArrayList(
                            {BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@ClientID"),
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, refType, "@RefType")}).ToArray(GetType(OleDb.OleDbParameter))
            ' On failure, fSource holds the text shown to the user.
            If Not DT.ExecuteSPFill("[GetClientHeaderLogo]", parms, "header", dsCL, fSource) Then
                MsgBox(fSource, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim hl As HeaderLogo
            Dim row As DataRow
            ' Only the first returned row is used.
            For Each row In dsCL.Tables("header").Rows
                hl = New HeaderLogo(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), row)
                ' Kept in Tag so that SaveHeaderLogo can later save this same object.
                pbHeader.Tag = hl
                If hl.HasBitmap Then
                    pbHeader.BackgroundImage = hl.BMap
                End If
                chkShowOnReports.Checked = hl.ShowOnReports
                Exit For
            Next

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Load Header Logo")
        End Try
    End Sub
    Private Function SaveHeaderLogo(ByRef erMsg As String) As Boolean
        Try

            ' With no loaded logo there is nothing to save, and the function still returns True.
            If pbHeader.Tag IsNot Nothing AndAlso TypeOf pbHeader.Tag Is HeaderLogo Then
                Dim hl As HeaderLogo = TryCast(pbHeader.Tag, HeaderLogo)
                If hl IsNot Nothing Then
                    hl.ShowOnReports = (chkShowOnReports.Checked)
                    ' erMsg is filled by SaveFile on failure, or with the exception text in the
                    ' handler below.
                    If Not hl.SaveFile(erMsg) Then
                        Return False
                    End If
                End If
            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function




    Private Sub frmManagementCompanySettings_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst Then
            TabControl1.SelectedTabPage = tpAddress
            bIsFirst = False
        End If
    End Sub

    Private Sub SetLanguages(languageList As DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection)
        ' Replaces the whole list with the given items, keeping their order.
        chkLstLanguages.Items.Clear()

        For intIndex As Integer = 0 To languageList.Count() - 1
            chkLstLanguages.Items.Add(languageList.Item(intIndex))
        Next intIndex

    End Sub

End Class
