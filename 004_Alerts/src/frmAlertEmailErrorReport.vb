' Form that lists the errors collected by an AlertMessageHelper, one grid row per recipient
' address with its error message, and can print that grid as a PDF report. Loading clears the
' grid, fills it, then applies grid properties; failures come back as text and are shown in a
' message box rather than thrown.
Imports CaliberData
Imports DevExpress.Utils
Imports Serilog

Public Class frmAlertEmailErrorReport
  Private mHelper As AlertMessageHelper = Nothing

#Region "Constructors"
  Public Sub New(ByVal oHelper As AlertMessageHelper)
    InitializeComponent()
    Me.Icon = SharedObjects.Globals.Favicon
    mHelper = oHelper
  End Sub
#End Region

#Region "Methods"
  Private Function LoadErrors(ByRef erMsg As String) As Boolean
    Try
      Me.dgMain.ClearDG()

      ' A null helper, a null error list or an empty one leaves the grid empty but still reaches
      ' SetProperties and returns True.
      If mHelper IsNot Nothing AndAlso mHelper.ErrorMessages IsNot Nothing AndAlso mHelper.ErrorMessages.Count > 0 Then
        For Each oAlertMsgError As AlertMessageError In mHelper.ErrorMessages
          Dim oRow = New ControlsLib.DJDataGridViewRow()
          oRow.CreateCells(Me.dgMain, New Object() {oAlertMsgError.ToAddress, oAlertMsgError.ErrorMessage})
        Next
      End If

      Me.dgMain.SetProperties()

    Catch ex As Exception
      erMsg = ex.ToString()
      Return False
    End Try

    Return True
  End Function

#End Region

#Region "Control Events"
  Private Sub frmAlertEmailErrorReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    Dim erMsg = ""
    If Me.LoadErrors(erMsg) = False Then
      MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End If
  End Sub

  Private Sub btnOutputPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOutputPDF.Click
    Dim erMsg = ""
    ' The report is built from the grid as currently filled; RunReport returns False and fills
    ' erMsg on failure.
    Dim bStatus = New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), Me.dgMain, "Alert Email Error Report", "", 1, 0).RunReport(erMsg)
    If bStatus = False Then MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
  End Sub

  Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub
#End Region

End Class
