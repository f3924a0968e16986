''' <summary>
''' Colegiado de un contrato para las comunicaciones MUSAAT (fComunicacionesMUSAAT,
''' FAnulacionContrato): se rellena en LLenarColegiados y se graba en MUSAAT_historico_mensual.
''' </summary>
Public Structure OcolegiadoHis
    Public AGREGAR As Boolean
    Public porcenT As String
    Public NOM_APEL As String
    Public CCOLEGIADO As Long
    Public CCOLEGIADOOFICIAL As String
End Structure
