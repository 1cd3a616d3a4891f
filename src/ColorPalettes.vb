''' <summary>
''' Holds colour palettes as arrays of Color and the helpers that work on them. The Palette
''' structure pairs a name with an array and a count taken once at construction. Fixed tables come
''' from three builders: one colour chosen by FractalKind, an 18-colour Ember table and a 256-entry
''' Full table. SavePalette writes a palette's colours to a file as one piece of text, FormatColor
''' turns a single colour into text, and ParseColor reads a colour back after stripping the prefix
''' that the other two put in front. GetWrappedColor reads an array at an offset that wraps around
''' its ends, and IsGrayscale tests whether every entry has equal red, green and blue; the module
''' keeps no state, and each builder returns a new array on every call.
''' </summary>
Friend Module ColorPalettes

#Region "ESTRUCTURAS DE DATOS"

    'Estructura que se utiliza para pasar los datos de una paleta de colores
    Friend Structure Palette
        ''' <summary>
        ''' The name given at construction, which GetName returns unchanged; it is Nothing for a
        ''' Palette made with the structure's default parameterless constructor.
        ''' </summary>
        Private strNombre As String
        ''' <summary>
        ''' Arrays are reference types, so this field holds the caller's own array, and any change
        ''' the caller later makes to its elements shows through GetColors and its aliases.
        ''' </summary>
        Private arrColores() As Color
        ''' <summary>
        ''' The count is cached here so that Count and its aliases never touch the array; it stays 0
        ''' when the array is Nothing or when the structure is created without the constructor
        ''' below.
        ''' </summary>
        Private intNumerodeFilas As Integer

        ''' <summary>
        ''' Either argument may be Nothing. The count is read once here, and an array's length
        ''' cannot change in place, so Count always agrees with the stored array; for example, an
        ''' Ember array gives a Count of 18.
        ''' </summary>
        Friend Sub New(ByVal strNombre As String, ByVal arrColores() As Color)
            Me.strNombre = strNombre
            Me.arrColores = arrColores
            ' Reading Length on Nothing would throw, so a palette with no colours keeps the
            ' default count of 0 and can still be built.
            If Not IsNothing(Me.arrColores) Then intNumerodeFilas = Me.arrColores.Length

        End Sub

        ''' <summary>
        ''' The colour array. Colors, getColor and BColors are other names for it.
        ''' </summary>
        Friend Function GetColors() As Color()
            ' Returns the stored array itself, not a copy, so writing into the result changes this
            ' palette's colours; it returns Nothing when the palette was built without an array.
            Return arrColores
        End Function

        Friend Function Colors() As Color()
            Return GetColors()
        End Function

        Friend Function getColor() As Color()
            Return GetColors()
        End Function

        Friend Function BColors() As Color()
            Return GetColors()
        End Function

        ''' <summary>
        ''' The number of colours. GetCount, ColorCount, GetColorCount, Num, GetWidth and GetLength
        ''' are other names for it.
        ''' </summary>
        Friend Function Count() As Integer
            ' Reading the cached value rather than arrColores.Length means a palette with no array
            ' returns 0 here instead of throwing.
            Return intNumerodeFilas
        End Function

        Friend Function GetCount() As Integer
            Return Count()
        End Function

        Friend Function ColorCount() As Integer
            Return Count()
        End Function

        Friend Function GetColorCount() As Integer
            Return Count()
        End Function

        Friend Function Num() As Integer
            Return Count()
        End Function

        Friend Function GetWidth() As Integer
            Return Count()
        End Function

        Friend Function GetLength() As Integer
            Return Count()
        End Function

        ''' <summary>
        ''' The palette's name.
        ''' </summary>
        Friend Function GetName() As String
            Return strNombre
        End Function

    End Structure

    ''' <summary>
    ''' Where a palette comes from. Standard is the palette the kind itself calls for, the same as
    ''' ByFractal.
    ''' </summary>
    Friend Enum Category
        ByFractal = 0
        Random = 1
        Grayscale = 2
        Ember = 3
        Full = 4
        ''' <summary>
        ''' Standard shares the value 0 with ByFractal, so the two cannot be told apart at run time:
        ''' a Select Case over Category matches whichever of them comes first, and converting 0 to
        ''' text may give either name.
        ''' </summary>
        Standard = ByFractal
    End Enum

    ''' <summary>
    ''' Which palette receives the new one: Primary the main palette, Secondary the second one,
    ''' Both the two of them.
    ''' </summary>
    Friend Enum [Option]
        ''' <summary>
        ''' The type name is bracketed because Option is a Visual Basic keyword, so any unqualified
        ''' reference to the type must also be written as [Option].
        ''' </summary>
        Primary = 0
        Secondary = 1
        ''' <summary>
        ''' Because Primary is 0, Both is a value of its own and not a bit combination of the other
        ''' two, so code must test for it by equality.
        ''' </summary>
        Both = 2
    End Enum

#End Region

#Region "PROCEDIMIENTOS DE LA CLASE"

    ''' <summary>
    ''' Builds a single line of text and writes it to the given path. The text starts with a prefix,
    ''' then gives each colour's red, green and blue with a channel separator between them and a
    ''' terminator after each colour, and finally drops its own last character. The palette must
    ''' carry a colour array, since For Each over Nothing throws.
    ''' </summary>
    Friend Sub SavePalette(ByVal esdPaletaColoresIFF As Palette, ByVal strArchivodeAlmacenaje As String)
        ' The prefix is the same decoded text that FormatColor adds when asked and that ParseColor
        ' strips, so all three agree on how a colour starts.
        Dim strTextoAbuscar As String = StringDecoder.GetText(-671533445)
        '/******************************************/
        Dim colUnColor As Color
        '/******************************************/
        For Each colUnColor In esdPaletaColoresIFF.GetColors()
            ' Each channel is a Byte, formatted with the same format string as FormatColor. The
            ' invariant culture keeps the output the same whatever the user's regional settings. A
            ' palette of three colours therefore gets three terminators before the statement after
            ' the loop removes the text's final character.
            strTextoAbuscar += colUnColor.R.ToString(StringDecoder.GetText(-671533501), System.Globalization.CultureInfo.InvariantCulture) & StringDecoder.GetText(-671536415) & colUnColor.G.ToString(StringDecoder.GetText(-671533501), System.Globalization.CultureInfo.InvariantCulture) & StringDecoder.GetText(-671536415) & colUnColor.B.ToString(StringDecoder.GetText(-671533501), System.Globalization.CultureInfo.InvariantCulture) & StringDecoder.GetText(-671535737)
        Next
        '/******************************************/
        strTextoAbuscar = Left(strTextoAbuscar, strTextoAbuscar.Length - 1)
        '/******************************************/

        Using fs As New System.IO.FileStream(strArchivodeAlmacenaje, _
                                           System.IO.FileMode.Create, _
                                           System.IO.FileAccess.Write, _
                                           System.IO.FileShare.None)
            ' FileMode.Create overwrites and truncates any file already at the path, and
            ' FileShare.None keeps other openers out until the Using block ends. Only the bytes
            ' from GetBytes are written, and GetBytes never includes a byte-order mark, so the
            ' file holds the encoded text alone.
            Dim arrbyNombre As Byte() = (New System.Text.UTF8Encoding(True)).GetBytes(strTextoAbuscar)
            fs.Write(arrbyNombre, 0, arrbyNombre.Length)
            fs.Flush()
            fs.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Returns True only if every colour has exactly equal red, green and blue; alpha is not
    ''' checked. The flag starts as True, so an empty array returns True. The loop leaves at the
    ''' first mismatch: for example, (10,10,10) then (200,200,200) gives True, and adding (10,10,11)
    ''' gives False.
    ''' </summary>
    Friend Function IsGrayscale(ByVal arrUnaPaleta() As Color) As Boolean
        Dim colUnColor As Color
        Dim blnResultadoTemporal As Boolean = True
        '/**********************************************/
        For Each colUnColor In arrUnaPaleta
            ' The comparison is exact, so a near-grey such as (128,128,129) already counts as
            ' coloured.
            If Not (colUnColor.R = colUnColor.G AndAlso colUnColor.G = colUnColor.B) Then
                blnResultadoTemporal = False
                Exit For
            End If
        Next
        '/**********************************************/
        Return blnResultadoTemporal
        '/**********************************************/
    End Function

    ''' <summary>
    ''' Builds a colour's text in the order prefix, alpha, red, green, blue, each channel with the
    ''' format string and invariant culture that SavePalette uses; the two flags decide whether the
    ''' prefix and alpha appear. IIf evaluates both of its value arguments every time, so alpha is
    ''' formatted even when it is left out, and its Object result is joined by &amp; as text.
    ''' </summary>
    Friend Function FormatColor(ByVal colparaConvertirAstring As Color, ByVal blnincluirLetra As Boolean, ByVal blnincluirAlpha As Boolean) As String
        '/*********************************************************************************/
        Return IIf(blnincluirLetra = True, StringDecoder.GetText(-671533445), String.Empty) & _
               IIf(blnincluirAlpha = True, colparaConvertirAstring.A.ToString(StringDecoder.GetText(-671533501), System.Globalization.CultureInfo.InvariantCulture), String.Empty) & _
               colparaConvertirAstring.R.ToString(StringDecoder.GetText(-671533501), System.Globalization.CultureInfo.InvariantCulture) & _
               colparaConvertirAstring.G.ToString(StringDecoder.GetText(-671533501), System.Globalization.CultureInfo.InvariantCulture) & _
               colparaConvertirAstring.B.ToString(StringDecoder.GetText(-671533501), System.Globalization.CultureInfo.InvariantCulture)
        '/*********************************************************************************/
    End Function

    ''' <summary>
    ''' Every occurrence of the prefix is removed with Replace, wherever it appears, not only at the
    ''' start. The rest is read as four two-character base-16 fields in the order alpha, red, green,
    ''' blue. For example, "FF102030" gives A=255, R=16, G=32 and B=48. The first field is always
    ''' taken as alpha, whereas FormatColor puts red first when alpha is omitted. Characters that
    ''' are not base-16 digits make Convert.ToInt64 throw a FormatException.
    ''' </summary>
    Friend Function ParseColor(ByVal stringUncolorconvertir As String) As Color
        '/*********************************************************************************/
        Dim strcolorConvertir As String = Replace(stringUncolorconvertir, StringDecoder.GetText(-671533445), String.Empty)
        '/*********************************************************************************/
        Return Color.FromArgb(CInt(System.Convert.ToInt64(Mid(strcolorConvertir, 1, 2), 16)), CInt(System.Convert.ToInt64(Mid(strcolorConvertir, 3, 2), 16)), CInt(System.Convert.ToInt64(Mid(strcolorConvertir, 5, 2), 16)), CInt(System.Convert.ToInt64(Mid(strcolorConvertir, 7, 2), 16)))
        '/*********************************************************************************/
    End Function

    ''' <summary>
    ''' Returns the colour a given number of steps away from a valid index, wrapping around the
    ''' array at most once. A positive step moves toward lower indices and a negative step toward
    ''' higher ones. A positive step larger than the position plus the length, or a position minus a
    ''' negative step that reaches twice the length, gives an index outside the array and an
    ''' IndexOutOfRangeException.
    ''' </summary>
    Friend Function GetWrappedColor(ByVal arrcoloresIFF() As Color, _
                                    ByVal intposiciondelcolor As Integer, _
                                    ByVal intnumerodeposioneaavanzar As Integer) As Color
        '/**********************************************************************************************/
        If intnumerodeposioneaavanzar > 0 Then
            ' Adding the length before subtracting the step keeps the sum non-negative, and
            ' subtracting the length once brings it back into range. With 18 colours, position 2
            ' and step 5 give 2+18-5=15, which is below 18, so index 15; position 10 and step 3
            ' give 25, so the index is 25-18=7.
            Return arrcoloresIFF(CInt(IIf((intposiciondelcolor + arrcoloresIFF.Length - intnumerodeposioneaavanzar) < arrcoloresIFF.Length, intposiciondelcolor + arrcoloresIFF.Length - intnumerodeposioneaavanzar, intposiciondelcolor + arrcoloresIFF.Length - intnumerodeposioneaavanzar - arrcoloresIFF.Length)))
        ElseIf intnumerodeposioneaavanzar < 0 Then
            ' Subtracting a negative step moves forward. With 18 colours, position 4 and step -5
            ' give index 9 directly, while position 16 and step -5 give 21, which is not below 18,
            ' so the index is 21-18=3.
            Return arrcoloresIFF(CInt(IIf((intposiciondelcolor - intnumerodeposioneaavanzar) < arrcoloresIFF.Length, intposiciondelcolor - intnumerodeposioneaavanzar, intposiciondelcolor - intnumerodeposioneaavanzar - arrcoloresIFF.Length)))
        Else
            '/*******************************************************************/
            Return arrcoloresIFF(intposiciondelcolor)
            '/********************************************************************/
        End If
        '/**********************************************************************************************/
    End Function

#End Region

#Region "MATRICES CON COLORES"

    ''' <summary>
    ''' Returns a new one-element array for the given kind, which the caller may change freely. The
    ''' two kinds in the last case share a colour. For any kind not listed, the element keeps the
    ''' default Color value of a new array, equal to Color.Empty, with every channel, alpha
    ''' included, at 0.
    ''' </summary>
    Friend Function GetFractalPalette(ByVal escogerPaleta As FractalKind) As Color()
        '/*********************************************************************/
        Dim arrPaletaTemporal(0) As Color
        '/*********************************************************************/
        Select Case escogerPaleta
            '/*************************************************************************/
            Case FractalKind.BIFMANDELBROT
                ' The three-argument FromArgb sets alpha to 255, so every listed colour is fully
                ' opaque, unlike the element left for unlisted kinds.
                arrPaletaTemporal(0) = Color.FromArgb(237, 101, 11)
            Case FractalKind.BIFLOGISTICA
                arrPaletaTemporal(0) = Color.FromArgb(11, 101, 237)
            Case FractalKind.BIFLYAPUNOVL
                arrPaletaTemporal(0) = Color.FromArgb(255, 217, 0)
            Case FractalKind.BIFLYAPUNOVM
                arrPaletaTemporal(0) = Color.FromArgb(0, 128, 255)
            Case FractalKind.BUDDHABROT, FractalKind.ANTIBUDDHABROT
                arrPaletaTemporal(0) = Color.FromArgb(125, 25, 5)
                '/********************************************************************************/
        End Select
        Return arrPaletaTemporal
    End Function

    ''' <summary>
    ''' Returns a new 18-colour array, indices 0 to 17. It starts dark, rises through bluish tones
    ''' to a near-white at index 9, then passes through yellow and orange down to a dark red at
    ''' index 17. Several entries equal entries of CreateFullPalette: index 6 equals Full index 47,
    ''' index 12 equals Full index 140, and index 16 equals Full index 200. Others differ from a
    ''' Full entry by one unit in a single channel.
    ''' </summary>
    Friend Function CreateEmberPalette() As Color()
        '/**********************************************/
        Dim arrTemporalmenteMatrizdeColores(17) As Color
        '/**********************************************/
        arrTemporalmenteMatrizdeColores(0) = Color.FromArgb(37, 1, 8)
        ' Both ends of the table are dark reds, (37,1,8) at index 0 and (78,7,3) at index 17, so
        ' GetWrappedColor stepping across the end of this array stays within dark tones.
        arrTemporalmenteMatrizdeColores(1) = Color.FromArgb(19, 3, 17)
        ' This is the only pure black in the table, and the three-argument FromArgb makes it
        ' opaque like the rest.
        arrTemporalmenteMatrizdeColores(2) = Color.FromArgb(0, 0, 0)
        arrTemporalmenteMatrizdeColores(3) = Color.FromArgb(0, 4, 32)
        arrTemporalmenteMatrizdeColores(4) = Color.FromArgb(26, 29, 60)
        arrTemporalmenteMatrizdeColores(5) = Color.FromArgb(61, 64, 101)
        arrTemporalmenteMatrizdeColores(6) = Color.FromArgb(95, 102, 146)
        arrTemporalmenteMatrizdeColores(7) = Color.FromArgb(146, 147, 186)
        arrTemporalmenteMatrizdeColores(8) = Color.FromArgb(203, 201, 223)
        arrTemporalmenteMatrizdeColores(9) = Color.FromArgb(239, 236, 225)
        arrTemporalmenteMatrizdeColores(10) = Color.FromArgb(249, 229, 123)
        arrTemporalmenteMatrizdeColores(11) = Color.FromArgb(252, 198, 28)
        arrTemporalmenteMatrizdeColores(12) = Color.FromArgb(254, 169, 0)
        arrTemporalmenteMatrizdeColores(13) = Color.FromArgb(229, 129, 0)
        arrTemporalmenteMatrizdeColores(14) = Color.FromArgb(202, 91, 0)
        arrTemporalmenteMatrizdeColores(15) = Color.FromArgb(170, 58, 0)
        arrTemporalmenteMatrizdeColores(16) = Color.FromArgb(147, 40, 1)
        arrTemporalmenteMatrizdeColores(17) = Color.FromArgb(78, 7, 3)
        '/**********************************************/
        Return arrTemporalmenteMatrizdeColores
        '/**********************************************/
    End Function

    ''' <summary>
    ''' Returns a new 256-entry array, indices 0 to 255, so any Byte value indexes it directly; for
    ''' example, 140 picks (254,169,0). Neighbouring entries differ by a few units, which makes a
    ''' smooth gradient. It starts at black, climbs through blue-greys to its palest point near
    ''' index 93, passes yellow and orange, and fades to a dark red-purple. The last entry (20,3,16)
    ''' differs from the first (0,0,0), so wrapping from 255 to 0 jumps to black.
    ''' </summary>
    Friend Function CreateFullPalette() As Color()
        '/************************************************************************************/
        Dim arrTemporalmenteMatrizdeColores(255) As Color
        '/************************************************************************************/
        arrTemporalmenteMatrizdeColores(0) = Color.FromArgb(0, 0, 0)
        ' Index 1 equals Ember index 3, and index 17 below equals Ember index 4.
        arrTemporalmenteMatrizdeColores(1) = Color.FromArgb(0, 4, 32)
        arrTemporalmenteMatrizdeColores(2) = Color.FromArgb(1, 4, 33)
        arrTemporalmenteMatrizdeColores(3) = Color.FromArgb(2, 6, 34)
        arrTemporalmenteMatrizdeColores(4) = Color.FromArgb(3, 7, 35)
        arrTemporalmenteMatrizdeColores(5) = Color.FromArgb(4, 8, 37)
        arrTemporalmenteMatrizdeColores(6) = Color.FromArgb(6, 10, 39)
        arrTemporalmenteMatrizdeColores(7) = Color.FromArgb(7, 11, 40)
        arrTemporalmenteMatrizdeColores(8) = Color.FromArgb(9, 13, 41)
        arrTemporalmenteMatrizdeColores(9) = Color.FromArgb(11, 15, 43)
        arrTemporalmenteMatrizdeColores(10) = Color.FromArgb(12, 16, 45)
        arrTemporalmenteMatrizdeColores(11) = Color.FromArgb(14, 18, 47)
        arrTemporalmenteMatrizdeColores(12) = Color.FromArgb(16, 20, 49)
        arrTemporalmenteMatrizdeColores(13) = Color.FromArgb(18, 21, 51)
        arrTemporalmenteMatrizdeColores(14) = Color.FromArgb(20, 23, 53)
        arrTemporalmenteMatrizdeColores(15) = Color.FromArgb(22, 25, 56)
        arrTemporalmenteMatrizdeColores(16) = Color.FromArgb(24, 26, 57)
        arrTemporalmenteMatrizdeColores(17) = Color.FromArgb(26, 29, 60)
        arrTemporalmenteMatrizdeColores(18) = Color.FromArgb(28, 30, 62)
        arrTemporalmenteMatrizdeColores(19) = Color.FromArgb(30, 33, 65)
        arrTemporalmenteMatrizdeColores(20) = Color.FromArgb(32, 35, 67)
        arrTemporalmenteMatrizdeColores(21) = Color.FromArgb(34, 38, 70)
        arrTemporalmenteMatrizdeColores(22) = Color.FromArgb(37, 39, 73)
        arrTemporalmenteMatrizdeColores(23) = Color.FromArgb(39, 42, 75)
        arrTemporalmenteMatrizdeColores(24) = Color.FromArgb(42, 45, 78)
        arrTemporalmenteMatrizdeColores(25) = Color.FromArgb(44, 47, 81)
        arrTemporalmenteMatrizdeColores(26) = Color.FromArgb(48, 50, 84)
        arrTemporalmenteMatrizdeColores(27) = Color.FromArgb(50, 52, 88)
        arrTemporalmenteMatrizdeColores(28) = Color.FromArgb(53, 55, 90)
        arrTemporalmenteMatrizdeColores(29) = Color.FromArgb(55, 57, 94)
        arrTemporalmenteMatrizdeColores(30) = Color.FromArgb(58, 60, 96)
        arrTemporalmenteMatrizdeColores(31) = Color.FromArgb(60, 63, 99)
        arrTemporalmenteMatrizdeColores(32) = Color.FromArgb(62, 65, 102)
        arrTemporalmenteMatrizdeColores(33) = Color.FromArgb(64, 68, 105)
        arrTemporalmenteMatrizdeColores(34) = Color.FromArgb(66, 69, 108)
        arrTemporalmenteMatrizdeColores(35) = Color.FromArgb(68, 72, 111)
        arrTemporalmenteMatrizdeColores(36) = Color.FromArgb(70, 74, 114)
        arrTemporalmenteMatrizdeColores(37) = Color.FromArgb(72, 76, 117)
        arrTemporalmenteMatrizdeColores(38) = Color.FromArgb(74, 79, 120)
        arrTemporalmenteMatrizdeColores(39) = Color.FromArgb(76, 81, 123)
        arrTemporalmenteMatrizdeColores(40) = Color.FromArgb(78, 83, 125)
        arrTemporalmenteMatrizdeColores(41) = Color.FromArgb(80, 86, 129)
        arrTemporalmenteMatrizdeColores(42) = Color.FromArgb(83, 89, 131)
        arrTemporalmenteMatrizdeColores(43) = Color.FromArgb(85, 91, 134)
        arrTemporalmenteMatrizdeColores(44) = Color.FromArgb(87, 93, 137)
        arrTemporalmenteMatrizdeColores(45) = Color.FromArgb(90, 96, 140)
        arrTemporalmenteMatrizdeColores(46) = Color.FromArgb(92, 99, 143)
        ' Index 47 equals Ember index 6; from about here red catches up with and passes blue as
        ' the tones lighten.
        arrTemporalmenteMatrizdeColores(47) = Color.FromArgb(95, 102, 146)
        arrTemporalmenteMatrizdeColores(48) = Color.FromArgb(97, 104, 148)
        arrTemporalmenteMatrizdeColores(49) = Color.FromArgb(99, 107, 151)
        arrTemporalmenteMatrizdeColores(50) = Color.FromArgb(103, 109, 154)
        arrTemporalmenteMatrizdeColores(51) = Color.FromArgb(106, 112, 155)
        arrTemporalmenteMatrizdeColores(52) = Color.FromArgb(109, 114, 158)
        arrTemporalmenteMatrizdeColores(53) = Color.FromArgb(112, 117, 161)
        arrTemporalmenteMatrizdeColores(54) = Color.FromArgb(115, 119, 163)
        arrTemporalmenteMatrizdeColores(55) = Color.FromArgb(118, 122, 165)
        arrTemporalmenteMatrizdeColores(56) = Color.FromArgb(121, 125, 168)
        arrTemporalmenteMatrizdeColores(57) = Color.FromArgb(124, 129, 171)
        arrTemporalmenteMatrizdeColores(58) = Color.FromArgb(128, 131, 173)
        arrTemporalmenteMatrizdeColores(59) = Color.FromArgb(131, 134, 176)
        arrTemporalmenteMatrizdeColores(60) = Color.FromArgb(134, 136, 178)
        arrTemporalmenteMatrizdeColores(61) = Color.FromArgb(138, 139, 180)
        arrTemporalmenteMatrizdeColores(62) = Color.FromArgb(141, 143, 183)
        arrTemporalmenteMatrizdeColores(63) = Color.FromArgb(144, 146, 185)
        arrTemporalmenteMatrizdeColores(64) = Color.FromArgb(149, 149, 188)
        arrTemporalmenteMatrizdeColores(65) = Color.FromArgb(152, 153, 190)
        arrTemporalmenteMatrizdeColores(66) = Color.FromArgb(156, 157, 193)
        arrTemporalmenteMatrizdeColores(67) = Color.FromArgb(160, 161, 197)
        arrTemporalmenteMatrizdeColores(68) = Color.FromArgb(164, 164, 199)
        arrTemporalmenteMatrizdeColores(69) = Color.FromArgb(169, 168, 202)
        arrTemporalmenteMatrizdeColores(70) = Color.FromArgb(173, 172, 205)
        arrTemporalmenteMatrizdeColores(71) = Color.FromArgb(177, 176, 208)
        arrTemporalmenteMatrizdeColores(72) = Color.FromArgb(181, 180, 211)
        arrTemporalmenteMatrizdeColores(73) = Color.FromArgb(185, 185, 214)
        arrTemporalmenteMatrizdeColores(74) = Color.FromArgb(189, 189, 216)
        arrTemporalmenteMatrizdeColores(75) = Color.FromArgb(194, 192, 218)
        arrTemporalmenteMatrizdeColores(76) = Color.FromArgb(197, 195, 220)
        arrTemporalmenteMatrizdeColores(77) = Color.FromArgb(200, 199, 222)
        arrTemporalmenteMatrizdeColores(78) = Color.FromArgb(204, 202, 223)
        arrTemporalmenteMatrizdeColores(79) = Color.FromArgb(207, 204, 225)
        arrTemporalmenteMatrizdeColores(80) = Color.FromArgb(209, 208, 225)
        arrTemporalmenteMatrizdeColores(81) = Color.FromArgb(213, 210, 225)
        arrTemporalmenteMatrizdeColores(82) = Color.FromArgb(215, 213, 225)
        arrTemporalmenteMatrizdeColores(83) = Color.FromArgb(218, 216, 225)
        arrTemporalmenteMatrizdeColores(84) = Color.FromArgb(220, 218, 225)
        arrTemporalmenteMatrizdeColores(85) = Color.FromArgb(223, 220, 225)
        arrTemporalmenteMatrizdeColores(86) = Color.FromArgb(225, 223, 225)
        arrTemporalmenteMatrizdeColores(87) = Color.FromArgb(227, 226, 225)
        arrTemporalmenteMatrizdeColores(88) = Color.FromArgb(229, 228, 225)
        arrTemporalmenteMatrizdeColores(89) = Color.FromArgb(232, 229, 225)
        arrTemporalmenteMatrizdeColores(90) = Color.FromArgb(234, 231, 225)
        arrTemporalmenteMatrizdeColores(91) = Color.FromArgb(235, 234, 225)
        arrTemporalmenteMatrizdeColores(92) = Color.FromArgb(236, 234, 225)
        ' Index 93, (239,236,225), is the palest entry and equals Ember index 9; after it blue
        ' falls steadily while red stays high, which turns the tone toward yellow.
        arrTemporalmenteMatrizdeColores(93) = Color.FromArgb(239, 236, 225)
        arrTemporalmenteMatrizdeColores(94) = Color.FromArgb(240, 236, 223)
        arrTemporalmenteMatrizdeColores(95) = Color.FromArgb(242, 236, 219)
        arrTemporalmenteMatrizdeColores(96) = Color.FromArgb(242, 236, 214)
        arrTemporalmenteMatrizdeColores(97) = Color.FromArgb(243, 236, 208)
        arrTemporalmenteMatrizdeColores(98) = Color.FromArgb(244, 236, 202)
        arrTemporalmenteMatrizdeColores(99) = Color.FromArgb(244, 236, 196)
        arrTemporalmenteMatrizdeColores(100) = Color.FromArgb(245, 236, 189)
        arrTemporalmenteMatrizdeColores(101) = Color.FromArgb(246, 236, 181)
        arrTemporalmenteMatrizdeColores(102) = Color.FromArgb(247, 236, 174)
        arrTemporalmenteMatrizdeColores(103) = Color.FromArgb(247, 235, 166)
        arrTemporalmenteMatrizdeColores(104) = Color.FromArgb(247, 234, 160)
        arrTemporalmenteMatrizdeColores(105) = Color.FromArgb(247, 234, 152)
        arrTemporalmenteMatrizdeColores(106) = Color.FromArgb(248, 232, 143)
        arrTemporalmenteMatrizdeColores(107) = Color.FromArgb(249, 232, 137)
        arrTemporalmenteMatrizdeColores(108) = Color.FromArgb(249, 230, 129)
        ' Index 109 equals Ember index 10.
        arrTemporalmenteMatrizdeColores(109) = Color.FromArgb(249, 229, 123)
        arrTemporalmenteMatrizdeColores(110) = Color.FromArgb(250, 227, 116)
        arrTemporalmenteMatrizdeColores(111) = Color.FromArgb(250, 226, 108)
        arrTemporalmenteMatrizdeColores(112) = Color.FromArgb(250, 223, 101)
        arrTemporalmenteMatrizdeColores(113) = Color.FromArgb(251, 221, 93)
        arrTemporalmenteMatrizdeColores(114) = Color.FromArgb(251, 219, 85)
        arrTemporalmenteMatrizdeColores(115) = Color.FromArgb(250, 217, 77)
        arrTemporalmenteMatrizdeColores(116) = Color.FromArgb(251, 215, 70)
        arrTemporalmenteMatrizdeColores(117) = Color.FromArgb(251, 212, 62)
        arrTemporalmenteMatrizdeColores(118) = Color.FromArgb(251, 210, 56)
        arrTemporalmenteMatrizdeColores(119) = Color.FromArgb(252, 207, 49)
        arrTemporalmenteMatrizdeColores(120) = Color.FromArgb(251, 204, 42)
        arrTemporalmenteMatrizdeColores(121) = Color.FromArgb(252, 201, 36)
        arrTemporalmenteMatrizdeColores(122) = Color.FromArgb(252, 200, 31)
        arrTemporalmenteMatrizdeColores(123) = Color.FromArgb(252, 197, 27)
        arrTemporalmenteMatrizdeColores(124) = Color.FromArgb(253, 195, 24)
        arrTemporalmenteMatrizdeColores(125) = Color.FromArgb(252, 194, 20)
        arrTemporalmenteMatrizdeColores(126) = Color.FromArgb(253, 192, 17)
        arrTemporalmenteMatrizdeColores(127) = Color.FromArgb(253, 191, 16)
        ' From index 128 to index 140, red holds at 254 while green falls and blue reaches 0.
        arrTemporalmenteMatrizdeColores(128) = Color.FromArgb(254, 189, 13)
        arrTemporalmenteMatrizdeColores(129) = Color.FromArgb(254, 188, 11)
        arrTemporalmenteMatrizdeColores(130) = Color.FromArgb(254, 186, 9)
        arrTemporalmenteMatrizdeColores(131) = Color.FromArgb(254, 185, 9)
        arrTemporalmenteMatrizdeColores(132) = Color.FromArgb(254, 183, 7)
        arrTemporalmenteMatrizdeColores(133) = Color.FromArgb(254, 181, 6)
        arrTemporalmenteMatrizdeColores(134) = Color.FromArgb(254, 180, 4)
        arrTemporalmenteMatrizdeColores(135) = Color.FromArgb(254, 178, 3)
        arrTemporalmenteMatrizdeColores(136) = Color.FromArgb(254, 176, 3)
        arrTemporalmenteMatrizdeColores(137) = Color.FromArgb(254, 173, 2)
        arrTemporalmenteMatrizdeColores(138) = Color.FromArgb(254, 172, 1)
        arrTemporalmenteMatrizdeColores(139) = Color.FromArgb(254, 170, 1)
        ' Index 140 equals Ember index 12. Blue then stays at 0 through index 196 while red and
        ' green both fall, giving the orange run.
        arrTemporalmenteMatrizdeColores(140) = Color.FromArgb(254, 169, 0)
        arrTemporalmenteMatrizdeColores(141) = Color.FromArgb(253, 165, 0)
        arrTemporalmenteMatrizdeColores(142) = Color.FromArgb(251, 163, 0)
        arrTemporalmenteMatrizdeColores(143) = Color.FromArgb(251, 161, 0)
        arrTemporalmenteMatrizdeColores(144) = Color.FromArgb(249, 158, 0)
        arrTemporalmenteMatrizdeColores(145) = Color.FromArgb(247, 156, 0)
        arrTemporalmenteMatrizdeColores(146) = Color.FromArgb(246, 153, 0)
        arrTemporalmenteMatrizdeColores(147) = Color.FromArgb(244, 151, 0)
        arrTemporalmenteMatrizdeColores(148) = Color.FromArgb(242, 148, 0)
        arrTemporalmenteMatrizdeColores(149) = Color.FromArgb(240, 145, 0)
        arrTemporalmenteMatrizdeColores(150) = Color.FromArgb(238, 142, 0)
        arrTemporalmenteMatrizdeColores(151) = Color.FromArgb(237, 140, 0)
        arrTemporalmenteMatrizdeColores(152) = Color.FromArgb(235, 138, 0)
        arrTemporalmenteMatrizdeColores(153) = Color.FromArgb(233, 135, 0)
        arrTemporalmenteMatrizdeColores(154) = Color.FromArgb(231, 132, 0)
        arrTemporalmenteMatrizdeColores(155) = Color.FromArgb(230, 129, 0)
        arrTemporalmenteMatrizdeColores(156) = Color.FromArgb(227, 126, 0)
        arrTemporalmenteMatrizdeColores(157) = Color.FromArgb(225, 124, 0)
        arrTemporalmenteMatrizdeColores(158) = Color.FromArgb(224, 120, 0)
        arrTemporalmenteMatrizdeColores(159) = Color.FromArgb(221, 118, 0)
        arrTemporalmenteMatrizdeColores(160) = Color.FromArgb(220, 115, 0)
        arrTemporalmenteMatrizdeColores(161) = Color.FromArgb(218, 112, 0)
        arrTemporalmenteMatrizdeColores(162) = Color.FromArgb(216, 110, 0)
        arrTemporalmenteMatrizdeColores(163) = Color.FromArgb(214, 107, 0)
        arrTemporalmenteMatrizdeColores(164) = Color.FromArgb(212, 104, 0)
        arrTemporalmenteMatrizdeColores(165) = Color.FromArgb(210, 101, 0)
        arrTemporalmenteMatrizdeColores(166) = Color.FromArgb(208, 99, 0)
        arrTemporalmenteMatrizdeColores(167) = Color.FromArgb(205, 96, 0)
        arrTemporalmenteMatrizdeColores(168) = Color.FromArgb(203, 93, 0)
        arrTemporalmenteMatrizdeColores(169) = Color.FromArgb(202, 90, 0)
        arrTemporalmenteMatrizdeColores(170) = Color.FromArgb(200, 89, 0)
        arrTemporalmenteMatrizdeColores(171) = Color.FromArgb(197, 86, 0)
        arrTemporalmenteMatrizdeColores(172) = Color.FromArgb(196, 84, 0)
        arrTemporalmenteMatrizdeColores(173) = Color.FromArgb(193, 81, 0)
        arrTemporalmenteMatrizdeColores(174) = Color.FromArgb(191, 78, 0)
        arrTemporalmenteMatrizdeColores(175) = Color.FromArgb(189, 77, 0)
        arrTemporalmenteMatrizdeColores(176) = Color.FromArgb(186, 74, 0)
        arrTemporalmenteMatrizdeColores(177) = Color.FromArgb(184, 71, 0)
        arrTemporalmenteMatrizdeColores(178) = Color.FromArgb(182, 69, 0)
        arrTemporalmenteMatrizdeColores(179) = Color.FromArgb(180, 67, 0)
        arrTemporalmenteMatrizdeColores(180) = Color.FromArgb(178, 66, 0)
        arrTemporalmenteMatrizdeColores(181) = Color.FromArgb(175, 63, 0)
        arrTemporalmenteMatrizdeColores(182) = Color.FromArgb(173, 61, 0)
        arrTemporalmenteMatrizdeColores(183) = Color.FromArgb(171, 59, 0)
        ' Index 184 equals Ember index 15, and index 200 below equals Ember index 16.
        arrTemporalmenteMatrizdeColores(184) = Color.FromArgb(170, 58, 0)
        arrTemporalmenteMatrizdeColores(185) = Color.FromArgb(168, 56, 0)
        arrTemporalmenteMatrizdeColores(186) = Color.FromArgb(167, 55, 0)
        arrTemporalmenteMatrizdeColores(187) = Color.FromArgb(166, 54, 0)
        arrTemporalmenteMatrizdeColores(188) = Color.FromArgb(164, 52, 0)
        arrTemporalmenteMatrizdeColores(189) = Color.FromArgb(163, 52, 0)
        arrTemporalmenteMatrizdeColores(190) = Color.FromArgb(162, 50, 0)
        arrTemporalmenteMatrizdeColores(191) = Color.FromArgb(162, 49, 0)
        arrTemporalmenteMatrizdeColores(192) = Color.FromArgb(161, 49, 0)
        arrTemporalmenteMatrizdeColores(193) = Color.FromArgb(159, 48, 0)
        arrTemporalmenteMatrizdeColores(194) = Color.FromArgb(158, 47, 0)
        arrTemporalmenteMatrizdeColores(195) = Color.FromArgb(157, 46, 0)
        arrTemporalmenteMatrizdeColores(196) = Color.FromArgb(156, 45, 0)
        arrTemporalmenteMatrizdeColores(197) = Color.FromArgb(154, 44, 1)
        arrTemporalmenteMatrizdeColores(198) = Color.FromArgb(152, 42, 1)
        arrTemporalmenteMatrizdeColores(199) = Color.FromArgb(150, 42, 1)
        arrTemporalmenteMatrizdeColores(200) = Color.FromArgb(147, 40, 1)
        arrTemporalmenteMatrizdeColores(201) = Color.FromArgb(144, 38, 1)
        arrTemporalmenteMatrizdeColores(202) = Color.FromArgb(140, 36, 1)
        arrTemporalmenteMatrizdeColores(203) = Color.FromArgb(137, 34, 1)
        arrTemporalmenteMatrizdeColores(204) = Color.FromArgb(133, 32, 2)
        arrTemporalmenteMatrizdeColores(205) = Color.FromArgb(129, 30, 2)
        arrTemporalmenteMatrizdeColores(206) = Color.FromArgb(124, 28, 2)
        arrTemporalmenteMatrizdeColores(207) = Color.FromArgb(120, 26, 1)
        arrTemporalmenteMatrizdeColores(208) = Color.FromArgb(115, 23, 1)
        arrTemporalmenteMatrizdeColores(209) = Color.FromArgb(110, 21, 2)
        arrTemporalmenteMatrizdeColores(210) = Color.FromArgb(105, 18, 2)
        arrTemporalmenteMatrizdeColores(211) = Color.FromArgb(100, 16, 2)
        arrTemporalmenteMatrizdeColores(212) = Color.FromArgb(95, 14, 2)
        arrTemporalmenteMatrizdeColores(213) = Color.FromArgb(91, 12, 2)
        arrTemporalmenteMatrizdeColores(214) = Color.FromArgb(87, 11, 3)
        arrTemporalmenteMatrizdeColores(215) = Color.FromArgb(83, 9, 3)
        arrTemporalmenteMatrizdeColores(216) = Color.FromArgb(79, 7, 3)
        arrTemporalmenteMatrizdeColores(217) = Color.FromArgb(75, 6, 4)
        arrTemporalmenteMatrizdeColores(218) = Color.FromArgb(72, 5, 4)
        arrTemporalmenteMatrizdeColores(219) = Color.FromArgb(68, 4, 3)
        arrTemporalmenteMatrizdeColores(220) = Color.FromArgb(65, 3, 4)
        arrTemporalmenteMatrizdeColores(221) = Color.FromArgb(62, 3, 5)
        arrTemporalmenteMatrizdeColores(222) = Color.FromArgb(59, 2, 4)
        arrTemporalmenteMatrizdeColores(223) = Color.FromArgb(56, 2, 5)
        arrTemporalmenteMatrizdeColores(224) = Color.FromArgb(52, 2, 5)
        arrTemporalmenteMatrizdeColores(225) = Color.FromArgb(51, 2, 5)
        arrTemporalmenteMatrizdeColores(226) = Color.FromArgb(48, 2, 6)
        arrTemporalmenteMatrizdeColores(227) = Color.FromArgb(45, 1, 6)
        arrTemporalmenteMatrizdeColores(228) = Color.FromArgb(43, 1, 7)
        arrTemporalmenteMatrizdeColores(229) = Color.FromArgb(40, 1, 7)
        arrTemporalmenteMatrizdeColores(230) = Color.FromArgb(39, 1, 7)
        arrTemporalmenteMatrizdeColores(231) = Color.FromArgb(36, 1, 8)
        arrTemporalmenteMatrizdeColores(232) = Color.FromArgb(35, 1, 9)
        arrTemporalmenteMatrizdeColores(233) = Color.FromArgb(34, 1, 9)
        arrTemporalmenteMatrizdeColores(234) = Color.FromArgb(33, 1, 9)
        arrTemporalmenteMatrizdeColores(235) = Color.FromArgb(32, 1, 9)
        arrTemporalmenteMatrizdeColores(236) = Color.FromArgb(32, 1, 9)
        arrTemporalmenteMatrizdeColores(237) = Color.FromArgb(31, 1, 10)
        ' Some neighbours repeat exactly, as indices 238 and 239 do here and 235 and 236 above, so
        ' a lookup by index may return the same colour for adjacent values.
        arrTemporalmenteMatrizdeColores(238) = Color.FromArgb(29, 1, 11)
        arrTemporalmenteMatrizdeColores(239) = Color.FromArgb(29, 1, 11)
        arrTemporalmenteMatrizdeColores(240) = Color.FromArgb(28, 1, 12)
        arrTemporalmenteMatrizdeColores(241) = Color.FromArgb(27, 2, 12)
        arrTemporalmenteMatrizdeColores(242) = Color.FromArgb(27, 1, 13)
        arrTemporalmenteMatrizdeColores(243) = Color.FromArgb(26, 2, 13)
        arrTemporalmenteMatrizdeColores(244) = Color.FromArgb(25, 1, 13)
        arrTemporalmenteMatrizdeColores(245) = Color.FromArgb(24, 2, 13)
        arrTemporalmenteMatrizdeColores(246) = Color.FromArgb(24, 2, 14)
        arrTemporalmenteMatrizdeColores(247) = Color.FromArgb(23, 2, 15)
        arrTemporalmenteMatrizdeColores(248) = Color.FromArgb(23, 2, 15)
        arrTemporalmenteMatrizdeColores(249) = Color.FromArgb(22, 2, 15)
        arrTemporalmenteMatrizdeColores(250) = Color.FromArgb(22, 3, 15)
        arrTemporalmenteMatrizdeColores(251) = Color.FromArgb(21, 2, 16)
        arrTemporalmenteMatrizdeColores(252) = Color.FromArgb(20, 3, 16)
        arrTemporalmenteMatrizdeColores(253) = Color.FromArgb(20, 3, 17)
        arrTemporalmenteMatrizdeColores(254) = Color.FromArgb(20, 3, 16)
        ' Indices 254 and 255 hold the same colour, so the two highest values draw identically.
        arrTemporalmenteMatrizdeColores(255) = Color.FromArgb(20, 3, 16)
        '/************************************************************************************/
        Return arrTemporalmenteMatrizdeColores
    End Function

#End Region

End Module
