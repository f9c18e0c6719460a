' Issue 2: the connections file that both programs start from.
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
