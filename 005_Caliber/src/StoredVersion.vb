''' <summary>
''' Version string and do-not-show-again flag, serialized to XML by StoredVersionManager.
''' </summary>
<Serializable()>
Public Class StoredVersion

    Public Property Version As String
    Public Property DoNotShowAgain As Boolean

End Class
