''' <summary>
''' Class which stores a file stream and a filename (created separately from the file stream)
''' used for email attachments
''' </summary>
Public Class EmailAttachment
    ''' <summary>
    ''' Description/Friendly name of the attachment
    ''' </summary>
    Private mAttachmentName As String
    ''' <summary>
    ''' Friendly name shown for the attachment, kept separate from FileName so the two can differ.
    ''' </summary>
    Public Property AttachmentName() As String
        Get
            Return mAttachmentName
        End Get
        Set(ByVal value As String)
            mAttachmentName = value
        End Set
    End Property

    ''' <summary>
    ''' Actual filename to be used with the attachment
    ''' </summary>
    Private mFileName As String
    ''' <summary>
    ''' Filename the attachment carries when sent, independent of AttachmentName; nothing here
    ''' checks that the file exists.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return mFileName
        End Get
        Set(ByVal value As String)
            mFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Make a new attachment
    ''' </summary>
    Public Sub New()
    End Sub

End Class
