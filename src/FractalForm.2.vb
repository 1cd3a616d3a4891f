' Builds a sixteen-slot string array for each of seven grip controls and passes each array to that
' grip's SetParameters. The arrays are built from the form's current view values, per-kind decoded
' text and the active kind's name. The single method runs ActiveTool through seven independent
' Select Case blocks, one per grip, so every call refreshes all seven grips, not only the grip
' whose family contains the active kind. In each block a listed kind is named in its own array,
' and any other value falls to Case Else, which names a fixed default kind for that grip. The
' arrays are built at call time from OffsetX, OffsetY, ImagMin, ImagMax and Offset, so each grip
' holds those values as they were when this method last ran.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

#Region "Fractal Formula"

    ''' <summary>
    ''' All 48 arrays share one slot layout: slots 0, 14 and 15 are always String.Empty, slot 6
    ''' starts with LocalizedResources.GetString06(), and slot 7 starts with the kind's ToString
    ''' name. Slots 1 to 4 hold OffsetX, OffsetY, ImagMin and ImagMax, except in three north-grip
    ''' arrays. Slots 5 and 8 to 13 hold decoded text or the formatted Offset. Because each case
    ''' spells out its whole array, changing the layout means editing every array in all seven
    ''' blocks.
    ''' </summary>
    Private Sub FillFormulaParameters()
        ' Top grip block. Its six arrays match slot for slot except slot 7, the kind name, and
        ' slot 9, which differs between the three Julia-named kinds and the three Mandelbrot-named
        ' kinds.
        Select Case ActiveTool
            Case FractalKind.JULIAI
                ' Slot 9 is RootLocator.FormatValue(Offset), so the live Offset reaches the top
                ' grip only while a Julia-named kind is active. Slots 10 to 12 repeat the text for
                ' key -671539421, and slot 13 is the key -671533280 text, which every grip except
                ' the south grip uses. If OffsetX and the other view values are floating-point,
                ' CStr formats them with the current culture.
                GripTop.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.JULIAI.ToString(), StringDecoder.GetText(-671539237),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.JULIA
                GripTop.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.JULIA.ToString(), StringDecoder.GetText(-671539237),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' JULIA2 differs from the JULIAI and JULIA arrays only in slot 7. A further
            ' Julia-named kind for this grip would need a copy of this array with only the kind
            ' name changed.
            Case FractalKind.JULIA2
                GripTop.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.JULIA2.ToString(), StringDecoder.GetText(-671539237),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' Mandelbrot-named kinds put the key -671539421 text in slot 9, the same text as slots
            ' 10 to 12, instead of the formatted Offset. While one of them is active, Offset is
            ' not passed to the top grip.
            Case FractalKind.MANDELBROTI
                GripTop.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.MANDELBROTI.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.MANDELBROT
                GripTop.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.MANDELBROT.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' Case Else catches every value not listed above, including kinds owned by other
            ' grips. For example, with ActiveTool = HALLEY the top grip still gets this array,
            ' naming MANDELBROT2 in slot 7 and carrying the current view values in slots 1 to 4.
            Case Else
                GripTop.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.MANDELBROT2.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
        End Select

        ' Bottom grip block. No bottom array carries Offset. The four arrays split into an M-named
        ' pair and a J-named pair, and the pairs differ at slots 9 and 12.
        Select Case ActiveTool
            Case FractalKind.PHOENIXMI
                ' PHOENIXMI and PHOENIXM use the key -671539421 text in slot 9 and the key
                ' -671539409 text in slot 12. Apart from slot 7 these two arrays are identical.
                GripBottom.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.PHOENIXMI.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539409),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.PHOENIXM
                GripBottom.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.PHOENIXM.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539409),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' PHOENIXJI uses the key -671539395 text in slot 9 and the key -671539441 text in slot
            ' 12, the same values as the Case Else array below.
            Case FractalKind.PHOENIXJI
                GripBottom.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.PHOENIXJI.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539395), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539441),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' Case Else names PHOENIXJ. Its remaining slots match PHOENIXJI, not the M-named pair,
            ' so with ActiveTool = NEWTON the bottom grip shows the J-pair values.
            Case Else
                GripBottom.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.PHOENIXJ.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539395), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539441),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
        End Select

        ' Left grip block, laid out like the top block. The J-named burning-ship kinds carry the
        ' formatted Offset in slot 9, and the M-named kinds carry the key -671539421 text there
        ' instead.
        Select Case ActiveTool
            Case FractalKind.BURNINGSHIPJI
                ' BURNINGSHIPJI and BURNINGSHIPJ differ only in slot 7. Both pass
                ' RootLocator.FormatValue(Offset), so the left grip's slot 9 reflects Offset only
                ' while one of these two is active.
                GripLeft.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.BURNINGSHIPJI.ToString(), StringDecoder.GetText(-671539237),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.BURNINGSHIPJ
                GripLeft.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.BURNINGSHIPJ.ToString(), StringDecoder.GetText(-671539237),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' BURNINGSHIPMI uses the same slot values as the Case Else array below, apart from the
            ' kind name in slot 7.
            Case FractalKind.BURNINGSHIPMI
                GripLeft.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.BURNINGSHIPMI.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' Case Else names BURNINGSHIPM. With ActiveTool = JULIA, for instance, the top grip
            ' names JULIA while this grip still receives BURNINGSHIPM with the current view
            ' values.
            Case Else
                GripLeft.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.BURNINGSHIPM.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
        End Select

        ' Center grip block. All twelve arrays are identical except for the kind name in slot 7.
        ' Slot 8 uses key -671539428, which only this block and the right grip's block use; the
        ' top, bottom and left grips use key -671539237. Slot 11 uses the key -671539356 text.
        Select Case ActiveTool
            Case FractalKind.STEFFENSENI
                ' None of the center arrays carries Offset; slot 9 is always the key -671539421
                ' text here.
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.STEFFENSENI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.STEFFENSEN
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.STEFFENSEN.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' The SCHRODER pair, like the STEFFENSEN pair above and the HOUSEHOLDER, SECANTE,
            ' HALLEY and NEWTON pairs below, differs only in slot 7.
            Case FractalKind.SCHRODERI
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.SCHRODERI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.SCHRODER
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.SCHRODER.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.HOUSEHOLDERI
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.HOUSEHOLDERI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.HOUSEHOLDER
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.HOUSEHOLDER.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' As with the other center cases, only the kind name separates SECANTEI from SECANTE.
            Case FractalKind.SECANTEI
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.SECANTEI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.SECANTE
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.SECANTE.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.HALLEYI
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.HALLEYI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.HALLEY
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.HALLEY.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' For the eleven listed kinds the outcome equals naming ActiveTool itself in slot 7.
            ' That holds only while each case body keeps its own kind name.
            Case FractalKind.NEWTONI
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NEWTONI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' Case Else names NEWTON. Any kind from another family, such as BUDDHABROT, leaves the
            ' center grip showing NEWTON with the same fixed texts.
            Case Else
                GripCenter.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NEWTON.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
        End Select

        ' Right grip block. Its sixteen arrays split by the letter after NOVA. J-named kinds put
        ' RootLocator.FormatValue(Offset) in slot 9, and M-named kinds put the key -671539421 text
        ' there. Slots 10 and 11 both hold the key -671539356 text in every right-grip array.
        Select Case ActiveTool
            Case FractalKind.NOVAJSCI
                ' NOVAJSCI and NOVAJSC differ only in slot 7. The same holds for each later pair
                ' whose names differ only by a trailing I.
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJSCI.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAJSC
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJSC.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' NOVAMSCI matches NOVAJSCI except at slot 9, where the decoded text replaces the
            ' formatted Offset.
            Case FractalKind.NOVAMSCI
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMSCI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAMSC
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMSC.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' The NOVAJHO pair repeats the J-named layout, so switching between NOVAJHOI and
            ' NOVAMHOI changes slot 9 and slot 7 only.
            Case FractalKind.NOVAJHOI
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJHOI.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAJHO
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJHO.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAMHOI
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMHOI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAMHO
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMHO.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' NOVAJHI and NOVAJH pass the live Offset in slot 9, like every other J-named
            ' right-grip kind.
            Case FractalKind.NOVAJHI
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJHI.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAJH
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJH.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' NOVAMHI and NOVAMH leave Offset out, matching the other M-named right-grip arrays.
            Case FractalKind.NOVAMHI
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMHI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAMH
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMH.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' NOVAJNI and NOVAJN are the last J-named kinds, and they also carry the formatted
            ' Offset.
            Case FractalKind.NOVAJNI
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJNI.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            Case FractalKind.NOVAJN
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAJN.ToString(), StringDecoder.GetText(-671539428),
                    RootLocator.FormatValue(Offset), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' NOVAMNI's slots match the Case Else array below, apart from slot 7.
            Case FractalKind.NOVAMNI
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMNI.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' Case Else names NOVAMN, an M-named kind, so the right grip's default array never
            ' carries Offset.
            Case Else
                GripRight.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671533272), LocalizedResources.GetString06(), FractalKind.NOVAMN.ToString(), StringDecoder.GetText(-671539428),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539356), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
        End Select

        ' North grip block. Unlike the other grips, slots 1 to 4 may hold decoded text instead of
        ' view values. Slot 6 joins the localized string, the key -671533931 text and
        ' ColorPalettes.FormatColor of entry 0 of that kind's palette. Slot 10 is the key
        ' -671539409 text in all four arrays.
        Select Case ActiveTool
            Case FractalKind.BIFLYAPUNOVL
                ' BIFLYAPUNOVL fills slots 1 to 4 with decoded text, alternating keys -671539237
                ' and -671539344, so this grip ignores the current OffsetX, OffsetY, ImagMin and
                ' ImagMax. Slot 7 appends the key -671539389 text to the kind name, and slot 8
                ' uses key -671544875.
                GripNorth.SetParameters(New String() {String.Empty, StringDecoder.GetText(-671539237), StringDecoder.GetText(-671539344), StringDecoder.GetText(-671539237), StringDecoder.GetText(-671539344),
                    StringDecoder.GetText(-671539336),
                    LocalizedResources.GetString06() & StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(ColorPalettes.GetFractalPalette(FractalKind.BIFLYAPUNOVL)(0), False, True),
                    FractalKind.BIFLYAPUNOVL.ToString() & StringDecoder.GetText(-671539389), StringDecoder.GetText(-671544875),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539409), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' BIFLYAPUNOVM also ignores the view values but uses different keys in slots 1 to 4
            ' from BIFLYAPUNOVL. Its slots 8 and 4 swap roles with the L array: slot 8 uses key
            ' -671539237 here.
            Case FractalKind.BIFLYAPUNOVM
                GripNorth.SetParameters(New String() {String.Empty, StringDecoder.GetText(-671539379), StringDecoder.GetText(-671544875), StringDecoder.GetText(-671539372), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539336),
                    LocalizedResources.GetString06() & StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(ColorPalettes.GetFractalPalette(FractalKind.BIFLYAPUNOVM)(0), False, True),
                    FractalKind.BIFLYAPUNOVM.ToString() & StringDecoder.GetText(-671539389), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539409), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' BIFLOGISTICA keeps decoded text in slots 1 and 2 but passes the live ImagMin and
            ' ImagMax in slots 3 and 4, so only those two follow the view. Slot 5 switches to key
            ' -671539361, and slot 7 is the plain kind name.
            Case FractalKind.BIFLOGISTICA
                GripNorth.SetParameters(New String() {String.Empty, StringDecoder.GetText(-671539372), StringDecoder.GetText(-671539344), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671539361),
                    LocalizedResources.GetString06() & StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(ColorPalettes.GetFractalPalette(FractalKind.BIFLOGISTICA)(0), False, True),
                    FractalKind.BIFLOGISTICA.ToString(), StringDecoder.GetText(-671544875),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539409), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
            ' Case Else names BIFMANDELBROT and passes all four live view values. Its slot 5
            ' matches BIFLOGISTICA, and slot 6 uses the BIFMANDELBROT palette's first color.
            Case Else
                GripNorth.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671539361),
                    LocalizedResources.GetString06() & StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(ColorPalettes.GetFractalPalette(FractalKind.BIFMANDELBROT)(0), False, True),
                    FractalKind.BIFMANDELBROT.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539409), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671533280), String.Empty, String.Empty})
        End Select

        ' South grip block. Its two arrays differ only in the kind name and the palette used in
        ' slot 6. Slot 5 uses key -671539544, and slot 13 uses key -671539529 in place of the key
        ' -671533280 text that every other grip places there.
        Select Case ActiveTool
            Case FractalKind.ANTIBUDDHABROT
                ' ANTIBUDDHABROT passes the live view values in slots 1 to 4 and decoded text in
                ' slots 8 to 12, so no Offset reaches this grip.
                GripSouth.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671539544),
                    LocalizedResources.GetString06() & StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(ColorPalettes.GetFractalPalette(FractalKind.ANTIBUDDHABROT)(0), False, True),
                    FractalKind.ANTIBUDDHABROT.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671539529), String.Empty, String.Empty})
            ' Case Else names BUDDHABROT and reads entry 0 of its palette. Like the other Case
            ' Else branches, it runs for every ActiveTool outside this block, so the south grip is
            ' updated on every call.
            Case Else
                GripSouth.SetParameters(New String() {String.Empty, CStr(OffsetX), CStr(OffsetY), CStr(ImagMin), CStr(ImagMax),
                    StringDecoder.GetText(-671539544),
                    LocalizedResources.GetString06() & StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(ColorPalettes.GetFractalPalette(FractalKind.BUDDHABROT)(0), False, True),
                    FractalKind.BUDDHABROT.ToString(), StringDecoder.GetText(-671539237),
                    StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421), StringDecoder.GetText(-671539421),
                    StringDecoder.GetText(-671539529), String.Empty, String.Empty})
        End Select
    End Sub

#End Region

End Class
