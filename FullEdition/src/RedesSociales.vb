''' <summary>
''' Keeps one row of social-network links (Facebook, Twitter, Instagram and a web page) in table
''' FullRedSocial of the FullEdition database. CrearTablaRedeSociales must run first.
''' InsertarRedeSocialesInicio then seeds row CodRed 1 with defaults that depend on the country,
''' InsertarRedeSociales overwrites that row with values typed on Form29, and MostrarRedeSociales
''' reads the table back. Every statement begins with USE FullEdition, so it runs there whatever
''' database the connection opened on. Each routine calls Conexion(), works on the shared cnn,
''' closes it in Finally and reports errors only through a message box.
''' </summary>
Module RedesSociales

    ''' <summary>
    ''' OBJECT_ID returns NULL only when no user table of that name exists, so repeated calls leave
    ''' an existing table and its data untouched.
    ''' </summary>
    Public Sub CrearTablaRedeSociales()
        Conexion()
        Dim Sql As String = "USE FullEdition 
    IF OBJECT_ID (N'dbo.FullRedSocial', N'U') IS NULL
        BEGIN
            CREATE TABLE FullRedSocial(
            CodRed Int IDENTITY (1, 1) PRIMARY KEY NOT NULL,
            FaceBook varchar(120),
            Twitter varchar(120),
            Instagram varchar(120),
            PagWeb varchar(120))
        END;"

        Dim cmd As New SqlClient.SqlCommand(Sql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch es As Exception
            MessageBox.Show(es.Message, "Error al Crear Tabla FullRedSocial", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The defaults depend on PaisAct being exactly "Venezuela"; any other value gets the general
    ''' links.
    ''' </summary>
    Public Sub InsertarRedeSocialesInicio()
        Conexion()

        Dim Face As String
        If PaisAct = "Venezuela" Then
            Face = "https://www.facebook.com/ExampleSoftwareVE"
        Else
            Face = "https://www.facebook.com/ExampleSoftware"
        End If

        Dim Instagram As String
        If PaisAct = "Venezuela" Then
            Instagram = "https://www.instagram.com/examplesoftwareve/"
        Else
            Instagram = "https://www.instagram.com/examplesoftware/"
        End If

        Dim Twitter As String
        If PaisAct = "Venezuela" Then
            Twitter = "https://twitter.com/examplesoftwareve"
        Else
            Twitter = "https://twitter.com/examplesoftware"
        End If

        Dim PagWeb As String
        If PaisAct = "Venezuela" Then
            PagWeb = "http://www.examplesoftware.example"
        Else
            PagWeb = "http://www.examplesoftware.example"
        End If

        ' The row is inserted only when CodRed 1 is missing, so a row that was already edited is
        ' never reset. IDENTITY_INSERT is switched on just to write the explicit key 1 into the
        ' identity column, then switched off again.
        Dim Sql As String = "USE FullEdition
                  IF NOT EXISTS (Select CodRed From FullRedSocial Where CodRed = '1')
                  BEGIN 
                  SET IDENTITY_INSERT FullRedSocial ON    
                  INSERT INTO FullRedSocial (CodRed,FaceBook, Instagram, Twitter, PagWeb)
                  VALUES ( '1','" & Face & "','" & Instagram & "','" & Twitter & "','" & PagWeb & "')
                  SET IDENTITY_INSERT FullRedSocial OFF
                  END"

        Dim cmd As New SqlClient.SqlCommand(Sql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch es As Exception
            MessageBox.Show(es.Message, "Error al Insertar Redes Sociales", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally : If cnn.State = ConnectionState.Open Then : cnn.Close() : End If
        End Try
    End Sub
    ''' <summary>
    ''' Upserts row 1 from the four text boxes on Form29. If CodRed 1 exists, its links are
    ''' replaced; otherwise a row is inserted and the identity column picks its key, which is 1 only
    ''' while no identity value has yet been used.
    ''' </summary>
    Public Sub InsertarRedeSociales()
        Conexion()

        Dim Face As String = Form29.TextBox1.Text
        Dim Instagram As String = Form29.TextBox2.Text
        Dim Twitter As String = Form29.TextBox3.Text
        Dim PagWeb As String = Form29.TextBox4.Text

        Dim Sql As String = "USE FullEdition
                  MERGE FullRedSocial
                  USING (SELECT '1' AS CodRed) AS SRC ON SRC.CodRed = FullRedSocial.CodRed
                  WHEN MATCHED THEN
                  UPDATE SET FaceBook= @Face,Instagram= @Instagram, Twitter= @Twitter, PagWeb= @PagWeb
                  WHEN NOT MATCHED THEN
                  INSERT (FaceBook,Instagram,Twitter,PagWeb) VALUES (
				  @Face,
				  @Instagram,
                  @Twitter,
                  @PagWeb);"

        Dim cmd As New SqlClient.SqlCommand(Sql, cnn)
        cmd.Parameters.AddWithValue("@Face", Face)
        cmd.Parameters.AddWithValue("@Instagram", Instagram)
        cmd.Parameters.AddWithValue("@Twitter", Twitter)
        cmd.Parameters.AddWithValue("@PagWeb", PagWeb)
        Try
            cmd.ExecuteNonQuery()
            ' This message is shown only when the MERGE raised no error.
            MsgBox("Redes Sociales actualizadas con Exito", vbInformation, "Alerta")
        Catch es As Exception
            MessageBox.Show(es.Message, "Error al Insertar Redes Sociales", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally : If cnn.State = ConnectionState.Open Then : cnn.Close() : End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns every row of FullRedSocial, or Nothing when the query fails.
    ''' </summary>
    Public Function MostrarRedeSociales() As DataTable
        Try
            Conexion()
            cmd = New SqlClient.SqlCommand("USE FullEdition 
                                  Select * From FullRedSocial")
            cmd.Connection = cnn
            ' ExecuteNonQuery returns -1 for a SELECT, which passes this check, so the adapter
            ' then runs the query a second time to fill the table.
            If cmd.ExecuteNonQuery <> 0 Then
                Using dt As New DataTable
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch es As Exception
            MessageBox.Show(es.Message, "Error al Mostrar Redes Sociales", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally : If cnn.State = ConnectionState.Open Then : cnn.Close() : End If
        End Try
    End Function

End Module
