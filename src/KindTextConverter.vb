''' <summary>
''' Conversión entre tipos de elemento y su texto.
''' </summary>
Friend Module KindTextConverter

    ''' <summary>
    ''' Only twelve distinct values, 0 to 11, exist; every other member is an alias. For example,
    ''' Horizontal, CAF_COEFICIENTE_LUMINANCIA_X and AUXR all equal Second and compare equal.
    ''' Because of the aliases, ToString on a value may return any one of its names.
    ''' </summary>
    Friend Enum ItemKind
        First = 0
        Second = 1
        Third = 2
        Fourth = 3
        Fifth = 4
        Sixth = 5
        Seventh = 6
        Eighth = 7
        Ninth = 8
        Tenth = 9
        Eleventh = 10
        Twelfth = 11
        ' Other names the callers use for the same twelve values.
        None = First
        Ninguno = First
        Ninguna = First
        CAF_SIN_SUAVIZADO = First
        Horizontal = Second
        CAF_COEFICIENTE_LUMINANCIA_X = Second
        AUXR = Second
        Vertical = Third
        CAF_COEFICIENTE_LUMINANCIA_Y = Third
        TOURR = Third
        Cruz = Fourth
        CAF_COEFICIENTE_LUMINANCIA_XY = Fourth
        IDX = Fourth
        Diagonal = Fifth
        CAF_COEFICIENTE_LUMINANCIA_XMY = Fifth
        ELR = Fifth
        Antidiagonal = Sixth
        CAF_COEFICIENTE_LUMINANCIA_XPY = Sixth
        XBASR = Sixth
        DobleDiagonal = Seventh
        CAF_COEFICIENTE_LUMINANCIA_XZmY = Seventh
        YBASR = Seventh
        Cuadrado = Eighth
        CAF_MAXIMO = Eighth
        AUXP = Eighth
        Circulo = Ninth
        CAF_MODULO_1 = Ninth
        BRP = Ninth
        MarcoCuadrado = Tenth
        CAF_MAXIMO_LIMITADO_1 = Tenth
        AUXP_P = Tenth
        MarcoCirculo = Eleventh
        CAF_MODULO_LIMITADO_1 = Eleventh
        BRP_P = Eleventh
        ''' <summary>
        ''' Twelfth carries six names, more than any other value.
        ''' </summary>
        Imagen = Twelfth
        Image = Twelfth
        Picture = Twelfth
        Personalizada = Twelfth
        IDXP_P_Customized = Twelfth
        CAF_FONDO_SAMPLE = Twelfth
    End Enum

    ''' <summary>
    ''' Five kinds (First, Second, Third, Fifth, Sixth) return a fixed text from
    ''' StringDecoder.GetText. The other seven are looked up in LocalizationSettings.Resources for
    ''' LocalizationSettings._primaryCulture, so their text depends on the culture set at call time.
    ''' TextToKind must use the same keys to reverse the mapping.
    ''' </summary>
    Friend Function KindToText(ByVal tipo As ItemKind) As String
        Select Case tipo
            Case ItemKind.First
                Return StringDecoder.GetText(-671523893)
            Case ItemKind.Second
                Return StringDecoder.GetText(-671523882)
            Case ItemKind.Third
                Return StringDecoder.GetText(-671524055)
            Case ItemKind.Fourth
                Return LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524042), LocalizationSettings._primaryCulture)
            Case ItemKind.Fifth
                Return StringDecoder.GetText(-671524088)
            Case ItemKind.Sixth
                Return StringDecoder.GetText(-671524072)
            Case ItemKind.Seventh
                Return LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671523992), LocalizationSettings._primaryCulture)
            Case ItemKind.Eighth
                Return LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671523974), LocalizationSettings._primaryCulture)
            Case ItemKind.Ninth
                Return LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524016), LocalizationSettings._primaryCulture)
            ' The cases are not in enum order (Eleventh and Twelfth come before Tenth). Since
            ' every value is distinct, the order does not change the result.
            Case ItemKind.Eleventh
                Return LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524185), LocalizationSettings._primaryCulture)
            Case ItemKind.Twelfth
                Return LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524164), LocalizationSettings._primaryCulture)
            Case ItemKind.Tenth
                Return LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524205), LocalizationSettings._primaryCulture)
            ' A value outside 0 to 11, such as a cast 12, falls here and gets the same text as
            ' First.
            Case Else
                Return StringDecoder.GetText(-671523893)
        End Select
    End Function

    ''' <summary>
    ''' Cases are checked from top to bottom, and each one recomputes its text, so a resource lookup
    ''' runs per case until one matches. If two kinds ever produce the same text, the earlier case
    ''' wins. A round trip through KindToText only holds while _primaryCulture stays the same
    ''' between the two calls.
    ''' </summary>
    Friend Function TextToKind(ByVal texto As String) As ItemKind
        Select Case texto
            Case StringDecoder.GetText(-671523893)
                Return ItemKind.First
            Case StringDecoder.GetText(-671523882)
                Return ItemKind.Second
            Case StringDecoder.GetText(-671524055)
                Return ItemKind.Third
            ' Text made under one culture won't match these lookups after the culture changes; it
            ' falls through to First.
            Case LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524042), LocalizationSettings._primaryCulture)
                Return ItemKind.Fourth
            Case StringDecoder.GetText(-671524088)
                Return ItemKind.Fifth
            Case StringDecoder.GetText(-671524072)
                Return ItemKind.Sixth
            Case LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671523992), LocalizationSettings._primaryCulture)
                Return ItemKind.Seventh
            Case LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671523974), LocalizationSettings._primaryCulture)
                Return ItemKind.Eighth
            Case LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524016), LocalizationSettings._primaryCulture)
                Return ItemKind.Ninth
            Case LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524185), LocalizationSettings._primaryCulture)
                Return ItemKind.Eleventh
            Case LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524164), LocalizationSettings._primaryCulture)
                Return ItemKind.Twelfth
            Case LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671524205), LocalizationSettings._primaryCulture)
                Return ItemKind.Tenth
        End Select
        ' Any text that matches no case ends here, so callers can't tell unknown text from First's
        ' own text.
        Return ItemKind.First
    End Function

End Module
