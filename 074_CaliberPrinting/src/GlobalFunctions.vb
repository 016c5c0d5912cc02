' Keeps one shared, lazily created Data instance for the whole application, with helpers to
' dispose it, release COM objects and clear a temp folder. Reading DT the first time builds the
' Data object and records the express flag in gCaliberExpress. KillDT, called directly or by
' constructing the KillDT class, disposes that instance so the next read of DT builds a new one.
' PrintDocument carries the recipient, address, delivery method, job and file paths for one
' letter, and derives its PDF path from the RTF path.
Option Explicit On
Option Strict On

Imports System.IO
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonClasses
Imports ThirdPartyPrinting

Module Globals

#Region "Variables"
    ''' <summary>
    ''' Ends in a backslash, so appending "temp" gives the "...\Caliber\temp" subfolder used by
    ''' CleanUpTempFolder.
    ''' </summary>
    Public gUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\"
    ''' <summary>
    ''' Backing field for DT; it is Nothing before the first read of DT and after KillDT.
    ''' </summary>
    Private gDT As Data
    ''' <summary>
    ''' Updated only when the DT getter creates a new Data, so assigning DT through its setter
    ''' leaves this flag as it was.
    ''' </summary>
    Public gCaliberExpress As Boolean = False
#End Region ' Variables

#Region "Properties"
    ''' <summary>
    ''' The getter creates the instance on demand and caches it, so every caller shares one Data
    ''' object until KillDT or the setter replaces it.
    ''' </summary>
    Public Property DT() As Data
        Get
            If gDT Is Nothing Then
                gDT = New Data
                gCaliberExpress = gDT.IsCaliberExpress(True)
            End If

            Return gDT
        End Get
        Set(ByVal Value As Data)
            gDT = Value
        End Set
    End Property
#End Region ' Properties

#Region "Functions"
    ''' <summary>
    ''' Clearing the field after Dispose makes the next DT read build a fresh Data and recompute
    ''' gCaliberExpress.
    ''' </summary>
    Public Sub KillDT()
        If gDT IsNot Nothing Then
            gDT.Dispose()
            gDT = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Releases the COM reference when one is given, then always calls GCwrap.Collect in Finally,
    ''' even if the release throws.
    ''' </summary>
    Sub releaseObject(ByVal obj As Object)
        Try
            If Not obj Is Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GCwrap.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes each file in the temp subfolder whose full path is not in arfileNames; entries must
    ''' be full paths, because the keep test compares against FileInfo.FullName.
    ''' </summary>
    Public Sub CleanUpTempFolder(ByVal arfileNames As ArrayList)
        Try
            ' When the unified settings path flag is True, no files are touched at all.
            If StaticObjects.Classes.UnifiedUserSettingsPath.gUserSetPath = False Then
                If System.IO.Directory.Exists(gUserSettingsPath & "temp") Then
                    Dim sinfo As DirectoryInfo = New DirectoryInfo(gUserSettingsPath & "temp")
                    Dim files() As FileInfo = sinfo.GetFiles
                    For Each fi As FileInfo In files
                        If arfileNames.Contains(fi.FullName) = True Then

                        Else
                            ' A file that cannot be deleted is skipped, so one locked file does
                            ' not stop the rest from being removed.
                            Try
                                File.Delete(fi.FullName)
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If
            End If
        Catch ex As IO.IOException

        End Try
    End Sub
#End Region ' Functions

End Module


''' <summary>
''' A class to kill the DT.
''' </summary>
Public Class KillDT
    ''' <summary>
    ''' Exists only for its side effect: constructing it disposes the shared Data.
    ''' </summary>
    Public Sub New()
        Globals.KillDT()
    End Sub
End Class

''' <summary>
''' Represents a document to be printed.
''' </summary>
Public Class PrintDocument
#Region "Variables"
    Private mRefType As ObjectTypes
    Private mRefID As Integer
    Private mRecipient As String
    Private mAddress As String
    Private mMailingAddress As Address
    Private mDeliveryMethod As DeliveryMethods
    Private mJob As PrintLetterJobItem
    Private mFilePathRTF As String
    Private mFilePathPDF As String
    Private mDocumentID As Integer
    ''' <summary>
    ''' Starts as an empty list, so callers can add results without creating one first.
    ''' </summary>
    Private mResults As New List(Of PrintResult)
    Private mIsGood As Boolean = True
    Private mReferenceNumber As String = ""
    Private mIsPDF As Boolean = False
    Private mObject As Object = Nothing
    Private mContact As Contact = Nothing
    ''' <summary>
    ''' Initializing an enum with Nothing gives its zero value.
    ''' </summary>
    Private mMailingType As DelinquencyMailingTypes = Nothing
#End Region ' Variables

