''' <summary>
''' Plain data shapes for a tasked-job request: a job type, a description and an origin ID, the ACH
''' payment job data (batch and post date), and two identifiers.
''' </summary>
Public Class TaskedJobRequest
    Public Property taskedJobTypeId As Int32
    Public Property jobData As ACHPaymentJobData
    Public Property description As String
    Public Property suiteProductOriginId As Int32
    Public Property caliberIds As CaliberIdentifiers
End Class

Public Class ACHPaymentJobData
    Public Property batchId As Int32
    Public Property postDate As DateTime
End Class

Public Class CaliberIdentifiers
    Public Property pmcId As Int32
    Public Property userId As Int32
End Class
