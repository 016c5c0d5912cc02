Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CaliberData.CaliberWS
    
    Partial Public Class wsCaliber
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event MigrateLoginCompleted As MigrateLoginCompletedEventHandler
        
        '''<remarks/>
        Public Event CreateDMRootFolderCompleted As CreateDMRootFolderCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadPlatImageSubMapCompleted As UploadPlatImageSubMapCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPlatImageSubMapCompleted As GetPlatImageSubMapCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadObjectCompleted As UploadObjectCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadPlatImageCompleted As UploadPlatImageCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPlatImageCompleted As GetPlatImageCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSignatureCompleted As GetSignatureCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadTemplateFileCompleted As DownloadTemplateFileCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadPicRecFileCompleted As DownloadPicRecFileCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadTemplateFileCompleted As UploadTemplateFileCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadPicRecFileCompleted As UploadPicRecFileCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadCCRDocumentCompleted As UploadCCRDocumentCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadPrintedDocumentCompleted As UploadPrintedDocumentCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadPrintedDocumentCompleted As DownloadPrintedDocumentCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadSignatureCompleted As UploadSignatureCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadObjectCompleted As DownloadObjectCompletedEventHandler
        
    End Class
    
End Namespace
