''' <summary>
''' Listado de Libros de Órdenes: los libros dados entre dos fechas (tabla libroordenes).
''' </summary>
Public Class C_ListadoLibroOrdenes
    Inherits C_ListadoLibros

    Public Sub New()
        Name = "C_ListadoLibroOrdenes"
        Text = "Listado de Libros de Órdenes"
        Tabla = "libroordenes" : CampoFecha = "lofecha"
    End Sub
End Class
