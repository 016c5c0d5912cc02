' Builds, on first use, a SQL Server data adapter over the Applicants table and the connection it
' runs on. Reading Adapter runs InitAdapter once. InitAdapter reads Connection, which creates the
' connection from the saved connection string unless one was already assigned. Assigning
' Connection later moves every existing command onto the new connection.
Option Strict Off
Option Explicit On

Namespace Caliber_DevDataSetTableAdapters

    ' The adapter and connection that the Designer pieces' Insert, Update and Delete use. The
    ' commands are derived from the Applicants table (optimistic concurrency over every
    ' searchable column, parameters named @X, @Original_X and @IsNull_X in column order).
    Partial Public Class ApplicantsTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        Private _connection As Global.System.Data.SqlClient.SqlConnection

        Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                ' Everything is built on the first read, so assigning Connection beforehand
                ' decides which connection the generated commands use.
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me._connection = New Global.System.Data.SqlClient.SqlConnection(Global.Caliber.My.MySettings.Default.Caliber_DevConnectionString)
                End If
                Return Me._connection
            End Get
            Set(ByVal value As Global.System.Data.SqlClient.SqlConnection)
                Me._connection = value
                If (Me._adapter IsNot Nothing) Then
                    ' Commands built earlier keep their own connection, so without this loop they
                    ' would go on using the replaced one.
                    For Each cmd As Global.System.Data.SqlClient.SqlCommand In New Global.System.Data.SqlClient.SqlCommand() {Me._adapter.SelectCommand, Me._adapter.InsertCommand, Me._adapter.UpdateCommand, Me._adapter.DeleteCommand}
                        If (cmd IsNot Nothing) Then cmd.Connection = value
                    Next
                End If
            End Set
        End Property

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter("SELECT * FROM dbo.Applicants", Me.Connection)
            ' The default result name "Table" is mapped so that filling a DataSet puts the rows in
            ' its Applicants table.
            Me._adapter.TableMappings.Add("Table", "Applicants")
            Dim builder As New Global.System.Data.SqlClient.SqlCommandBuilder(Me._adapter)
            ' An update or delete that matches no row, because a compared column changed since the
            ' read, makes Update raise DBConcurrencyException.
            builder.ConflictOption = Global.System.Data.ConflictOption.CompareAllSearchableValues
            Me._adapter.DeleteCommand = builder.GetDeleteCommand(True)
            Me._adapter.InsertCommand = builder.GetInsertCommand(True)
            Me._adapter.UpdateCommand = builder.GetUpdateCommand(True)
        End Sub
    End Class

End Namespace
