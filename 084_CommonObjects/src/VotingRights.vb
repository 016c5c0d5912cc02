''' <summary>
''' Declares a class with no members or behaviour.
''' </summary>
Public Class VotingRights

End Class
