' Declares one completion event per remote operation on a SOAP-over-HTTP client proxy, so callers
' can subscribe to an operation's outcome instead of waiting on it. Each event has its own handler
' delegate type, so each operation's handlers have their own signature. Option Strict Off permits
' implicit narrowing conversions and late binding throughout the file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CaliberData.CaliberWS
    
    Partial Public Class wsCaliber
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Subscribers attach with AddHandler or through a WithEvents field. If an event has no
        ''' handlers attached, raising it does nothing, so subscribing is optional.
        ''' </summary>
        Public Event Navi_FillDatasetCompleted As Navi_FillDatasetCompletedEventHandler
        
        Public Event Navi_TestEmailCompleted As Navi_TestEmailCompletedEventHandler
        
        Public Event ExecuteMultipleSQLsCompleted As ExecuteMultipleSQLsCompletedEventHandler
        
        Public Event InsertCompleted As InsertCompletedEventHandler
        
        Public Event UpdateCompleted As UpdateCompletedEventHandler
        
        Public Event UpdateRACompleted As UpdateRACompletedEventHandler
        
        Public Event UpdateWithParametersCompleted As UpdateWithParametersCompletedEventHandler
        
        Public Event DeleteCompleted As DeleteCompletedEventHandler
        
        Public Event ExecuteScalarCompleted As ExecuteScalarCompletedEventHandler
        
        Public Event ExecuteScalarSPIntegerCompleted As ExecuteScalarSPIntegerCompletedEventHandler
        
        Public Event SelectFillCompleted As SelectFillCompletedEventHandler
        
        Public Event SelectScalarCompleted As SelectScalarCompletedEventHandler
        
        Public Event SelectScalarIntegerCompleted As SelectScalarIntegerCompletedEventHandler
        
        Public Event SelectScalarIntegerMultipleCompleted As SelectScalarIntegerMultipleCompletedEventHandler
        
        Public Event SelectFillTableCompleted As SelectFillTableCompletedEventHandler
        
        Public Event ExecuteSPCompleted As ExecuteSPCompletedEventHandler
        
        Public Event ExecuteSPFillCompleted As ExecuteSPFillCompletedEventHandler
        
        Public Event ExecuteSPXMLScalarObjectCompleted As ExecuteSPXMLScalarObjectCompletedEventHandler
        
        Public Event ExecuteXMLScalarObjectCompleted As ExecuteXMLScalarObjectCompletedEventHandler
        
        Public Event ExecuteQueryWithTableInputCompleted As ExecuteQueryWithTableInputCompletedEventHandler
        
        Public Event ExecuteSPWithTableInputsCompleted As ExecuteSPWithTableInputsCompletedEventHandler
        
        ''' <summary>
        ''' As with every event here, handlers run synchronously on whichever thread raises the
        ''' event. A handler that touches UI state may therefore need to marshal back to that
        ''' thread.
        ''' </summary>
        Public Event ExecuteSPFillWithTableInputCompleted As ExecuteSPFillWithTableInputCompletedEventHandler
    End Class
    
End Namespace
