' Holds a client's architectural process together with that client's fee-type links. It uses the
' links to map a fee type to a posting code. The constructor that takes a DataSet fills the links
' at once from its "Links" table. The client-only constructor leaves the list as Nothing, so the
' first lookup loads it with LoadClientArchitecturalSettingsByClient.
Imports System.Data.OleDb

Public Class ClientArchitectural
    Private mClientID As Integer = 0
    Private mProcessID As Integer = 0
    Public ReadOnly Property ArchitecturalProcessID() As Integer
        Get
            Return mProcessID
        End Get
    End Property
    Private mProcessName As String = ""
    Private mAP As ArchitecturalProcess
    Public Property ArcProcess() As ArchitecturalProcess
        Get
            Return mAP
        End Get
        Set(ByVal value As ArchitecturalProcess)
            mAP = value
        End Set
    End Property
    Public Sub New(ByVal iClientID As Integer, ByVal dr As DataRow, ByVal dsArc As DataSet)
        mClientID = iClientID
        mProcessID = AlmeVo.xNullFunctions.iNull(dr("ProcessID"))
        mProcessName = AlmeVo.xNullFunctions.sNull(dr("ProcessName"))
        ' The list is created even when dsArc is Nothing, so such an instance never loads lazily
        ' and its lookups return 0.
        mARFeeTypeLinks = New ArrayList
        If (Not dsArc Is Nothing) Then
            If (dsArc.Tables.Contains("Links")) Then
                Dim drw As DataRow
                For Each drw In dsArc.Tables("Links").Rows
                    Dim cafl As New ClientArchitecturalFeeTypeLink(drw)
                    mARFeeTypeLinks.Add(cafl)
                Next
            End If
        End If
    End Sub
    Public Sub New(ByVal iClientID As Integer)
        mClientID = iClientID
    End Sub
    Private mARFeeTypeLinks As ArrayList
    ''' <summary>
    ''' Returns the PostingCodeID of the first link whose FeeTypeID matches, or 0 when none matches.
    ''' </summary>
    Public Function GetPostingCodeIDByFeeType(ByVal feeTypeID As Integer) As Integer
        If mARFeeTypeLinks Is Nothing Then
            Dim sql As String = ""
            Dim erMsg As String = ""
            sql = "EXEC [LoadClientArchitecturalSettingsByClient] " & AlmeVo.xNullFunctions.iNull(mClientID)
            Dim ds As DataSet = New DataSet
            ' The list is created before the fill. If the fill fails, the message box is shown
            ' once, and later calls find an empty list and return 0 without retrying.
            mARFeeTypeLinks = New ArrayList
            If Not Common_Objects.Globals.DT.SelectFillDataset(sql, "Links", ds, erMsg) Then MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Return 0
            Dim drw As DataRow
            For Each drw In ds.Tables("Links").Rows
                Dim cafl As New ClientArchitecturalFeeTypeLink(drw)
                mARFeeTypeLinks.Add(cafl)
            Next
        End If
        For Each cam As ClientArchitecturalFeeTypeLink In mARFeeTypeLinks
            If AlmeVo.xNullFunctions.iNull(cam.FeeTypeID) = AlmeVo.xNullFunctions.iNull(feeTypeID) Then Return cam.PostingCodeID
        Next
        Return 0
    End Function
    Public Overrides Function ToString() As String
        Return mProcessName
    End Function
    Public Function GetArchitecturalProcArray() As Object()
        Dim pr As New ArrayList
        pr.Add(mProcessName)
        Return pr.ToArray(GetType(Object))
    End Function
End Class
