Partial Class NotePanel

    Public WithEvents InnerPanel As New Panel
    Public WithEvents txtNote As New ControlsLib.BMMultiLineTextBox

End Class
