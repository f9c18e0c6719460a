' Keeps a table BD_SQL_SOLDANEX in master that lists the server's databases with their creation
' dates, and reads it back for display. CrearTabla_BD_SQL_SOLDANEX must run first, since the other
' two methods reference the table, and Actualizar_BD_SQL_SOLDANEX refreshes it from sys.databases.
' Each method calls Conexion, uses cnn, and closes it in Finally.
Imports System.Data.SqlClient
Module Respaldos_Aut
    ''' <summary>
    ''' IF OBJECT_ID makes repeat calls a no-op. Because EsResp is NOT NULL with a default of 0,
    ''' rows inserted by the MERGE, which supplies only Descrip and FechaE, get 0.
    ''' </summary>
    Public Sub CrearTabla_BD_SQL_SOLDANEX()
        Call Conexion()
        Dim Consulta As String = "USE MASTER
              IF OBJECT_ID (N'dbo.BD_SQL_SOLDANEX', N'U') IS NULL
              CREATE TABLE BD_SQL_SOLDANEX (
              Descrip VARCHAR(120), 
              FechaE DATETIME,
              EsResp INT NOT NULL DEFAULT ((0)));"
        Dim cmd As New SqlCommand(Consulta, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Crear Tabla BD_SQL_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The MERGE clauses are tried in order. A matched database with snapshot_isolation_state 0 has
    ''' its date refreshed, while a matched database with any other state falls to the last clause
    ''' and its row is deleted. Unmatched databases are added only when that state is 0, and rows
    ''' for databases no longer on the server stay because there is no NOT MATCHED BY SOURCE clause.
    ''' </summary>
    Public Sub Actualizar_BD_SQL_SOLDANEX()
        Call Conexion()
        Dim Consulta As String = "USE MASTER;
                 MERGE BD_SQL_SOLDANEX AS TARGET
                 USING sys.databases AS SOURCE 
                 ON (TARGET.Descrip = SOURCE.name) 
                 WHEN MATCHED AND SOURCE.snapshot_isolation_state=0 THEN
                 UPDATE SET 
                 TARGET.Descrip = SOURCE.name, 
                 TARGET.FechaE = SOURCE.create_date 
                 WHEN NOT MATCHED BY TARGET AND SOURCE.snapshot_isolation_state=0 THEN 
                 INSERT (Descrip,FechaE) 
                 VALUES (SOURCE.name,SOURCE.create_date)
                 WHEN MATCHED THEN 
                 DELETE;"
        Dim cmd As New SqlCommand(Consulta, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar Tabla BD_SQL_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Function Mostrar_BD_SQL_ACT() As DataTable
        Try
            Call Conexion()
            ' Rows come back sorted by database name.
            Cmd = New SqlCommand("USE MASTER;
                                  SELECT * FROM BD_SQL_SOLDANEX ORDER BY Descrip")
            Cmd.Connection = Cnn
            If Cmd.ExecuteNonQuery() Then
                Using dt As New DataTable()
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar BD_SQL_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
End Module
