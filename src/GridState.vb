''' <summary>
''' What a tool window is asked to refresh, or the state of the document it follows.
''' </summary>
Friend Enum GridState
    COMPLETO
    LIGERO
    SELECTIVO
    SELECTIVO_NOCLEAR_DATA
    PROGRAMA_INICIADO
    LIBRE
    MUESTRA_VISTA_PREVIA
    OPERANDO_LIMPIAR_FORMULARIOS
    Crear
    Graficar
    Limpiar
    Detener
    Cerrar
    Pantalla
    CnD
    Cualquiera
    Imagen
    Minimizado
    Normal
    Maximizado
    No_Hay_Imagen
    Cleared
    Ready
    Busy
    PointerMoved
    Drawn
    Updated
    Closed
    Calculating
    Finished
    NoDocument
End Enum
