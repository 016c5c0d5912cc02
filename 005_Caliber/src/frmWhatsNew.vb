' Shows a "what's new" web page whose address comes from the WhatsNewUrl row of the Settings
' table, in an embedded WebView2 control. The form closes at once when that setting is empty. On
' load it also searches the version rows returned by LoadVersions for the one matching gVersion.
' It keeps that row's release notes, either as a URL (flagged when it is a PDF) or as HTML, so the
' release-notes label can open them in frmReleaseNotes. OK stores the current version and the
' do-not-show-again choice through StoredVersionManager before closing.
Imports SharedObjects
Imports Common_Objects

Public Class frmWhatsNew

    Private _releaseNotesInfo As String
    Private _releaseNotesIsPdf As Boolean
    Private _caliberRoadMapUrl As String
    Private _foundReleaseNotes As Boolean

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim sv As New StoredVersionManager()
        sv.VersionInfo.Version = gVersion
        sv.VersionInfo.DoNotShowAgain = chkDoNotShowAgain.Checked
        sv.Save()
        Me.Close()
    End Sub

    Private Sub frmWhatsNew_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' LoadContent runs first, so when no URL is configured the form closes before the version
        ' label or release notes are loaded.
        If Not LoadContent() Then
            Me.Close()
            Exit Sub
        End If

        lblVersion.Text = "Version " & gVersion

        LoadReleaseNotesInfo()

        lblWhatsNew.ForeColor = Color.FromArgb(0, 52, 99)
        lblVersion.ForeColor = Color.FromArgb(0, 52, 99)

    End Sub

    Private Function LoadContent() As Boolean

        Dim settingValue As String = String.Empty
        Dim errMsg As String = String.Empty
        Dim sqlTxt As String = "SELECT SettingValue FROM Settings WHERE SettingName = 'WhatsNewUrl'"
        DT.SelectScalarObject(sqlTxt, settingValue, "s", errMsg)

        ' An empty setting makes this return False, which sends the load handler down its close
        ' path.
        If settingValue <> String.Empty Then

            ' A value that is not an absolute URI makes the Uri constructor throw.
            Dim uriAddress As New Uri(settingValue)
            ' WebView2 creation properties only take effect if set before the control initializes,
            ' which assigning Source triggers, so this must precede the next line.
            WB2Main.CreationProperties = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties() With {
                .UserDataFolder = WebView2UserDataFolder()
            }
            WB2Main.Source = uriAddress

        Else

            Return False

        End If

        Return True

    End Function

    Private Sub lblReleaseNotes_Click(sender As Object, e As EventArgs) Handles lblReleaseNotes.Click
        ' Clicks do nothing when no version row matched.
        If _foundReleaseNotes Then
            Dim releaseNotes As New frmReleaseNotes(_releaseNotesInfo, _releaseNotesIsPdf)
            releaseNotes.ShowDialog(Me)
        End If
    End Sub

    Private Sub LoadReleaseNotesInfo()

        Dim errorMessage As String = ""
        Dim dsVersions As New DataSet
        Dim sql As String = ""

        ' Reset before searching so a failed query or missing match leaves the release-notes label
        ' inert.
        _releaseNotesInfo = String.Empty
        _foundReleaseNotes = False

        sql = "EXEC LoadVersions"
        If DT.SelectFill(sql, "V", dsVersions, errorMessage) Then

            For Each dr As DataRow In dsVersions.Tables("V").Rows

                Dim version As New CaliberVersion(dr)

                ' The first matching row wins because of Exit For.
                If AreSameVersion(version.VersionNumber, gVersion) Then
                    _foundReleaseNotes = True
                    ' A blank URL falls back to the row's HTML; otherwise the PDF flag comes from
                    ' a case-insensitive ".pdf" suffix, so "Notes.PDF" counts.
                    If String.IsNullOrWhiteSpace(version.URL) Then
                        _releaseNotesInfo = version.HTML()
                        _releaseNotesIsPdf = False
                    Else
                        _releaseNotesInfo = version.URL
                        _releaseNotesIsPdf = version.URL.EndsWith(".pdf", StringComparison.InvariantCultureIgnoreCase)
                    End If
                    Exit For
                End If

            Next
        End If

    End Sub

    Private Function AreSameVersion(versionNumber As String, gVersion As String) As Boolean

        Return String.Compare(versionNumber.Substring(0, versionNumber.LastIndexOf(".")),
            gVersion.Substring(0, gVersion.LastIndexOf(".")), True) = 0

    End Function

    Private Sub lnkRoadMap_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        System.Diagnostics.Process.Start(New ProcessStartInfo(_caliberRoadMapUrl))

    End Sub

End Class
