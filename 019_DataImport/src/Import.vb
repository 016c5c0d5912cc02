' Keeps the tables, column lists and flags used while importing data, and sets up data access
' through one of two constructors.
Imports AlmeVo.Enums
Imports CommonObjects.Functions
Imports CommonObjects.Enums
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports CommonObjects.DocuGraphics.eAPIEnums

Partial Public Class Import

    Private mArDestCols As ArrayList
    Private mDTInput As DataTable

    Private mDTDataFile As DataTable
    Private mDTErrors As DataTable
    Private mDTTransactionAccounts As DataTable
    Private mDTClientTransactionAccounts As DataTable

    Private mDTDelinquencyValues As DataTable

    Property MultipleBillingImportMode As Boolean = False

    Private bSave As Boolean = True
    Private bSaveEmail As Boolean = True
    Private mmMDS As DataSet
    Private mImportDef As ImportDefinition
    Private arSourceCols As ArrayList
    Private mLockBoxDT As DataTable

    ''' <summary>
    ''' Reuses an existing DataCore.Core by storing it in gCore; DT is not touched here.
    ''' </summary>
    Public Sub New(ByRef dc As DataCore.Core)

        gCore = dc

    End Sub

    ''' <summary>
    ''' Sets up access instead through a new CaliberData.Data built from the three arguments and
    ''' stored in DT; gCore is not set here.
    ''' </summary>
    Public Sub New(ByVal cnString As String, wsURLStr As String, cnType As ConnectionTypes)
        DT = New CaliberData.Data(cnString, wsURLStr, cnType)
    End Sub


End Class
