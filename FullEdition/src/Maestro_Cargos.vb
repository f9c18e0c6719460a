' Manages the FullCargos table of job positions, each keyed by CodCargo with a Descrip text, on
' SQL Server. Every routine calls Conexion() before using the shared connection cnn, and its
' Finally block closes cnn if it is still open, so the routines can be called one after another
' without leaving it open. The table is created and seeded once, then read with an optional prefix
' filter, written by code, deleted by code or looked up for one description, with all values
' passed as parameters. Errors are shown in a message box instead of being thrown to the caller.
Imports System.Data.SqlClient

Module Maestro_Cargos

    Public Sub CrearTablaCargosUser()
        Conexion()

        ' The IF OBJECT_ID ... IS NULL guard runs the whole batch only when FullCargos is missing,
        ' so repeated calls neither fail on the existing table nor hit primary key conflicts from
        ' re-inserting the ten seed codes '01' to '10'.
        Dim sqlCargos As String = "IF OBJECT_ID (N'dbo.FullCargos', N'U') IS NULL
    BEGIN
        CREATE TABLE FullCargos(
        CodCargo VARCHAR(10) PRIMARY KEY NOT NULL,
        Descrip VARCHAR(40));
        INSERT INTO FullCargos(CodCargo,Descrip) VALUES
            ('01','Director'),
            ('02','Administrador'),
            ('03','Contador'),
            ('04','Asistente Administrativo'),
            ('05','Asistente Contable'),
            ('06','Recepcionista'),
            ('07','Mensajero'),
            ('08','Chofer'),
            ('09','Supervisor de ventas'),
            ('10','Vendedor');
    END;"

        Dim CrearCargosUser As SqlCommand
        CrearCargosUser = New SqlCommand(sqlCargos, cnn)

        Try
            CrearCargosUser.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla de cargos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Public Function MostrarCargos(ByRef Filtro_F As String) As DataTable

        ' With an empty filter no WHERE clause is added and every row is returned; otherwise the
        ' code and the description are both matched as prefixes.
        Dim Filtrar As String = ""
        If Filtro_F <> "" Then
            Filtrar = "WHERE (CodCargo LIKE @Filtro OR Descrip LIKE @Filtro)"
        End If

        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM FullCargos " & Filtrar)
            cmd.Connection = cnn
            If Filtro_F <> "" Then
                ' The % is appended here to make a prefix match: a filter of "Asis" becomes
                ' "Asis%" and, on the seed data, returns codes 04 and 05.
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")
            End If
            ' ExecuteNonQuery on a SELECT returns -1, which VB converts to True, so this branch
            ' runs and the adapter then executes the query again to fill the table.
            If cmd.ExecuteNonQuery Then
                Using Data As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(Data)
                        Return Data
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar cargos", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On any failure the caller gets Nothing rather than an empty table, so callers must
            ' check for Nothing.
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    Public Sub CrearModCargo(ByRef CodCargo_F As String, Descrip_F As String)

        Conexion()

        ' The MERGE matches on CodCargo: an existing code has only its description replaced and a
        ' new code is inserted, so one call covers both create and edit.
        Dim Sql As String = "MERGE FullCargos A
                 USING (SELECT @CodCargo AS CodCargo) AS B ON B.CodCargo = A.CodCargo
                 WHEN MATCHED THEN
                 UPDATE SET Descrip = @Descrip
                 WHEN NOT MATCHED THEN
                 INSERT (CodCargo,Descrip) VALUES (@CodCargo,@Descrip);"

        Dim crear As SqlCommand
        crear = New SqlCommand(Sql, cnn)
        ' A Nothing argument is sent as an empty string, so a null code is stored or matched as ''
        ' rather than as SQL NULL.
        crear.Parameters.AddWithValue("@CodCargo", If(CodCargo_F, ""))
        crear.Parameters.AddWithValue("@Descrip", If(Descrip_F, ""))


        Try
            crear.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar cargos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Public Sub BorrarCargos(ByRef CodCargo_F As String)

        Conexion()

        ' Deleting a code that does not exist affects zero rows and raises no error.
        Dim Sql As String = "DELETE FROM FullCargos WHERE CodCargo=@CodCargo;"

        Dim crear As SqlCommand
        crear = New SqlCommand(Sql, cnn)
        crear.Parameters.AddWithValue("@CodCargo", If(CodCargo_F, ""))

        Try
            crear.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar cargos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Public Function VerCampoCargo(ByRef CodCargo_F As String) As String
        Conexion()
        ' Starts empty so a code with no matching row yields "", while the error path returns
        ' Nothing, letting callers tell "not found" from "failed".
        Dim VerCampo As String = ""

        Dim Sql As String = "SELECT * FROM FullCargos WHERE CodCargo=@CodCargo"

        Dim Ver As SqlCommand
        Ver = New SqlCommand(Sql, cnn)
        Ver.Parameters.AddWithValue("@CodCargo", If(CodCargo_F, ""))
        Try
            Dim dr As SqlDataReader = Ver.ExecuteReader
            ' CodCargo is the primary key, so at most one row can match and a single Read is
            ' enough.
            If dr.Read Then
                VerCampo = dr.Item("Descrip").ToString
            End If
            Return VerCampo
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al consultar cargo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

End Module
