' Runs the Dominican Republic database setup steps, and each routine does nothing unless PaisAct
' equals exactly "República Dominicana", so other countries skip all of it. The views for the 606,
' 607 and 608 formats are dropped and created through ImpuestosRD. ITBIS tax rows are inserted,
' and the RNC key fields and their data are updated.
Imports System.Data.SqlClient

Module PaqRD

    Public Sub CrearTablasRD()
    End Sub

    Public Sub BorrarVistasRD()
        If PaisAct = "República Dominicana" Then
            ImpuestosRD.BorrarVista_Pagos_Formato_606()
            ImpuestosRD.BorrarVista_Formato_606()
            ImpuestosRD.BorrarVista_Formato_607()
            ImpuestosRD.BorrarVista_Formato_608()
            ImpuestosRD.BorrarVista_FormatoCnt_607()
        End If
    End Sub

    Public Sub CrearVistasRD()
        If PaisAct = "República Dominicana" Then
            ImpuestosRD.CrearVista_Pagos_Formato_606()
            ImpuestosRD.CrearVista_Formato_606()
            ImpuestosRD.CrearVista_Formato_607()
            ImpuestosRD.CrearVista_Formato_608()
            ImpuestosRD.CrearVista_FormatoCnt_607()
            Correlativos.CrearVistaCorrelativosRD()
        End If
    End Sub

    Public Sub InsertarRegTablasRD()
        If PaisAct = "República Dominicana" Then
            ImpuestosRD.InsertarImpuestos_ITBIS()
        End If
    End Sub

    Public Sub ActualizarCamposTablasRD()
        If PaisAct = "República Dominicana" Then
            ImpuestosRD.ActualizarLlaveRNC()
            ImpuestosRD.ActualizarDatosLlaveRNC()
        End If
    End Sub

End Module
