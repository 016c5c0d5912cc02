''' <summary>
''' Asks the name of a client contact group and whether it is the architectural committee and goes
''' into beneficial-owner filings. The caller sets the properties before showing it and reads them
''' back after OK.
''' </summary>
Public Class frmContactGroup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls themselves hold the values; the properties below read and write them directly.
    ''' </summary>
    Friend WithEvents txtGroupName As New TextBox With {.Location = New Point(110, 14), .Width = 230}
    Friend WithEvents chkArcCommittee As New CheckBox With {.Text = "Architectural committee", .Location = New Point(110, 44), .AutoSize = True}
    Friend WithEvents chkIncludeInBO As New CheckBox With {.Text = "Include in beneficial owner filings", .Location = New Point(110, 70), .AutoSize = True}
    ''' <summary>
    ''' OK closes the form without checking anything, so an empty group name comes back as an empty
    ''' string.
    ''' </summary>
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(184, 104), .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(265, 104), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        ' The label has no field because nothing else refers to it.
        Controls.AddRange(New Control() {New Label With {.Text = "Group name:", .Location = New Point(12, 17), .AutoSize = True}, txtGroupName, chkArcCommittee, chkIncludeInBO, btnOK, btnCancel})
        Text = "Contact Group"
        ClientSize = New Size(356, 140)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>
    ''' The text is returned as typed, untrimmed.
    ''' </summary>
    Public Property GroupName As String
        Get
            Return txtGroupName.Text
        End Get
        Set(value As String)
            txtGroupName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Pass-through to the check box: set it before ShowDialog and read it after, while the form is
    ''' not yet disposed.
    ''' </summary>
    Public Property ArcCommittee As Boolean
        Get
            Return chkArcCommittee.Checked
        End Get
        Set(value As Boolean)
            chkArcCommittee.Checked = value
        End Set
    End Property

    Public Property IncludeInBeneficialOwnerFilings As Boolean
        Get
            Return chkIncludeInBO.Checked
        End Get
        Set(value As Boolean)
            chkIncludeInBO.Checked = value
        End Set
    End Property
End Class
