<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Friend WithEvents _newMandelbrotIItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Every field declared WithEvents is backed by a property. Assigning an item to it attaches
    ''' each method that names this field in a Handles clause, and assigning another item or Nothing
    ''' first detaches those methods from the previous one. Until an item is assigned, the field
    ''' holds Nothing, and any member access through it throws NullReferenceException.
    ''' </summary>
    Friend WithEvents _newJuliaItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripMenuItem becomes a submenu once items are added to its DropDownItems collection.
    ''' These declarations create no parent-child link, so which items sit under this one depends
    ''' only on what is added to that collection.
    ''' </summary>
    Friend WithEvents _phoenixTypeItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declaration order in this class has no effect on menu order. Items appear in the order they
    ''' are added to an Items or DropDownItems collection, so fields may be declared apart from
    ''' their siblings, as _newJuliaIItem and _newPhoenixJIItem are further down.
    ''' </summary>
    Friend WithEvents _newPhoenixMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newPhoenixMIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newPhoenixJItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _burningShipTypeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newBurningShipMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newBurningShipMIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newBurningShipJItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _irfTypeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNewtonItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newHalleyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newSecantItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newHouseholderItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newSchroderItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newSteffensenItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Being Friend, these fields can be read and reassigned by any code in the same assembly.
    ''' Assigning a new item through a field moves the Handles-clause wiring to that item, but it
    ''' does not put the item into any menu or take the old one out.
    ''' </summary>
    Friend WithEvents _novaTypeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMNItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMNIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaJNItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMHItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMHIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaJHItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMHOItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMHOIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaJHOItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMSCItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaMSCIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaJSCItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newJuliaIItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator is a ToolStripItem like the menu items, so it takes a slot in its
    ''' parent's item collection. Code that finds items by position must count it: with item A, a
    ''' separator and item B in that order, B is at index 2, not 1.
    ''' </summary>
    Friend WithEvents _separator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _newPhoenixJIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newBurningShipJIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNewtonIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newHalleyIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newSecantIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newHouseholderIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newSchroderIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newSteffensenIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator21 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' These four Nova items are declared after the twelve Nova items above, which makes sixteen
    ''' Nova fields in all. The split changes neither their wiring nor their place in any menu.
    ''' </summary>
    Friend WithEvents _newNovaJNIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaJHIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaJHOIItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newNovaJSCIItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStripMenuItem does not make siblings mutually exclusive. Setting Checked on one item
    ''' leaves the others as they were, and with CheckOnClick each item toggles on its own. Any
    ''' one-of-many choice among the rotation items that follow must be kept by code that clears the
    ''' rest.
    ''' </summary>
    Friend WithEvents _rotateItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate000Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate045Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate090Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate135Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate180Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate225Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate270Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotate315Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotateCustomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _renamePointItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _importPatternsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _applyOrbitTrapCircleItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapCrossItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapSquareItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapEscapeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapPatternItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _applyOrbitTrapCustomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deletePatternItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The last-iteration colour items form the largest run of siblings here, with eleven in all: a
    ''' palette item, a black item, eight named colours from gray to yellow, and a custom item. The
    ''' control stores each item's Checked state separately, so keeping a single one checked falls
    ''' to code.
    ''' </summary>
    Friend WithEvents _colorLastIterationPaletteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _colorLastIterationBlackItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _colorLastIterationCustomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationGrayItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationWhiteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationRedItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationGreenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationBlueItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationCyanItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationMagentaItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorLastIterationYellowItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator30 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The side doubles at each step, so the cell count grows fourfold: 1x1 is 1 cell, 2x2 is 4,
    ''' 4x4 is 16 and 8x8 is 64.
    ''' </summary>
    Friend WithEvents _enableAntiAliasFilter1x1Item As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' As with the other groups, each anti-alias item keeps its own Checked state. Nothing in the
    ''' control stops two of the four sizes from showing a check at the same time.
    ''' </summary>
    Friend WithEvents _enableAntiAliasFilter2x2Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enableAntiAliasFilter4x4Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enableAntiAliasFilter8x8Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator31 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This run of orbit-trap items is declared apart from the circle, cross, square, escape and
    ''' pattern items above, and Hypercube and Toroid come later still. The split has no effect on
    ''' where the items appear or how their events are wired.
    ''' </summary>
    Friend WithEvents _applyOrbitTrapSaltireItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapHorizontalItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapVerticalItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapDiagonal1Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapDiagonal2Item As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A top-level entry on a MenuStrip is also a ToolStripMenuItem, so _configurationMenu has the
    ''' same members and the same WithEvents wiring as any item it holds. Only the collection it is
    ''' added to makes it top-level.
    ''' </summary>
    Friend WithEvents _configurationMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _startupSettingsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _adjustSizeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewJuliaViewerItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewFormulaViewerItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread through the message loop, so its
    ''' handler may touch controls directly. A long Tick handler also blocks the window, and a busy
    ''' loop on that thread delays the ticks.
    ''' </summary>
    Friend WithEvents _timer As System.Windows.Forms.Timer
    Friend WithEvents _adjustARScreenRatioItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _adjustARSquareItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _adjustARTelevisionItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _adjustARPhotoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _adjustARPanoramicItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _adjustARCinemaItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _fitToFullScreenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator34 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The _sizeAR items are declared out of numeric order: 133, 150 and 177 come here, 160 and 100
    ''' come further down, and _sizeCustomItem comes later still. Nothing depends on this order,
    ''' because position in a menu comes only from insertion order.
    ''' </summary>
    Friend WithEvents _sizeAR133Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _sizeAR150Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _sizeAR177Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _sizeOriginalItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' _newPhoenixJAItem and _newPhoenixJIAItem are declared far from the other Phoenix items,
    ''' after the size items. Each still gets its own Handles-clause wiring, regardless of where it
    ''' is declared.
    ''' </summary>
    Friend WithEvents _newPhoenixJAItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newPhoenixJIAItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _sizeAR160Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _sizeAR100Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _bifurcationTypeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newBifurcationMandelbrotItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newBifurcationLogisticItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _buddhabrotTypeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newBuddhabrotItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newAntibuddhabrotItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _sizeCustomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _webTipsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _applyOrbitTrapHypercubeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _applyOrbitTrapToroidItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator39 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A Click handler attached through WithEvents runs on the UI thread, called from the message
    ''' loop. Any slow work that such a handler does inline blocks the window, and delays the form's
    ''' timer ticks, until the handler returns.
    ''' </summary>
    Friend WithEvents _downloadAndImportParametersItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _newLyapunovLogisticBifurcationItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newLyapunovMandelbrotBifurcationItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newLyapunovLogisticRandomItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newLyapunovMandelbrotRandomItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The sealed item and the three stamp items are four separate fields. One handler may list
    ''' several of them in a single Handles clause, and its sender argument then tells which item
    ''' raised the event.
    ''' </summary>
    Friend WithEvents _saveImageSealedItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _animationWebTutorialItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _saveImageStampLargeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _saveImageStampMediumItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _saveImageStampSmallItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewSizeItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' If CheckOnClick is set on _snapFormsItem or _snapPerimeterItem, each click flips that item's
    ''' Checked value before the Click handler runs. The handler therefore reads the new state, not
    ''' the old one.
    ''' </summary>
    Friend WithEvents _snapFormsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _publishOnRegisterItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _snapPerimeterItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The separator field names carry numbers but are declared out of sequence, with _separator22
    ''' after _separator36 and _separator42 last. The numbers say nothing about position, which
    ''' comes only from the order of insertion into a collection.
    ''' </summary>
    Friend WithEvents _separator42 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Both fields are FractalForm references and start as Nothing. Closing a modeless child
    ''' disposes it and does not by itself reset these fields, so either may refer to a disposed
    ''' form, whose IsDisposed is then True.
    ''' </summary>
    Friend PreviousDocument As FractalForm 'Instancia de los formularios secundarios que se usarán en la ventana principal
    ''' <summary>
    ''' A String field starts as Nothing, not as a zero-length string. Calling a member on it before
    ''' a file name is set throws NullReferenceException, while Len and String.IsNullOrEmpty accept
    ''' Nothing.
    ''' </summary>
    Friend _currentFileName As String
    ''' <summary>
    ''' Both start False, so the form counts as neither calculating nor ready until code sets them.
    ''' </summary>
    Private _isCalculating As Boolean
    ''' <summary>
    ''' As a plain field it holds Nothing until code assigns it. Making the form an MDI container
    ''' creates its MdiClient among the Controls but does not fill this field.
    ''' </summary>
    Friend _mdiClient As System.Windows.Forms.MdiClient 'Control MDI propietario de todos los formularios hijos
    ''' <summary>
    ''' _selectedPointIndex starts at 0, which is also the first valid index, so until it is
    ''' assigned it reads as the first point. _lastPointName starts as Nothing.
    ''' </summary>
    Private _lastPointName As String, _selectedPointIndex As Integer
End Class
