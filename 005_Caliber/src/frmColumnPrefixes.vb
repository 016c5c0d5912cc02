' Lets the user edit a prefix and an "only if it doesn't already exist" flag for each ColumnPrefix
' in a list passed in by the caller. On load it builds one row per item on pnlMain: a caption, the
' bold column name, a "Prefix:" label, a text box and a check box. Each control's Tag holds its
' item. Continue copies the editors' values back into those same objects, so the caller's list
' changes in place. Cancel returns without touching them.
Imports DevExpress.XtraEditors

Public Class frmColumnPrefixes

    Private cps As List(Of ColumnPrefix)

    Public Sub New(ByRef colprefs As List(Of ColumnPrefix))

        ' This call is required by the designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' Only the list reference is kept, so changes made in btnContinue_Click reach the caller's
        ' ColumnPrefix objects.
        Me.cps = colprefs
    End Sub

    Private Sub frmColumnPrefixes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not (cps Is Nothing) Then
            ' ml is the left margin and mt is the top of the current row, which moves down 24
            ' pixels per row.
            Dim ml = 8
            Dim mt As Integer = 8
            Dim lblW = 20
            Dim g As Graphics = pnlMain.CreateGraphics
            Dim w As Integer = Me.Width

            Using boldFont As New Font(pnlMain.Font, FontStyle.Bold)
            For Each cp In cps
                ' lblW becomes the widest caption plus bold name, so every "Prefix:" label sits in
                ' one column; e.g. 90 + 60 gives 150, then 166 after the padding below.
                lblW = Math.Max(lblW, g.MeasureString("Column Name:  ", pnlMain.Font).Width + g.MeasureString(cp.ColumnName, boldFont).Width)
            Next
            End Using
            lblW += 16

            For Each cp In cps
                Dim lblCN As New LabelControl
                lblCN.Location = New Point(ml, mt)
                lblCN.Text = "Column Name:  "
                lblCN.Tag = cp
                pnlMain.Controls.Add(lblCN)

                Dim lblName As New LabelControl
                ' The name starts where the regular-font caption ends, because its own font is
                ' bold.
                lblName.Location = New Point(ml + g.MeasureString("Column Name:  ", pnlMain.Font).Width, mt)
                lblName.Font = New Font(lblName.Font, FontStyle.Bold)
                lblName.Text = cp.ColumnName
                lblName.Tag = cp
                pnlMain.Controls.Add(lblName)

                Dim lblPrefix As New LabelControl
                lblPrefix.Location = New Point(lblW, mt)
                lblPrefix.Text = "Prefix:  "
                lblPrefix.Tag = cp
                pnlMain.Controls.Add(lblPrefix)

                Dim txtPrefix As New TextEdit
                ' Both editors' x positions chain off lblW, so they also line up across rows.
                txtPrefix.Location = New Point(lblW + 4 + lblPrefix.Width, mt - 2)
                txtPrefix.Width = 40
                txtPrefix.Text = cp.Prefix
                txtPrefix.Tag = cp
                pnlMain.Controls.Add(txtPrefix)

                Dim chk As New CheckEdit
                chk.Location = New Point(lblW + 4 + lblPrefix.Width + txtPrefix.Width + 8, mt - 1)
                chk.Width = 170
                chk.Text = "Only if it doesn't already exist"
                chk.Checked = cp.IfNotExists
                chk.Tag = cp
                pnlMain.Controls.Add(chk)

                mt += 24
                ' The form width only grows, to fit the widest row plus a 40-pixel margin.
                w = Math.Max(w, lblW + 4 + lblPrefix.Width + txtPrefix.Width + 8 + chk.Width + 40)
            Next
            g.Dispose()
            Me.Width = w
        End If
    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        For Each c As Control In pnlMain.Controls
            ' Labels are skipped, and each editor finds its item by reference through Tag; Exit
            ' For stops after the first match.
            If Not TypeOf c Is LabelControl Then
                For Each cp In cps
                    If c.Tag Is cp Then
                        If TypeOf c Is TextEdit Then
                            cp.Prefix = CType(c, TextEdit).Text
                        ElseIf TypeOf c Is CheckEdit Then
                            cp.IfNotExists = CType(c, CheckEdit).Checked
                        End If
                        Exit For
                    End If
                Next
            End If
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
