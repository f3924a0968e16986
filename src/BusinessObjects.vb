' Plain data holders with public fields and no behaviour: a per-agent record with a yearly total
' and four quarterly amounts, a new-invoice line, and a request/response pair of classes that nest
' colegio, proyecto and colegiado objects. The message_type defaults mark a message as a request
' or a response. Nested members are created with New, so callers can set subfields directly
' without creating the parent objects first.
Option Explicit On

Imports System.Xml.Serialization
Imports Newtonsoft.Json

Public Class class_Agente_347
    Public encabezado As String
    Public ejercicio As String
    Public tipoAgente As String
    Public codigo As String
    Public Nombre As String
    Public NIF As String
    Public CP As String
    ''' <summary>
    ''' Anual is a separate field from T1 through T4, and nothing here computes it or checks that it
    ''' equals their sum.
    ''' </summary>
    Public Anual As Double
    Public T1 As Double
    Public T2 As Double
    Public T3 As Double
    Public T4 As Double
    Public VentasMediacion As String
    Public importeMaximo As String

End Class

Public Class class_Nueva_Factura
    Public RLinea As String
    Public CuentaContable As String
    Public FormadePago As String
    Public cColegiado As Long
    Public cColegiadoOficial As String
    Public cCliente As String
    Public ncontrato As Long
    Public IVA As String
    Public IMPORTE As String
    Public Concepto As String

End Class


Public Class class_optimiza

End Class

Public Class Optimiza_Colegio
    Public cod_colegio As String
    Public nombre As String
End Class

Public Class Optimiza_Proyecto
    Public n_visado As String
    Public n_libro As String
End Class

Public Class Optimiza_Colegiado
    Public nif As String
    Public nombre As String
    Public apellidos As String
    ''' <summary>
    ''' Each colegiado gets its own Optimiza_Colegio instance, separate from OptimizaLIE.colegio, so
    ''' setting one does not update the other.
    ''' </summary>
    Public colegio As New Optimiza_Colegio
    Public n_colegiado As String
End Class

Public Class OptimizaLIE
    Public message_type As String = "codproy_request"
    Public colegio As New Optimiza_Colegio
    Public proyecto As New Optimiza_Proyecto
    Public colegiado As New Optimiza_Colegiado
End Class

Public Class Optimiza_Proyecto_Respuesta
    Public n_visado As String
    Public n_libro As String
    Public cod_proyecto As String
End Class

Public Class Optimiza_Respuesta
    Public message_type As String = "codproy_response"
    Public proyecto As New Optimiza_Proyecto_Respuesta()
End Class

Public Class dataColegiado
    Public cColegiado As Long
    Public cColegiadoOficial As String
    Public vuAparejador As Boolean
    Public vuArquitectoTecnico As Boolean
    Public vuIngenieroEdificacion As Boolean
    Public vuOtro As Boolean
    Public vuTitulacion1 As Boolean
    Public vuTitulacion2 As Boolean
    Public vuTitulacion3 As Boolean
    Public vuTitulacion4 As Boolean
    Public vuTitulacion5 As Boolean
End Class
