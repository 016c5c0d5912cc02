' Declares a SOAP client proxy, wsCaliber, that extends SoapHttpClientProtocol to call the
' wsCaliberSoap binding and takes its endpoint from application settings. The constructor, the
' shadowed Url property and the shadowed UseDefaultCredentials property share one flag,
' useDefaultCredentialsSetExplicitly, which records whether a caller chose the credentials or the
' constructor chose them for a local URL. While the flag is false, moving Url from a local to a
' non-local address turns default credentials off. Once a caller assigns UseDefaultCredentials,
' later Url changes leave the credentials alone. For asynchronous calls, each remote operation has
' a SendOrPostCallback field and a matching Completed event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace CaliberData.CaliberWS
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsCaliberSoap", [Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Object()))>  _
    Partial Public Class wsCaliber
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each SendOrPostCallback field belongs to the remote operation named by its prefix.
        ''' SendOrPostCallback is the delegate type that a SynchronizationContext posts, which lets
        ''' completion work run on the caller's context.
        ''' </summary>
        Private CheckTALBEROAccountRequestStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TestExceptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SSOLoginDesktopOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginDesktopOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginReturnOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetServerUpdateFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Navi_ExecuteSPFillPRMSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Navi_ExecuteSPFillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Navi_ExecuteSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Navi_FillDatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Navi_TestEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteMultipleSQLsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateRAOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateWithParametersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteScalarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteScalarSPIntegerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectFillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectScalarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectScalarIntegerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectScalarIntegerMultipleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectFillTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSPFillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSPXMLScalarObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteXMLScalarObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteQueryWithTableInputOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSPWithTableInputsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSPFillWithTableInputOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MigrateLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateDMRootFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadPlatImageSubMapOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPlatImageSubMapOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadPlatImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPlatImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSignatureOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadTemplateFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadPicRecFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadTemplateFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadPicRecFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadCCRDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadPrintedDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadPrintedDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadSignatureOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadObjectSegmentedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FinalizeDownloadObjectSegmentedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadCCRDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PostGLEntriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDesktopVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReConstructUploadedObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStatsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAPIARTransactionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RequestNewTALBEROAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadSigCardOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This flag is false only while default credentials were turned on by the constructor for
        ''' a local URL rather than by a caller. The Url setter reads it to decide whether it may
        ''' undo that automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the CaliberData_ws_ReefPTCM3 application setting. Because it
            ' is assigned through Me.Url, the value passes through the shadowed setter and its
            ' credential check.
            Me.Url = My.MySettings.Default.CaliberData_ws_ReefPTCM3
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting the shadowed UseDefaultCredentials property also sets the flag true as a
                ' side effect. The next line must come after this one to mark the choice as
                ' automatic; if the two lines were swapped, the flag would stay true and the Url
                ' setter could never clear these credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local URL the credentials stay at the base default. The flag is set
                ' true so that no later Url change alters them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' The base Url is shadowed so that every assignment through this class, including the
        ''' constructor's, goes through the credential check. Code that holds the object as a
        ''' base-class reference reaches the base property directly and skips the check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: after construction with a local URL, UseDefaultCredentials is true and
                ' the flag is false. Assigning a non-local URL meets all three conditions and
                ' clears the credentials. Assigning another local URL keeps them, and so does any
                ' new URL after a caller has set UseDefaultCredentials.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase directly so the flag stays false. Going through the
                    ' shadowed property would mark the choice as explicit and block later resets.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The old address must be tested before this assignment, because the check
                ' compares the current MyBase.Url with the incoming value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property is shadowed so that any assignment made by a caller is remembered as an
        ''' explicit choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' The flag is set even when the value equals the current one. From then on the Url
                ' setter never changes the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event CheckTALBEROAccountRequestStatusCompleted As CheckTALBEROAccountRequestStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event TestExceptionCompleted As TestExceptionCompletedEventHandler
        
        '''<remarks/>
        Public Event PingCompleted As PingCompletedEventHandler
        
        '''<remarks/>
        Public Event SSOLoginDesktopCompleted As SSOLoginDesktopCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginDesktopCompleted As LoginDesktopCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginReturnCompleted As LoginReturnCompletedEventHandler
        
        '''<remarks/>
        Public Event GetServerUpdateFilesCompleted As GetServerUpdateFilesCompletedEventHandler
        
        '''<remarks/>
        Public Event ExecuteSQLCompleted As ExecuteSQLCompletedEventHandler
        
        '''<remarks/>
        Public Event Navi_ExecuteSPFillPRMSCompleted As Navi_ExecuteSPFillPRMSCompletedEventHandler
        
        '''<remarks/>
        Public Event Navi_ExecuteSPFillCompleted As Navi_ExecuteSPFillCompletedEventHandler
        
        '''<remarks/>
        Public Event Navi_ExecuteSQLCompleted As Navi_ExecuteSQLCompletedEventHandler
        
    End Class
    
End Namespace
