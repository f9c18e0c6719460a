Imports System.Data.SqlClient

Module Usuarios
    Public CodNivel As String
    Public DesNivel As String

    Function MostrarUsuarios(CodUsua_F As String, Filtro_F As String) As DataTable
        Return Nothing
    End Function

    Function MostrarNiveles(Filtro_F As String) As DataTable
        Return Nothing
    End Function

    Function MostrarVendedores(Filtro_F As String) As DataTable
        Return Nothing
    End Function

    Function FiltrarVendedores(Exp_F As String) As DataTable
        Return Nothing
    End Function

    Function ConsultarUsuario(CodUsua_F As String, Clave_F As String) As Integer
        Return -1
    End Function

    Function ConsultarVentasComprasUsua(CodUsua_F As String) As String
        Return ""
    End Function

    Sub EliminarRegUser(CodUsua_F As String)
    End Sub

    Sub ModificarInsertRegUser()
    End Sub

    Sub CrearModVendedor()
    End Sub

    Sub CrearModServidor()
    End Sub

    Sub ModificarNivelUser(CodUsua_F As String, CodNivel_F As String)
    End Sub

    Sub CrearTablaReg()
    End Sub

    Sub InsertarReg()
    End Sub

    Sub InsertarRegUserSOLDANEX()
    End Sub
End Module