#Region "Properties"
    Public Property MailingType() As Enums.DelinquencyMailingTypes
        Get
            Return mMailingType
        End Get
        Set(value As Enums.DelinquencyMailingTypes)
            mMailingType = value
        End Set
    End Property

    Public Property RefType() As ObjectTypes
        Get
            Return mRefType
        End Get
        Set(ByVal Value As ObjectTypes)
            mRefType = Value
        End Set
    End Property
    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal Value As Integer)
            mRefID = Value
        End Set
    End Property
    Public Property Recipient() As String
        Get
            Return mRecipient
        End Get
        Set(ByVal Value As String)
            mRecipient = Value
        End Set
    End Property
    Public Property Address() As String
        Get
            Return mAddress
        End Get
        Set(ByVal Value As String)
            mAddress = Value
        End Set
    End Property
    Public Property MailingAddress() As Address
        Get
            Return mMailingAddress
        End Get
        Set(ByVal Value As Address)
            mMailingAddress = Value
        End Set
    End Property
    Public Property DeliveryMethod() As Enums.DeliveryMethods
        Get
            Return mDeliveryMethod
        End Get
        Set(ByVal Value As Enums.DeliveryMethods)
            mDeliveryMethod = Value
        End Set
    End Property
    Public Property Job() As PrintLetterJobItem
        Get
            Return mJob
        End Get
        Set(ByVal Value As PrintLetterJobItem)
            mJob = Value
        End Set
    End Property
    ''' <summary>
    ''' Location of the rtf file to print. When set, determines mFilePathPDF.
    ''' </summary>
    Public Property FilePathRTF() As String
        Get
            Return mFilePathRTF
        End Get
        Set(ByVal Value As String)
            mFilePathRTF = Value
            ' The same path with the extension ".pdf": "C:\Out\Letter.RTF" gives "C:\Out\Letter.pdf".
            mFilePathPDF = IO.Path.ChangeExtension(Value, ".pdf")
        End Set
    End Property
    Public ReadOnly Property FilePathPDF() As String
        Get
            Return mFilePathPDF
        End Get
    End Property
    ''' <summary>
    ''' Has no setter; it can only be set through the optional constructor argument.
    ''' </summary>
    Public ReadOnly Property IsPDF() As Boolean
        Get
            Return mIsPDF
        End Get
    End Property
    Public Property DocumentID() As Integer
        Get
            Return mDocumentID
        End Get
        Set(ByVal Value As Integer)
            mDocumentID = Value
        End Set
    End Property

    Public Property Results() As List(Of PrintResult)
        Get
            Return mResults
        End Get
        Set(ByVal Value As List(Of PrintResult))
            mResults = Value
        End Set
    End Property
    Public Property IsGood() As Boolean
        Get
            Return mIsGood
        End Get
        Set(ByVal Value As Boolean)
            mIsGood = Value
        End Set
    End Property
    Public Property ReferenceNumber() As String
        Get
            Return mReferenceNumber
        End Get
        Set(ByVal Value As String)
            mReferenceNumber = Value
        End Set
    End Property
    Public Property Generic() As Object
        Get
            Return mObject
        End Get
        Set(ByVal value As Object)
            mObject = value
        End Set
    End Property
    Public Property Contact() As Contact
        Get
            Return mContact
        End Get
        Set(ByVal value As Contact)
            mContact = value
        End Set
    End Property
#End Region ' Properties

#Region "Functions"
    ''' <summary>
    ''' Returns the RTF path, which is Nothing for a document built with the parameterless
    ''' constructor until FilePathRTF is set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mFilePathRTF
    End Function
#End Region ' Functions

#Region "Construction"

    ''' <summary>
    ''' Leaves every field at its default, so FilePathPDF stays Nothing until FilePathRTF is
    ''' assigned.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal rType As Enums.ObjectTypes, ByVal rName As String, ByVal rAddress As Address, ByVal rID As Integer, ByVal delMethod As Enums.DeliveryMethods, ByVal job As PrintLetterJobItem, ByVal filepath As String, ByVal pContact As CommonClasses.Contact, Optional ByVal isPdf As Boolean = False)
        mRefType = rType
        mRefID = rID
        mDeliveryMethod = delMethod
        mJob = job
        ' Goes through the property rather than the field, so FilePathPDF is derived at the same
        ' time.
        FilePathRTF = filepath
        mRecipient = rName
        MailingAddress = rAddress
        If Not rAddress Is Nothing Then
            ' With no address given, Address stays Nothing while MailingAddress holds Nothing.
            mAddress = rAddress.GetOneLineShort
            ' This changes the caller's Address object, which is also the one stored in
            ' MailingAddress, so a blank name becomes the recipient name in both.
            If rAddress.Name = "" Then rAddress.Name = rName
        End If

        mIsPDF = isPdf
        mContact = pContact
    End Sub
#End Region ' Construction
End Class
