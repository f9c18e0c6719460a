''' <summary>Date dialog of Form11: a picked day goes to FormasPagos.Date_MonthC, and Seleccion is "" on cancel.</summary>
Public Class Calendario
    Private Sub Calendario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Seleccion = ""
    End Sub

    Private Sub MonthCalendar1_DateSelected(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        Aceptar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Aceptar()
    End Sub

    Sub Aceptar()
        Date_MonthC = MonthCalendar1.SelectionStart.Date
        Seleccion = Format(Date_MonthC, "dd/MM/yyyy")
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Seleccion = ""
        Me.Close()
    End Sub
End Class
