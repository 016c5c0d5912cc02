' Represents a template assigned to an architectural stage, optionally per client as an override,
' and saves that assignment through a client stage-template stored procedure. The DataRow
' constructor reads the IDs and also builds a Common_Objects.Template from the same row for the
' current user, keeping any build error for TemplateName to report. Save sends the client,
' process, stage, template and Excluded values built by LoadOverrideDBParams, and no ID is read
' back.
Imports AlmeVo.BuildParam
Imports xNullFunctions = AlmeVo.xNullFunctions
Imports Common_Objects
Public Class ArchitecturalTemplate
    ''' <summary>
    ''' ClientBased, ClientID and the deleted flag are never read from a row; they only change
    ''' through their properties.
    ''' </summary>
    Private mClientBased As Boolean = False, mTemplateID As Integer = 0, mOverrideID As Integer = 0, mClientID As Integer = 0, mProcessID As Integer = 0, mStageID As Integer = 0, mDeleted As Boolean = False, mExcluded As Boolean = False, mChanged As Boolean = False
    Private mTemplate As Template
    Private mTemplateError As Exception
#Region "Constructors/Destructors"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' OverrideID and Excluded are read together only when an OverrideID column exists, and
    ''' ProcessID only when its own column exists, otherwise they stay 0 or False. The TemplateID
    ''' and StageID columns are needed in every row.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        If dr.Table.Columns.Contains("OverrideID") Then
            mOverrideID = xNullFunctions.iNull(dr("OverrideID"), 0, True)
            mExcluded = xNullFunctions.bNull(dr("Excluded"), 0, True)
        End If
        If dr.Table.Columns.Contains("ProcessID") Then
            mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
        End If
        mTemplateID = xNullFunctions.iNull(dr("TemplateID"), 0, True)
        mStageID = xNullFunctions.iNull(dr("StageID"), 0, True)
        ' Any exception while building the template is kept, leaving mTemplate as Nothing; it is
        ' reported when the template name is read.
        Try
            mTemplate = New Common_Objects.Template(dr, SharedObjects.Globals.gUsr)
        Catch ex As Exception
            mTemplateError = ex
        End Try


    End Sub
#End Region
#Region "Properties"
    Public Property ClientBased As Boolean
        Get
            Return mClientBased
        End Get
        Set(value As Boolean)
            mClientBased = value
        End Set
    End Property
    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property
    ''' <summary>
    ''' Throws InvalidOperationException, with the original exception as InnerException, when the
    ''' template failed to build in the DataRow constructor; otherwise it returns the built
    ''' template's Name.
    ''' </summary>
    Public ReadOnly Property TemplateName As String
        Get
            If mTemplate Is Nothing AndAlso mTemplateError IsNot Nothing Then
                Throw New InvalidOperationException("The template could not be built from the data row.", mTemplateError)
            End If
            Return mTemplate.Name
        End Get
    End Property
    Public Property ClientID As Integer

        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
        End Set
    End Property
    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property
    Public Property Excluded As Boolean
        Get
            Return mExcluded
        End Get
        Set(value As Boolean)
            mExcluded = value
        End Set
    End Property
    Public Property OverrideID As Integer
        Get
            Return mOverrideID
        End Get
        Set(value As Integer)
            mOverrideID = value
        End Set
    End Property
    WriteOnly Property IsDeleted As Boolean

        Set(value As Boolean)
            mDeleted = value
        End Set
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Always calls the client procedure, whatever OverrideID holds, and reads nothing back, so no
    ''' ID changes after saving. Returns False with erMsg set on a reported failure or an exception,
    ''' and True otherwise.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params = LoadOverrideDBParams()
            If Not Common_Objects.Globals.DT.ExecuteSP("[SaveClientArchitecturalStageTemplate]", params, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Unlike the parameter builders in the other classes, this one is public, and it sends no
    ''' OverrideID, no user ID and no output parameter.
    ''' </summary>
    Public Function LoadOverrideDBParams() As OleDb.OleDbParameter()
        Dim alParamList As New ArrayList From {BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 255), BuildParam(OleDb.OleDbType.Boolean, mExcluded, "@Excluded", ParameterDirection.Input, 0)}
        Return alParamList.ToArray(GetType(OleDb.OleDbParameter))

    End Function
#End Region
End Class
