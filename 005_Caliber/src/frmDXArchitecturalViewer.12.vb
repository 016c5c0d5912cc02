' Handles the viewer's events: the help picture shows a navigation tooltip, stays pinned to the
' right edge on resize, and a ribbon button opens the suite manager's architectural requests list.
' Each handler rethrows exceptions unchanged.
Imports BelteLin
Imports Common_Objects
Imports DevExpress.XtraLayout.Customization
Imports ToolTips

Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Events"

    Private Sub pbArcViewerHelp_Click(sender As Object, e As EventArgs) Handles pbArcViewerHelp.Click
        Try


            ToolTipFunctions.GetNaviToolTip(sender)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub frmDXArchitecturalViewer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try


            ' Only X changes, leaving a 5-pixel right margin: a width of 800 with a 24-pixel icon
            ' gives X = 771.
            Me.pbArcViewerHelp.Location = New Point(Me.Width - (Me.pbArcViewerHelp.Width + 5), Me.pbArcViewerHelp.Location.Y)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub BtnArchitecturalSuiteManager_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnArchitecturalSuiteManager.ItemClick
        Try
            ' The dashboard route is appended to the global base URL, and this control is passed
            ' along to the main form.
            frmMain.OpenSuiteManagerURL(Globals.gSuiteManagerUrl + "#/dashboard?type=-1&id=-1&list=architecturalrequests", Me)

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
