Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are WithEvents so that Handles clauses in other parts of MainForm can bind to
    ''' them. Assigning a new item to a field moves those handlers to the new object, and setting it
    ''' to Nothing detaches them. Renaming a field breaks every Handles clause that names it, and
    ''' the error shows at compile time.
    ''' </summary>
    Friend WithEvents applyOrbitTrapSquareItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapEscapeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapPatternItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators are declared the same way as the items, so they can be reached and toggled with
    ''' the menu items they divide.
    ''' </summary>
    Friend WithEvents separator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents applyOrbitTrapCustomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents deletePatternItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationPaletteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents colorLastIterationBlackItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents colorLastIterationCustomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationGrayItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationWhiteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationRedItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationGreenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationBlueItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationCyanItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationMagentaItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorLastIterationYellowItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents enableAntiAliasFilter1x1Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents enableAntiAliasFilter2x2Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents enableAntiAliasFilter4x4Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents enableAntiAliasFilter8x8Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents applyOrbitTrapSaltireItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapHorizontalItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapVerticalItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapDiagonal1Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapDiagonal2Item As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Friend access lets any code in the assembly reach these menu items, not just MainForm
    ''' itself.
    ''' </summary>
    Friend WithEvents configurationMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents configurationOptionItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjustSizeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents viewJuliaViewerItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents viewFormulaViewerItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' As a Windows Forms timer, it raises Tick on the UI thread through the message loop. Handlers
    ''' may therefore touch controls directly. A slow handler freezes the window, and ticks never
    ''' run at the same time as each other or as other UI events.
    ''' </summary>
    Friend WithEvents timer As System.Windows.Forms.Timer
    Friend WithEvents adjustARScreenRatioItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjustARSquareItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjustARTelevisionItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjustARPhotoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjustARPanoramicItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjustARCinemaItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fitToFullScreenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sizeAR133Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sizeAR150Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sizeAR177Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sizeOriginalItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents newPhoenixJAItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents newPhoenixJIAItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sizeAR160Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sizeAR100Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bifurcationTypeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents newBifurcationMandelbrotItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents newBifurcationLogisticItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buddhabrotTypeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents newBuddhabrotItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents newAntibuddhabrotItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sizeCustomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents webTipsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents applyOrbitTrapAlternateItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapToroidItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents downloadAndImportParametersItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents newLyapunovLogisticBifurcationItem As System.Windows.Forms.ToolStripMenuItem
End Class
