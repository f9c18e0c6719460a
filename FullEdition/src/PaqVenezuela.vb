' Runs the Venezuela-specific database setup, and each routine acts only when PaisAct equals
' exactly "Venezuela". It creates the ISLR support tables through ImpuestosVZLA_ISLR. It also
' drops or recreates the ISLR, RETIVA and retention views through ImpuestosVZLA_ISLR,
' ImpuestosVZLA and Retenciones.
Imports System.Data.SqlClient

Module PaqVenezuela

    Public Sub CrearTablasVZLA()
        If PaisAct = "Venezuela" Then
            ImpuestosVZLA_ISLR.CrearTablaConexNom()
            ImpuestosVZLA_ISLR.CrearTabla_XML_Manual()
        End If
    End Sub

    ''''''''''''''''' BORRAR VISTAS
    Public Sub BorrarVistasVZLA()
        If PaisAct = "Venezuela" Then
            ImpuestosVZLA_ISLR.BorrarVista_ISLR_ADM()
            ImpuestosVZLA.BorrarVista_RETIVA()
            Retenciones.Borrar_V_F_T_Retenciones()
        End If
    End Sub

    Public Sub BorrarFuncionesTrigeerVZLA()
        If PaisAct = "Venezuela" Then
        End If
    End Sub

    Public Sub CrearFuncionesTrigeerVZLA()
        If PaisAct = "Venezuela" Then
        End If
    End Sub

    Public Sub CrearVistasVZLA()
        If PaisAct = "Venezuela" Then
            ImpuestosVZLA_ISLR.CrearVista_ISLR_ADM()
            ImpuestosVZLA.CrearVista_RETIVA()
            Retenciones.Crear_V_F_T_Retenciones()
        End If
    End Sub

End Module
