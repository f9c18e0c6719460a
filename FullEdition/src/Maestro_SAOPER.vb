' Lists operation types from SAOPER as DataTables for lookup, using the shared cnn and cmd
' declared outside this module. Both functions build the same optional prefix filter, run the
' query and fill a DataTable through a SqlDataAdapter. On any exception they show a message box
' and return Nothing, and they close cnn in Finally if it remains open.
Imports System.Data
Imports System.Data.SqlClient

Module Maestro_SAOPER
    Public CodOper As String
    Public DesOper As String
    Public Function MostrarTiposOperacion(ByRef Filtro_F As String) As DataTable
        Dim Filtro As String = ""
        ' Filtro_F is taken ByRef but never reassigned here; an empty or Nothing value leaves all
        ' rows, otherwise codes or descriptions starting with it match.
        If Filtro_F <> "" Then
            Filtro = "AND (CodOper LIKE @Filtro + '%' OR Descrip LIKE @Filtro + '%') "
        End If
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM SAOPER WHERE (1=1) " & Filtro)
            cmd.Connection = cnn
            If Filtro_F <> "" Then
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            End If
            ' ExecuteNonQuery yields -1 for a SELECT, which converts to True, so execution reaches
            ' the fill step.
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
            MessageBox.Show(ex.Message, "Error al Mostrar TipOperc", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    Public Function MostrarTiposOperacionISLR(ByRef Filtro_F As String) As DataTable
        Dim Filtro As String = ""
        If Filtro_F <> "" Then
            Filtro = "AND (CodOper LIKE @Filtro + '%' OR Descrip LIKE @Filtro + '%') "
        End If
        Try
            Conexion()
            ' Restricts the list to active operations that appear in SATAXES on at least one row
            ' with EsReten=1; the prefix filter is appended after that condition.
            cmd = New SqlCommand("SELECT * FROM SAOPER WHERE Activo=1 AND CodOper IN(SELECT CodOper FROM SATAXES WHERE EsReten=1) " & Filtro)
            cmd.Connection = cnn
            If Filtro_F <> "" Then
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            End If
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
            MessageBox.Show(ex.Message, "Error al Mostrar TipOperc", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
End Module
