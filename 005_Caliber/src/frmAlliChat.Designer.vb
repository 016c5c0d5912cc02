<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAlliChat
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Private alliIconHandle As IntPtr

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
            If alliIconHandle <> IntPtr.Zero AndAlso Environment.OSVersion.Platform = PlatformID.Win32NT Then
                DestroyIcon(alliIconHandle)
                alliIconHandle = IntPtr.Zero
            End If
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 850)
        Me.Text = "Chat with ALLi"
        alliIconHandle = My.Resources.alli_icon.GetHicon()
        Me.Icon = System.Drawing.Icon.FromHandle(alliIconHandle)

        Me.wvMain = New Microsoft.Web.WebView2.WinForms.WebView2()
        CType(Me.wvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wvMain.AllowExternalDrop = True
        Me.wvMain.CreationProperties = Nothing
        Me.wvMain.DefaultBackgroundColor = System.Drawing.Color.White
        Me.wvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wvMain.Location = New System.Drawing.Point(0, 0)
        Me.wvMain.Name = "wvMain"
        Me.wvMain.Size = New System.Drawing.Size(700, 1000)
        Me.wvMain.TabIndex = 11
        Me.wvMain.Visible = True
        Me.wvMain.ZoomFactor = 1.0R
        Me.Controls.Add(Me.wvMain)
        CType(Me.wvMain, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents wvMain As Microsoft.Web.WebView2.WinForms.WebView2

End Class
