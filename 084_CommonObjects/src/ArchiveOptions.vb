' Holds the archive settings, reading them from the GetArchiveSettings procedure when constructed
' with True and writing them back through SaveArchiveOptions. The letter format is fixed to PDF
' both on load and in its property, so Save always sends that value along with the six flags, the
' month count and the file path.
Imports System.Data
Imports System.Data.OleDb
Imports LoggingService
Imports AlmeVo

Public Class ArchiveOptions


#Region " Members "

    ''' <summary>
    ''' Reset to PDF by Load and not changed anywhere else in this class; Save sends it as the first
    ''' argument.
    ''' </summary>
    Private mSaveLettersOption As Enums.SaveLetterOptions = Enums.SaveLetterOptions.PDF
    Private mArchive As Boolean = False
    Private mPrintedDocuments As Boolean
    Private mCheckStubImages As Boolean
    Private mDocuments As Boolean
    Private mStatements As Boolean
    Private mPictures As Boolean
    ''' <summary>
    ''' Months value from the settings; stays 0 unless loaded or set.
    ''' </summary>
    Private mMonths As Integer
    Private mFilePath As String

#End Region

#Region " Properties "

    ''' <summary>
    ''' Always reports PDF, whatever the stored field holds.
    ''' </summary>
    Public ReadOnly Property SaveLettersOption() As Enums.SaveLetterOptions
        Get
            Return Enums.SaveLetterOptions.PDF
        End Get
    End Property

    Public Property Archive() As Boolean
        Get
            Return mArchive
        End Get
        Set(ByVal Value As Boolean)
            mArchive = Value
        End Set
    End Property

    Public Property PrintedDocuments() As Boolean
        Get
            Return mPrintedDocuments
        End Get
        Set(ByVal Value As Boolean)
            mPrintedDocuments = Value
        End Set
    End Property

    Public Property CheckStubImages() As Boolean
        Get
            Return mCheckStubImages
        End Get
        Set(ByVal Value As Boolean)
            mCheckStubImages = Value
        End Set
    End Property

    Public Property Documents() As Boolean
        Get
            Return mDocuments
        End Get
        Set(ByVal Value As Boolean)
            mDocuments = Value
        End Set
    End Property

    Public Property Statements() As Boolean
        Get
            Return mStatements
        End Get
        Set(ByVal Value As Boolean)
            mStatements = Value
        End Set
    End Property

    Public Property Pictures() As Boolean
        Get
            Return mPictures
        End Get
        Set(ByVal Value As Boolean)
            mPictures = Value
        End Set
    End Property

    Public Property Months() As Integer
        Get
            Return mMonths
        End Get
        Set(ByVal Value As Integer)
            mMonths = Value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return mFilePath
        End Get
        Set(ByVal Value As String)
            mFilePath = Value
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' With False, every option keeps its default: all flags False, Months 0 and FilePath Nothing.
    ''' </summary>
    Public Sub New(ByVal bLoad As Boolean)
        If bLoad Then Load()
    End Sub

#End Region

#Region " Methods "

    Private Sub Load()
        'Retrieve the archive options if any.
        '===================================
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC GetArchiveSettings"
        ' A failed fill leaves the defaults in place; with several rows each one overwrites the
        ' fields, so the last row wins.
        If Globals.DT.SelectFill(sSQL, "AO", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("AO").Rows
                mSaveLettersOption = Enums.SaveLetterOptions.PDF
                mArchive = xNullFunctions.bNull(dr("Archive"), 0, True)
                mPrintedDocuments = xNullFunctions.bNull(dr("PrintedDocuments"), 0, True)
                mCheckStubImages = xNullFunctions.bNull(dr("CheckStubImages"), 0, True)
                mDocuments = xNullFunctions.bNull(dr("Documents"), 0, True)
                mStatements = xNullFunctions.bNull(dr("Statements"), 0, True)
                mPictures = xNullFunctions.bNull(dr("Pictures"), 0, True)
                mMonths = xNullFunctions.iNull(dr("Months"), 0, True)
                mFilePath = xNullFunctions.sNull(dr("FilePath"), 0, True)
            Next
        End If
    End Sub

    Public Sub Save()
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        ' Arguments are positional and must stay in this order: letter option, Archive,
        ' PrintedDocuments, CheckStubImages, Documents, Statements, Pictures, months, then file
        ' path.
        sSQL = String.Format("EXEC SaveArchiveOptions {0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}",
         xNullFunctions.iNull(mSaveLettersOption, 1, True), xNullFunctions.bNull(mArchive, 1, True), xNullFunctions.bNull(mPrintedDocuments, 1, True),
         xNullFunctions.bNull(mCheckStubImages, 1, True), xNullFunctions.bNull(mDocuments, 1, True), xNullFunctions.bNull(mStatements, 1, True),
         xNullFunctions.bNull(mPictures, 1, True), xNullFunctions.iNull(mMonths, 1, True), xNullFunctions.sNull(mFilePath, 1, True))

        ' A failed save is reported to the caller as an exception carrying eMsg.
        Globals.DT.ExecuteSQL(sSQL, eMsg, Nothing)
        If eMsg <> "" Then Throw New ApplicationException(eMsg)
    End Sub

#End Region

End Class
