''' <summary>
''' What a tool window is asked to refresh, or the state of the document it follows. Five
''' values, the first three as in LoadLevel; each window names them in its own words:
''' 0 the document is free (full refresh), 1 the pointer moved, 2 the document is calculating,
''' 3 it is calculating while it is the document being edited (keep the data), 4 no document
''' (clear).
''' </summary>
Friend Enum GridState
    COMPLETO = 0
    LIGERO = 1
    SELECTIVO = 2
    SELECTIVO_NOCLEAR_DATA = 3
    OPERANDO_LIMPIAR_FORMULARIOS = 4

    PROGRAMA_INICIADO = SELECTIVO
    LIBRE = COMPLETO
    MUESTRA_VISTA_PREVIA = SELECTIVO_NOCLEAR_DATA
    Crear = COMPLETO
    Graficar = LIGERO
    Detener = SELECTIVO
    Limpiar = SELECTIVO_NOCLEAR_DATA
    Cerrar = OPERANDO_LIMPIAR_FORMULARIOS
    Imagen = COMPLETO
    CnD = LIGERO
    Pantalla = SELECTIVO
    Cualquiera = SELECTIVO_NOCLEAR_DATA
    Normal = COMPLETO
    Minimizado = SELECTIVO
    Maximizado = SELECTIVO_NOCLEAR_DATA
    No_Hay_Imagen = OPERANDO_LIMPIAR_FORMULARIOS
    Ready = COMPLETO
    PointerMoved = LIGERO
    Busy = SELECTIVO
    Drawn = SELECTIVO
    Calculating = SELECTIVO
    Updated = SELECTIVO_NOCLEAR_DATA
    Finished = SELECTIVO_NOCLEAR_DATA
    Cleared = OPERANDO_LIMPIAR_FORMULARIOS
    Closed = OPERANDO_LIMPIAR_FORMULARIOS
    NoDocument = OPERANDO_LIMPIAR_FORMULARIOS
End Enum
