''' <summary>
''' Datos MUSAAT de un colegiado de un contrato para el disco MUSAAT (Historicos): se rellena
''' en LLenarColegiados y se vuelca a MUSAAT_historico en almacenarRegistro.
''' </summary>
Public Structure Ocolegiado
    Public AGREGAR As Boolean
    Public porcenT As String
    Public Prima_T As String
    Public Prima_D As Double
    Public NIF_Aseg As String
    Public NUM_POL As String
    Public NUM_MUT As String
    Public Garantia As String
    Public Coef_Sin As String
    Public Nom_Apel As String
End Structure
