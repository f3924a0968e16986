' Defines a structure that holds a column's right and left margins.
Partial Module listadosgenerales
    Structure stColumna
        Public MargenDerecho As Single
        Public MargenIzquierdo As Single

    End Structure



End Module
