Imports System.Data.SqlClient

Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Siguiente número de aviso de L_TablaMinutas.
    ''' </summary>
    Private Function CalcularNumeroFactura() As Long
        Dim Numero As Long = LanzarSQL_Long("SELECT MAX(NumFact) FROM " & L_TablaMinutas, "cn")
        If Numero < 0 Then Numero = 0
        Return Numero + 1
    End Function

    ''' <summary>
    ''' Siguiente número de liquidación de la tabla de liquidaciones del año que se indica.
    ''' </summary>
    Private Function CalcularNumeroFacturaLiquidacion(ByVal NombreTabla As String) As Long
        Dim Numero As Long = LanzarSQL_Long("SELECT MAX(FLNumFact) FROM " & NombreTabla, "cn")
        If Numero < 0 Then Numero = 0
        Return Numero + 1
    End Function

    ''' <summary>
    ''' Cierra el panel de creación del aviso y vuelve a las listas.
    ''' </summary>
    Private Sub CERRAR_CREACION_AVISO()
        pnlConcepto.Visible = False
        PanelAvisoFactura.Visible = False
        LlenarGrid_AvisosFacturas()
        LlenarGrid_Liquidaciones()
    End Sub

End Class
