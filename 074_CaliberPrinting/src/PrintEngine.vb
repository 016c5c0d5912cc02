Imports EO.Pdf
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports CaliberData
Imports Common_Objects
Imports Common_Functions
Imports ThirdPartyPrinting
Imports LoggingService

Partial Public Class PrintEngine

#Region "Events"

    ''' <summary>
    ''' Generate Documents Status Changed
    ''' </summary>
    Public Event GenerateDocuments_StatusChanged As GenerateDocuments_StatusChangedEventHandler

    ''' <summary>
    ''' Save Documents Status Changed 
    ''' </summary>
    Public Event SaveDocuments_StatusChanged As SaveDocuments_StatusChangedEventHandler

    ''' <summary>
    ''' Merge Documents Status Changed
    ''' </summary>
    Public Event MergeDocuments_StatusChanged As MergeDocuments_StatusChangedEventHandler

    ''' <summary>
    ''' Process Merge Documents Status Changed
    ''' </summary>
    Public Event ProcessMergeDocuments_StatusChanged As ProcessMergeDocuments_StatusChangedEventHandler

    ''' <summary>
    ''' Print And Transmit Documents Status Changed
    ''' </summary>
    Public Event PrintAndTransmitDocuments_StatusChanged As PrintAndTransmitDocuments_StatusChangedEventHandler

    ''' <summary>
    ''' Transmit Documents Status Changed
    ''' </summary>
    Public Event TransmitDocuments_StatusChanged As TransmitDocuments_StatusChangedEventHandler

    ''' <summary>
    ''' Mark Successful Documents Status Changed
    ''' </summary>
    Public Event MarkSuccessfulDocuments_StatusChanged As MarkSuccessfulDocuments_StatusChangedEventHandler

#End Region

#Region "Private Properties"
    Private mMergedFilePath As String
    ''' <summary>
    ''' This field and the next two are declared WithEvents, so any Handles clauses for them follow
    ''' the instance currently assigned, and assigning a new instance detaches those handlers from
    ''' the old one.
    ''' </summary>
    Private WithEvents pd As PrintDialog
    Private WithEvents fUO As ThirdPartyPrinting.frmUserSelectOptions
    Private WithEvents tpj As ThirdPartyPrinting.PrintJob
    Private cancelledCount As Integer
    Private mds As DataSet
    Private mDSC As DataSet
#End Region

End Class
