''' <summary>
''' Holds two Boolean results, WasSent and NotesCreated, both False unless passed to the
''' two-argument constructor or set later.
''' </summary>
Public Class EmailAlertResultInfo
    Private mWasSent As Boolean = False
    Private mNotesCreated As Boolean = False
    Property WasSent As Boolean
        Get
            Return mWasSent
        End Get
        Set(value As Boolean)
            mWasSent = value
        End Set
    End Property
    Property NotesCreated As Boolean
        Get
            Return mNotesCreated
        End Get
        Set(value As Boolean)
            mNotesCreated = value
        End Set
    End Property

    Public Sub New()

    End Sub
    Public Sub New(bWasSent As Boolean, bNotesCreated As Boolean)
        mWasSent = bWasSent
        mNotesCreated = bNotesCreated
    End Sub
End Class
