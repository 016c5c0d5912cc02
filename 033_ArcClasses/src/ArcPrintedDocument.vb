' Wraps one printed-document record built from a data row, with a read-only ID and settable step,
' template, name, recipient and print date. Values are copied into fields once in the constructor,
' and the properties only read and write those fields.
Imports Common_Objects.Globals
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class ArcPrintedDocument
    Private mPDOCID As Integer = 0
    Private mDocName As String = ""
    Private mDisplayName As String = ""
    Private mPrintedDate As Date
    Private mTemplateID As Integer = 0
    Private mStepID As Integer = 0

    ''' <summary>
    ''' PDOCID, Name, DisplayName and ActionDate must be columns of the row's table, or indexing the
    ''' row throws. TemplateID and StepID are optional and keep 0 when their column is absent.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mPDOCID = xNullFunctions.iNull(dr("PDOCID"))
        mDocName = xNullFunctions.sNull(dr("Name"))
        mDisplayName = xNullFunctions.sNull(dr("DisplayName"))
        mPrintedDate = xNullFunctions.dNull(dr("ActionDate"))
        If dr.Table.Columns.Contains("TemplateID") Then mTemplateID = xNullFunctions.iNull(dr("TemplateID"))
        If dr.Table.Columns.Contains("StepID") Then mStepID = xNullFunctions.iNull(dr("StepID"))
    End Sub


    Public ReadOnly Property PDOCID() As Integer
        Get
            Return mPDOCID
        End Get
    End Property

    Public Property StepID() As Integer
        Get
            Return mStepID
        End Get
        Set(value As Integer)
            mStepID = value
        End Set
    End Property

    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mDocName
        End Get
        Set(value As String)
            mDocName = value
        End Set
    End Property

    ''' <summary>
    ''' Recipient reads and writes the DisplayName column's value.
    ''' </summary>
    Public Property Recipient() As String
        Get
            Return mDisplayName
        End Get
        Set(value As String)
            mDisplayName = value
        End Set
    End Property

    ''' <summary>
    ''' PrintDate holds the row's ActionDate.
    ''' </summary>
    Public Property PrintDate() As Date
        Get
            Return mPrintedDate
        End Get
        Set(value As Date)
            mPrintedDate = value
        End Set
    End Property

End Class
