Public Module mdlEnumeracion

    ''' <summary>
    ''' Where the QR goes in the document. Stored in the registry and read back with CByte.
    ''' </summary>
    Public Enum Tipo_posicion_imagen As Byte
        Encabezado_izquierdo
        Encabezado_centrado
        Encabezado_derecho
        Pie_pagina_izquierdo
        Pie_pagina_centrado
        Pie_pagina_derecho
        Posicion_libre
        Bookmark_QR
    End Enum

End Module
