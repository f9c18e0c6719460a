' The connections file that both programs start from.
Public Class ConexionesTests

    <Fact>
    Public Sub Encriptar_y_Desencriptar_devuelven_el_texto()
        Dim Cifrado = FullEdition.Encriptacion.Encriptar("Data Source=127.0.0.1; initial catalog = EMP")
        Assert.NotEqual("Data Source=127.0.0.1; initial catalog = EMP", Cifrado)
        Assert.Equal("Data Source=127.0.0.1; initial catalog = EMP", FullEdition.Encriptacion.Desencriptar(Cifrado))
    End Sub

    <Fact>
    Public Sub El_archivo_de_conexiones_se_escribe_y_se_lee()
        If File.Exists(FullEdition.Conex.Dir_ConexApp) Then File.Delete(FullEdition.Conex.Dir_ConexApp)
        FullEdition.Conex.CrearDirectorioConexiones()
        Dim Dt = FullEdition.Conex.MostrarConexiones()
        Assert.Equal(9, Dt.Columns.Count)
        Assert.Equal("CadConex", Dt.Columns(5).ColumnName)

        Dt.Rows.Add("Empresa A", "127.0.0.1", "EMPA", "sa", "x", "Data Source=A", "Venezuela", "FULLEDITION", "1")
        Dt.Rows.Add("Empresa B", "127.0.0.1", "EMPB", "sa", "y", "Data Source=B", "República Dominicana", "FULLEDITION", "0")
        FullEdition.Conex.GuardarTablaEnTxT(Dt)
        Assert.DoesNotContain("Empresa A", File.ReadAllText(FullEdition.Conex.Dir_ConexApp))

        Dim Leida = FullEdition.Conex.MostrarConexiones()
        Assert.Equal(2, Leida.Rows.Count)
        Assert.Equal("República Dominicana", Leida.Rows(1)("Pais"))
        Assert.Equal("Data Source=A", FullEdition.Conex.MostrarConexEstatus1().Rows(0)("CadConex"))
    End Sub
End Class

' The program's Conex code against the SQL Server stand-in.
Public Class ConexionSqlTests

    <Fact>
    Public Sub Conexion_abre_y_MostrarSACONF_devuelve_la_empresa()
        Ambiente.Empresa()
        Assert.True(FullEdition.Conex.Conexion())
        Dim Dt = FullEdition.Conex.MostrarSACONF()
        Assert.Equal(1, Dt.Rows.Count)
        Assert.Equal("SERIAL-PRUEBA", Dt.Rows(0)("NroSerial"))
    End Sub

    <Fact>
    Public Sub CadConexDLL_arma_la_conexion_del_archivo_y_halla_FULLEDITION()
        Ambiente.Empresa()
        If File.Exists(FullEdition.Conex.Dir_ConexApp) Then File.Delete(FullEdition.Conex.Dir_ConexApp)
        FullEdition.Conex.CrearDirectorioConexiones()
        Dim Dt = FullEdition.Conex.MostrarConexiones()
        Dt.Rows.Add("Empresa de prueba", "127.0.0.1," & Ambiente.PuertoSQL, "EMPRESA", "sa", "sa", "", "Venezuela", "FULLEDITION", "1")
        FullEdition.Conex.GuardarTablaEnTxT(Dt)

        Dim Cadena = FullEdition.Conex.CadConexDLL()
        Assert.Equal("Data Source=127.0.0.1," & Ambiente.PuertoSQL & "; initial catalog = EMPRESA; user id =sa; password =sa", Cadena)
        Assert.Equal(Cadena, FullEdition.Conex.ConxSQL)
        Assert.Equal("SERIAL-PRUEBA", FullEdition.My.MySettings.Default.LicenSaintClient)
        Assert.Equal(9000601, FullEdition.My.MySettings.Default.VerSaint)
    End Sub
End Class
