' Holds vertical and horizontal offsets plus a font size for two statement parts, the Rec set and
' the Ret set, and hands them out as OleDb parameters. An instance comes from the default
' constructor or from a DataRow carrying all six columns. buildParams then turns the current
' values into six parameters for a caller to bind, since this class runs no database command
' itself.
Imports System.Data.OleDb
Imports AlmeVo.Enums

Public Class StatementAdjustments

    ''' <summary>
    ''' These defaults, offsets 0 and font size 10, hold only for the parameterless constructor; the
    ''' DataRow constructor overwrites all six.
    ''' </summary>
    Private mRecUpDown As Integer = 0
    Private mRecLeftRight As Integer = 0
    Private mRecFont As Decimal = 10

    Private mRetUpDown As Integer = 0
    Private mRetLeftRight As Integer = 0
    Private mRetFont As Decimal = 10

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The row must contain all six columns, since DataRow indexing by name throws for an unknown
    ''' column.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        mRecUpDown = AlmeVo.xNullFunctions.iNull(dr("RecUpDown"))
        mRecLeftRight = AlmeVo.xNullFunctions.iNull(dr("RecLeftRight"))
        mRecFont = AlmeVo.xNullFunctions.decNull(dr("RecFont"))

        mRetUpDown = AlmeVo.xNullFunctions.iNull(dr("RetUpDown"))
        mRetLeftRight = AlmeVo.xNullFunctions.iNull(dr("RetLeftRight"))
        mRetFont = AlmeVo.xNullFunctions.decNull(dr("RetFont"))

    End Sub

    Public Property RecUpDown() As Integer
        Get
            Return mRecUpDown
        End Get
        Set(ByVal value As Integer)
            mRecUpDown = value
        End Set
    End Property

    Public Property RecLeftRight() As Integer
        Get
            Return mRecLeftRight
        End Get
        Set(ByVal value As Integer)
            mRecLeftRight = value
        End Set
    End Property

    Public Property RecFont() As Decimal
        Get
            Return mRecFont
        End Get
        Set(ByVal value As Decimal)
            mRecFont = value
        End Set
    End Property

    Public Property RetUpDown() As Integer
        Get
            Return mRetUpDown
        End Get
        Set(ByVal value As Integer)
            mRetUpDown = value
        End Set
    End Property

    Public Property RetLeftRight() As Integer
        Get
            Return mRetLeftRight
        End Get
        Set(ByVal value As Integer)
            mRetLeftRight = value
        End Set
    End Property

    Public Property RetFont() As Decimal
        Get
            Return mRetFont
        End Get
        Set(ByVal value As Decimal)
            mRetFont = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a new array on each call, ordered Rec offsets, Rec font, Ret offsets, Ret font;
    ''' fonts go as OleDbType.Decimal and offsets as Integer, and positional binding relies on this
    ''' order.
    ''' </summary>
    Public Function buildParams() As OleDbParameter()
        Return New ArrayList From
               {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mRecUpDown, "@RecUpDown"),
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mRecLeftRight, "@RecLeftRight"),
                AlmeVo.BuildParam.BuildParam(OleDbType.Decimal, mRecFont, "@RecFont"),
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mRetUpDown, "@RetUpDown"),
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mRetLeftRight, "@RetLeftRight"),
                AlmeVo.BuildParam.BuildParam(OleDbType.Decimal, mRetFont, "@RetFont")}.ToArray(GetType(OleDbParameter))
    End Function

End Class
