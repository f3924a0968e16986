''' <summary>
''' Listado de Libros de Incidencias: los libros dados entre dos fechas (tabla libroincidencias).
''' </summary>
Public Class C_ListadoLibroIncidencias
    Inherits C_ListadoLibros

    Public Sub New()
        Name = "C_ListadoLibroIncidencias"
        Text = "Listado de Libros de Incidencias"
        Tabla = "libroincidencias" : CampoFecha = "lifecha"
    End Sub
End Class
