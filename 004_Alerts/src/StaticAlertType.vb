' Holds one static alert setting (ID, event type, name, enabled flag) and saves it through the
' "UpdateStaticAlert" stored procedure. Update builds the parameters in a fixed order, runs the
' procedure, and on success writes the procedure's output ID back into AlertID.
Imports AlmeVo
Imports System.Data.OleDb
Imports SharedObjects
Imports StaticObjects

Public Class StaticAlertType
    Private mAlertType As Enums.AlertEventTypes
    Private mAlertTypeName As String
    Private mEnabled As Boolean = False
    Private mAlertID As Integer

    Public Property AlertID As Integer
        Get
            Return mAlertID
        End Get
        Set(value As Integer)
            mAlertID = value
        End Set
    End Property

    Public Property AlertType As AlmeVo.Enums.AlertEventTypes
        Get
            Return mAlertType
        End Get
        Set(value As AlmeVo.Enums.AlertEventTypes)
            mAlertType = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return mAlertTypeName
        End Get
        Set(value As String)
            mAlertTypeName = value
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            mEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' The alert is shown by its name wherever it is converted to text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mAlertTypeName
    End Function

    ''' <summary>
    ''' Returns False and leaves AlertID unchanged when ExecuteSP fails. erMsg is passed by
    ''' reference straight into ExecuteSP.
    ''' </summary>
    Public Function Update(ByRef erMsg As String) As Boolean
        Dim prmList As New ArrayList
        Dim prm As OleDbParameter

        ' OLE DB passes stored-procedure parameters by position, so this order must match the
        ' procedure's parameter list.
        prm = New OleDbParameter With {.OleDbType = OleDbType.Integer, .ParameterName = "@AlertID", .Value = mAlertID}
        prmList.Add(prm)

        prm = New OleDbParameter With {.OleDbType = OleDbType.Integer, .ParameterName = "@AlertTypeID", .Value = mAlertType}
        prmList.Add(prm)

        ' The stored text is derived from the alert type through GetNameBasedOnType, not taken
        ' from Name.
        prm = New OleDbParameter With {.OleDbType = OleDbType.LongVarChar, .ParameterName = "@AlertTypeText", .Value = Globals.GetNameBasedOnType(mAlertType)}
        prmList.Add(prm)

        prm = New OleDbParameter With {.OleDbType = OleDbType.Boolean, .ParameterName = "@Enabled", .Value = mEnabled}
        prmList.Add(prm)

        prm = New OleDbParameter With {.OleDbType = OleDbType.Integer, .ParameterName = "@UserID", .Value = SharedObjects.Globals.gUsr.RefID}
        prmList.Add(prm)

        ' The output parameter must stay last, because after execution the new ID is read from the
        ' final array element.
        prm = New OleDbParameter With {.OleDbType = OleDbType.Integer, .ParameterName = "@NewID", .Direction = ParameterDirection.Output}
        prmList.Add(prm)

        Dim params() As OleDbParameter = DirectCast(prmList.ToArray(GetType(OleDbParameter)), OleDbParameter())

        If Not Globals.DT.ExecuteSP("UpdateStaticAlert", params, erMsg) Then Return False
        ' The output value goes through iNull with 0 as the fallback argument before CInt.
        mAlertID = CInt(xNullFunctions.iNull(params(params.Length - 1).Value, 0, True))
        Return True

    End Function
End Class
