' Shared setup of the tests: the connection to the SQL Server stand-in (started by tests/run.sh)
' and a closer for the message boxes and dialogs that the program's code opens.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ambiente
    Public ReadOnly PuertoSQL As String = If(Environment.GetEnvironmentVariable("SQL_PORT"), "14330")
    Public ReadOnly CadenaPrueba As String = "Data Source=127.0.0.1," & PuertoSQL & "; initial catalog = EMPRESA; user id =sa; password =sa"

    Public Instalacion As List(Of String)

    ''' <summary>
    ''' Points the program's Conex module at the stand-in. The first time, the stand-in's fresh database holds only the
    ''' accounting system's tables: the company row goes in and the program is installed on it as its start-up update
    ''' does (Instalacion.Programar), with the Venezuelan package and then, as a second run, with the Dominican one;
    ''' the texts of the boxes it showed stay in Instalacion.
    ''' </summary>
    Public Sub UsarBaseDatos()
        FullEdition.Conex.ConxSQL = CadenaPrueba
        If Instalacion IsNot Nothing Then Return
        Instalacion = New List(Of String)
        Empresa()
        For Each Pais In {"Venezuela", "República Dominicana"}
            FullEdition.Conex.PaisAct = Pais
            Instalacion.AddRange(Dialogos(Sub() FullEdition.Instalacion.Programar(New ProgressBar, New Label, New Panel)))
        Next
        FullEdition.Conex.PaisAct = "Venezuela"
    End Sub

    ''' <summary>Leaves exactly one company row (SACONF), as the accounting system has, and points Conex at it.</summary>
    Public Sub Empresa()
        UsarBaseDatos()
        Sql("DELETE FROM SACONF")
        Sql("INSERT INTO SACONF(CodSucu, Descrip, RIF, NroSerial, KeySerial, IdVersion, MesCurso, Pais) VALUES('00000', 'EMPRESA DE PRUEBA', 'J-000', 'SERIAL-PRUEBA', 'KEY', 9000601, @p0, 'Venezuela')", Format(Today, "yyyyMM"))
    End Sub

    ''' <summary>Runs SQL straight on the stand-in to lay out a test's data; values go as @p0, @p1…</summary>
    Public Function Sql(Texto As String, ParamArray Valores() As Object) As Integer
        Using Cnn As New SqlConnection(CadenaPrueba)
            Cnn.Open()
            Using Cmd As New SqlCommand(Texto, Cnn)
                For I = 0 To Valores.Length - 1
                    Cmd.Parameters.AddWithValue("@p" & I, If(Valores(I), DBNull.Value))
                Next
                Return Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ''' <summary>Reads a table from the stand-in.</summary>
    Public Function Tabla(Texto As String, ParamArray Valores() As Object) As DataTable
        Using Cnn As New SqlConnection(CadenaPrueba)
            Using Cmd As New SqlCommand(Texto, Cnn)
                For I = 0 To Valores.Length - 1
                    Cmd.Parameters.AddWithValue("@p" & I, If(Valores(I), DBNull.Value))
                Next
                Dim Dt As New DataTable
                Call New SqlDataAdapter(Cmd).Fill(Dt)
                Return Dt
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs Accion; every modal window it opens is handed to AlAbrir (which answers it), and every
    ''' message box is closed (a question is answered Yes when Si). Returns the texts of the message boxes in the order shown.
    ''' </summary>
    Public Function Dialogos(Accion As Action, Optional AlAbrir As Action(Of Form) = Nothing, Optional Si As Boolean = False) As List(Of String)
        Dim Textos As New List(Of String)
        Dim Vistos As New HashSet(Of Form)
        Dim Reloj As New Timer With {.Interval = 100}
        AddHandler Reloj.Tick,
            Sub()
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not F.Visible OrElse Not F.Modal OrElse Vistos.Contains(F) Then Continue For
                    If F.GetType().Name = "MessageBoxForm" Then
                        Dim Campo = F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Textos.Add(If(Campo Is Nothing, F.Text, CStr(Campo.GetValue(F))))
                        Vistos.Add(F)
                        Dim Boton = F.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                        ' Answered on the box's own thread: the program shows some from a BackgroundWorker.
                        F.BeginInvoke(Sub() If Si AndAlso Boton IsNot Nothing Then Boton.PerformClick() Else F.Close())
                    ElseIf AlAbrir IsNot Nothing Then
                        Vistos.Add(F)
                        ' Later, from the window's own loop, so a message box that the answer opens is closed too.
                        F.BeginInvoke(Sub() AlAbrir(F))
                    End If
                Next
            End Sub
        Reloj.Start()
        Try
            Accion()
        Finally
            Reloj.Stop()
            Reloj.Dispose()
        End Try
        Return Textos
    End Function
End Module
