' Reads and writes station rows in the SAESTA table through the shared connection cnn and command
' cmd, which are declared outside this module. MostrarEstaciones returns the stations, optionally
' narrowed by a prefix search. CrearEstacionSaint inserts or updates the row for the current
' station under the configured branch. Each method calls Conexion() before its query and closes
' cnn in Finally if it is still open.
Imports System.Data
Imports System.Data.SqlClient
Module Maestro_SAESTA
    Public Function MostrarEstaciones(Filtro_F As String) As DataTable
        Dim Filtro As String = ""
        ' An empty or Nothing filter adds no condition, so every row is returned; otherwise it is
        ' a prefix match on code or description, e.g. "CA" matches "CAJA01".
        If Filtro_F <> "" Then
            Filtro = " AND (CodEsta Like @Filtro + '%' OR Descrip LIKE @Filtro + '%') "
        End If
        Try
            Conexion()
            cmd = New SqlCommand("SET DATEFORMAT YMD;
    SELECT * FROM SAESTA WHERE (1=1) " & Filtro)
            cmd.Connection = cnn
            If Filtro_F <> "" Then
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            End If
            ' For a SELECT, ExecuteNonQuery returns -1, which VB reads as True, so the adapter
            ' branch fills the table.
            If cmd.ExecuteNonQuery Then
                Using DT As New DataTable
                    Using Adap As New SqlDataAdapter(cmd)
                        Adap.Fill(DT)
                        Return DT
                    End Using
                End Using
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ejecutar Query Mostrar estaciones!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
    Public Sub CrearEstacionSaint()
        Conexion()
        Dim CodEsta As String = Estacion
        Dim codUsua As String = My.Settings.CodUsua
        Dim CodSucu As String = My.Settings.CodSucu
        ' The description is the machine name cut to its first 50 characters; shorter names are
        ' kept whole.
        Dim NombreEquipo As String = Mid(My.Computer.Name, 1, 50)
        ' Upsert keyed on station code and branch: an existing row gets the new description and
        ' user, otherwise a new row is added.
        Dim query As String = "MERGE SAESTA A
                 USING (SELECT @CodEsta AS CodEsta) AS B ON B.CodEsta = A.CodEsta AND CodSucu=@CodSucu
                 WHEN MATCHED THEN
                 UPDATE SET Descrip = @Descrip,CodUsua = @CodUsua
                 WHEN NOT MATCHED THEN
                 INSERT (CodSucu,CodEsta,Descrip,CodUsua) 
                 VALUES (@CodSucu,@CodEsta,@Descrip,@CodUsua);"

        Dim QueryCmd = New SqlCommand(query, cnn)
        QueryCmd.Parameters.AddWithValue("@CodEsta", If(CodEsta, ""))
        QueryCmd.Parameters.AddWithValue("@CodSucu", If(CodSucu, ""))
        QueryCmd.Parameters.AddWithValue("@Descrip", If(NombreEquipo, ""))
        QueryCmd.Parameters.AddWithValue("@CodUsua", If(codUsua, ""))
        Try
            QueryCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al regitrar estación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
End Module
