' Holds which dashboard charts and invoice statuses are visible, plus two day-range values, as one
' shared instance saved as XML in the user settings folder. Setting ActiveDashboard reloads that
' instance from disk. The defaults and ShouldChartBeVisible both depend on the dashboard name, so
' it has to be set before defaults are worked out. Load and the default helpers always write to
' the shared _instance, not to the object they are called on, and Save writes Instance back.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Xml
Imports System.Xml.Serialization

<Serializable()>
Public Class ChartsSettings

    Public Const CHARTS_VIOLATIONS As String = "Violations"
    Public Const CHARTS_MAINTENANCES As String = "Maintenance"
    Public Const CHARTS_ARCHITECTURE As String = "Architecture"
    Public Const CHARTS_DELINQUENCIES As String = "Delinquencies"
    Public Const CHARTS_INVOICES As String = "Invoices"

    Private Shared activeDashbd As String = String.Empty

    Property ListVisibleCharts As List(Of String)
    Property ListVisibleInvoiceStatuses As List(Of Integer)

    Shared _instance As ChartsSettings
    ''' <summary>
    ''' Created lazily on first access with no list values set; Load later replaces it with the
    ''' deserialized object.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As ChartsSettings
        Get
            If _instance Is Nothing Then
                _instance = New ChartsSettings
            End If

            Return _instance
        End Get
    End Property

    Public Shared Property ActiveDashboard() As String
        Get
            Return activeDashbd
        End Get
        Set(ByVal value As String)
            activeDashbd = value
            Instance.Load()
        End Set
    End Property


    Public Property Days As Integer = 180
    Public Property DaysIV As Integer = 90
    Private ReadOnly _filePath As String = Path.Combine(gUserSettingsPath, "chartsSettings.bin")

    ''' <summary>
    ''' A missing or unreadable file ends in default values. After a successful read, the invoice
    ''' status list is reset to the five defaults if it is absent or holds more than five entries.
    ''' </summary>
    Public Sub Load()
        If Not File.Exists(_filePath) Then
            LoadDefaultValues()
        End If

        Try
            Dim serializer = New XmlSerializer(GetType(ChartsSettings))
            Using stream As Stream = File.OpenRead(_filePath)
                _instance = DirectCast(serializer.Deserialize(XmlReader.Create(stream)), ChartsSettings)
                If _instance._listVisibleInvoiceStatuses Is Nothing OrElse _instance._listVisibleInvoiceStatuses.Count > 5 Then
                    LoadDefaultInvoiceStatuses()
                End If
            End Using
        Catch ex As Exception
            'fix - user changes app version which introduces changes in the file
            LoadDefaultValues()
        End Try
    End Sub

    ''' <summary>
    ''' Delinquencies and Invoices are added only when the current ActiveDashboard allows them.
    ''' </summary>
    Private Sub LoadDefaultValues()
        _instance._listVisibleCharts = New List(Of String)
        _instance._listVisibleCharts.Add(CHARTS_VIOLATIONS)
        _instance._listVisibleCharts.Add(CHARTS_MAINTENANCES)
        _instance._listVisibleCharts.Add(CHARTS_ARCHITECTURE)
        If ShouldChartBeVisible(CHARTS_DELINQUENCIES) Then
            _instance._listVisibleCharts.Add(CHARTS_DELINQUENCIES)
        End If
        If ShouldChartBeVisible(CHARTS_INVOICES) Then
            _instance._listVisibleCharts.Add(CHARTS_INVOICES)
        End If

        _instance.Days = 180
        _instance.DaysIV = 90

        _instance.LoadDefaultInvoiceStatuses()
    End Sub
    Private Sub LoadDefaultInvoiceStatuses()
        _instance._listVisibleInvoiceStatuses = New List(Of Integer)
        _instance._listVisibleInvoiceStatuses.Add(9)    'Invoice
        _instance._listVisibleInvoiceStatuses.Add(4)    'On hold
        _instance._listVisibleInvoiceStatuses.Add(15)   'Pending Approved
        _instance._listVisibleInvoiceStatuses.Add(17)   'Submitted
        _instance._listVisibleInvoiceStatuses.Add(16)   'Void
    End Sub

    ''' <summary>
    ''' The old file is deleted before a new one is created, and any error is shown in a message box
    ''' rather than rethrown.
    ''' </summary>
    Public Sub Save()
        Try
            If File.Exists(_filePath) Then
                File.Delete(_filePath)
            End If

            Dim serializer = New XmlSerializer(GetType(ChartsSettings))
            Using stream As Stream = File.Create(_filePath)
                serializer.Serialize(stream, Instance)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Compares ActiveDashboard with control type names. With "ucHome" active, Delinquencies is
    ''' hidden and Invoices is shown; with "ucClient" both are shown. Any other chart ID returns
    ''' True.
    ''' </summary>
    Public Shared Function ShouldChartBeVisible(chartId As String) As Boolean
        Select Case chartId
            Case CHARTS_DELINQUENCIES
                Return New String() {GetType(ucClient).Name, GetType(ucGroup).Name}.Contains(ActiveDashboard)
            Case CHARTS_INVOICES
                Return New String() {GetType(ucHome).Name, GetType(ucClient).Name, GetType(ucDivision).Name}.Contains(ActiveDashboard)
        End Select
        Return True 'Other charts always set visible
    End Function
End Class
