' Declares plain data holders, each a set of read/write properties over private fields, plus a
' partial piece of frmRunStatements that adds nothing beyond its base form. None of the holders
' has logic: a caller fills the properties and reads them back later, so any rule about order or
' content is kept by that caller. Lists are typed ArrayList, so entries come back as Object and
' must be cast by whoever reads them.
Imports CDAcha
Imports ThirdPartyPrinting.Classes
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports Caliber_SP
Imports Common_Functions
Imports ARClasses
Imports BelteLin
Imports Common_Objects
Imports CommonClasses
Imports EmailLibrary.Classes
Imports AllianceAPI.CoreDataSets
Imports AllianceAPI.DimonDatasets
Imports ZalnoTia
Partial Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

End Class

''' <summary>
''' Getters return the field itself rather than a copy, so adding to or clearing the returned
''' ArrayList changes the list this object holds.
''' </summary>
Public Class OptimalOutsourceStatementObject
    ''' <summary>
    ''' Stays Nothing until a setter runs, so a fresh instance yields Nothing, not an empty list;
    ''' assign a list before adding entries.
    ''' </summary>
    Private mARItems As ArrayList
    Private mARMessages As ArrayList
    Private mARFileItems As ArrayList

    Public Property ARFileItems() As ArrayList
        Get
            Return mARFileItems
        End Get
        Set(ByVal Value As ArrayList)
            mARFileItems = Value
        End Set
    End Property

    Public Property ARTransactionItems() As ArrayList
        Get
            Return mARItems
        End Get
        Set(ByVal Value As ArrayList)
            mARItems = Value
        End Set
    End Property
    Public Property ARMessages() As ArrayList
        Get
            Return mARMessages
        End Get
        Set(ByVal Value As ArrayList)
            mARMessages = Value
        End Set
    End Property

End Class

''' <summary>
''' Same shape as the class above but without a messages list.
''' </summary>
Public Class PPPStatementObject
    Private mARItems As ArrayList
    Private mARFileItems As ArrayList

    Public Property ARFileItems() As ArrayList
        Get
            Return mARFileItems
        End Get
        Set(ByVal Value As ArrayList)
            mARFileItems = Value
        End Set
    End Property

    Public Property ARTransactionItems() As ArrayList
        Get
            Return mARItems
        End Get
        Set(ByVal Value As ArrayList)
            mARItems = Value
        End Set
    End Property

End Class

Public Class LetterStreamObject
    Private mARItems As ArrayList
    Private mARMessages As ArrayList
    Private mARFileItems As ArrayList

    Public Property ARFileItems() As ArrayList
        Get
            Return mARFileItems
        End Get
        Set(ByVal Value As ArrayList)
            mARFileItems = Value
        End Set
    End Property

    Public Property ARTransactionItems() As ArrayList
        Get
            Return mARItems
        End Get
        Set(ByVal Value As ArrayList)
            mARItems = Value
        End Set
    End Property
    Public Property ARMessages() As ArrayList
        Get
            Return mARMessages
        End Get
        Set(ByVal Value As ArrayList)
            mARMessages = Value
        End Set
    End Property

End Class

''' <summary>
''' Unlike the other holders, this one mixes a text value and a helper object with its lists.
''' </summary>
Public Class SouthDataStatementObject
    Private mARFileItems As ArrayList
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string methods on SDINumber do not throw
    ''' before a value is set.
    ''' </summary>
    Private mSDINumber As String = ""
    Private mARLineItems As ArrayList
    ''' <summary>
    ''' Setter also accepts Nothing, so readers must test for it before use.
    ''' </summary>
    Private mXMLFileItemsHelper As ThirdPartyPrinting.SouthDataXMLStatementInfo = Nothing

    Public Property ARFileItems() As ArrayList
        Get
            Return mARFileItems
        End Get
        Set(ByVal Value As ArrayList)
            mARFileItems = Value
        End Set
    End Property

    Public Property SDINumber() As String
        Get
            Return mSDINumber
        End Get
        Set(ByVal Value As String)
            mSDINumber = Value
        End Set
    End Property

    Public Property LineItems() As ArrayList
        Get
            Return mARLineItems
        End Get
        Set(ByVal Value As ArrayList)
            mARLineItems = Value
        End Set
    End Property

    Public Property XMLFileItemsHelper() As ThirdPartyPrinting.SouthDataXMLStatementInfo
        Get
            Return mXMLFileItemsHelper
        End Get
        Set(ByVal Value As ThirdPartyPrinting.SouthDataXMLStatementInfo)
            mXMLFileItemsHelper = Value
        End Set
    End Property
End Class

''' <summary>
''' Holds messages and file lists but no transaction list, unlike the first holder.
''' </summary>
Public Class BankACountStatementObject
    Private mARMessages As ArrayList
    Private mARFileItems As ArrayList

    Public Property ARFileItems() As ArrayList
        Get
            Return mARFileItems
        End Get
        Set(ByVal Value As ArrayList)
            mARFileItems = Value
        End Set
    End Property
    Public Property ARMessages() As ArrayList
        Get
            Return mARMessages
        End Get
        Set(ByVal Value As ArrayList)
            mARMessages = Value
        End Set
    End Property


End Class
