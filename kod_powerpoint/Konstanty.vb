''' <summary>
''' Named numbers for Windows ShowWindow modes and for PowerPoint, Office, Excel chart and Word
''' language enumerations. Code that holds the presentation as Object binds late and has no enum
''' types, so it can pass these names instead of bare numbers. The module holds no state and needs
''' no call order. Each group belongs to its own enumeration, and the same number often recurs with
''' unrelated meanings, so a constant fits only the property or argument of its own family.
''' </summary>
Module Konstanty
    ''' <summary>
    ''' ShowWindow command values. Several names share a value: SW_MAXIMIZE and SW_SHOWMAXIMIZED are
    ''' both 3, and SW_NORMAL and SW_SHOWNORMAL are both 1.
    ''' </summary>
    Public Const SW_HIDE As Integer = 0
    ''' <summary>
    ''' SW_MAX equals SW_SHOWDEFAULT, 10.
    ''' </summary>
    Public Const SW_MAX As Integer = 10
    Public Const SW_MAXIMIZE As Integer = 3
    Public Const SW_MINIMIZE As Integer = 6
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_RESTORE As Integer = 9
    Public Const SW_SHOW As Integer = 5
    Public Const SW_SHOWDEFAULT As Integer = 10
    Public Const SW_SHOWMAXIMIZED As Integer = 3
    Public Const SW_SHOWMINIMIZED As Integer = 2
    Public Const SW_SHOWMINNOACTIVE As Integer = 7
    Public Const SW_SHOWNA As Integer = 8
    Public Const SW_SHOWNOACTIVATE As Integer = 4
    Public Const SW_SHOWNORMAL As Integer = 1

    ''' <summary>
    ''' Built-in slide layout numbers are not consecutive; blank is 12, so a layout cannot be found
    ''' by counting from title.
    ''' </summary>
    Public Const ppLayoutTitle As Integer = 1
    Public Const ppLayoutBlank As Integer = 12
    Public Const ppLayoutText As Integer = 2
    Public Const ppLayoutTwoColumnText As Integer = 3
    Public Const ppLayoutTable As Integer = 4
    Public Const ppLayoutChart As Integer = 8

    ''' <summary>
    ''' msoTextEffect1 is 0, so each numbered text effect preset sits one below its suffix, as
    ''' msoTextEffect18 = 17 further down also shows.
    ''' </summary>
    Public Const msoTextEffect As Integer = 15
    Public Const msoTextEffect1 As Integer = 0
    ''' <summary>
    ''' msoTrue is -1, the same as CInt(True) in Visual Basic, so a tri-state read back from Office
    ''' compares equal to a converted Boolean.
    ''' </summary>
    Public Const msoFalse As Integer = 0
    Public Const msoTrue As Integer = -1
    ''' <summary>
    ''' The value -2 recurs below as the Mixed member of many enumerations: the value Office reports
    ''' when a property differs across the items or text read.
    ''' </summary>
    Public Const msoTriStateMixed As Integer = -2
    ''' <summary>
    ''' View type codes are not in order; ppViewSlide is 1 while ppViewNormal is 9.
    ''' </summary>
    Public Const ppViewSlideSorter As Integer = 7
    Public Const ppViewNormal As Integer = 9
    Public Const ppViewSlide As Integer = 1
    Public Const ppViewSlideMaster As Integer = 2
    Public Const ppViewTitleMaster As Integer = 8
    Public Const ppViewNotesPage As Integer = 3

    ''' <summary>
    ''' Bullet types; none is 0, and a bullet property read over mixed paragraphs gives -2.
    ''' </summary>
    Public Const ppBulletNone As Integer = 0
    Public Const ppBulletUnnumbered As Integer = 1
    Public Const ppBulletNumbered As Integer = 2
    Public Const ppBulletMixed As Integer = -2
    Public Const ppBulletPicture As Integer = 3

    ''' <summary>
    ''' Legacy entry effect codes, where related directions are adjacent: fly from left, top and
    ''' right are 3329, 3330 and 3331.
    ''' </summary>
    Public Const ppEffectSpiral As Integer = 3357
    Public Const ppEffectZoomIn As Integer = 3345
    Public Const ppEffectFlyFromTop As Integer = 3330
    Public Const ppEffectFlyFromLeft As Integer = 3329
    Public Const ppEffectFlyFromRight As Integer = 3331
    Public Const ppEffectDissolve As Integer = 1537
    Public Const ppEffectWipeUp As Integer = 2818
    Public Const ppEffectNone As Integer = 0
    Public Const ppEffectMixed As Integer = -2
    Public Const ppEffectCoverRight As Integer = 1283
    Public Const ppEffectFade As Integer = 1793
    Public Const ppEffectCheckerboardAcross As Integer = 1025
    Public Const ppEffectCoverDown As Integer = 1284

    ''' <summary>
    ''' Text build levels for the legacy animation settings; all levels is 16 here, but
    ''' msoAnimateTextByAllLevels below is 1.
    ''' </summary>
    Public Const ppAnimateByAllLevels As Integer = 16
    Public Const ppAnimateByFirstLevel As Integer = 1
    Public Const ppAnimateBySecondLevel As Integer = 2

    ''' <summary>
    ''' ppAfterEffectNothing and ppAnimateByParagraph are both 0 but set different properties.
    ''' </summary>
    Public Const ppAfterEffectNothing As Integer = 0
    Public Const ppAnimateByParagraph As Integer = 0
    ''' <summary>
    ''' Here word is 1 and character is 2, the reverse of the msoAnimTextUnitEffect values below, so
    ''' the two families cannot be swapped.
    ''' </summary>
    Public Const ppAnimateByCharacter As Integer = 2
    Public Const ppAnimateByWord As Integer = 1

    Public Const ppSoundNone As Integer = 0

    ''' <summary>
    ''' Paragraph alignment codes run from left 1 to distribute 5.
    ''' </summary>
    Public Const ppAlignCenter As Integer = 2
    Public Const ppAlignDistribute As Integer = 5
    Public Const ppAlignJustify As Integer = 4
    Public Const ppAlignLeft As Integer = 1
    Public Const ppAlignmentMixed As Integer = -2
    Public Const ppAlignRight As Integer = 3
    ''' <summary>
    ''' Shape type codes as read from a shape's Type. msoTable is 19, the same number as
    ''' msoShapeNoSymbol, which is an AutoShape kind from another enumeration.
    ''' </summary>
    Public Const msoPicture As Integer = 13
    Public Const msoTextBox As Integer = 17
    Public Const msoAutoShape As Integer = 1
    Public Const msoGroup As Integer = 6
    Public Const msoPlaceholder As Integer = 14
    Public Const msoTable As Integer = 19
    Public Const msoEmbeddedOLEObject As Integer = 7
    Public Const msoComment As Integer = 4
    Public Const msoShapeNoSymbol As Integer = 19
    Public Const msoShapeRectangle As Integer = 1
    Public Const msoShapeOval As Integer = 9

    Public Const msoTextOrientationHorizontal As Integer = 1

    ''' <summary>
    ''' Gradient color types come first, then, from msoGradientDiagonalUp, gradient styles;
    ''' msoGradientHorizontal and msoGradientOneColor are both 1 in separate enumerations.
    ''' </summary>
    Public Const msoGradientOneColor As Integer = 1
    Public Const msoGradientTwoColors As Integer = 2
    Public Const msoGradientPresetColors As Integer = 3
    Public Const msoGradientColorMixed As Integer = -2
    Public Const msoGradientDiagonalUp As Integer = 3
    Public Const msoGradientDiagonalDown As Integer = 4
    Public Const msoGradientFromCorner As Integer = 5
    Public Const msoGradientFromCenter As Integer = 7
    Public Const msoGradientFromTitle As Integer = 6
    Public Const msoGradientHorizontal As Integer = 1
    Public Const msoGradientVertical As Integer = 2
    Public Const msoGradientMixed As Integer = -2

    Public Const msoShadow6 As Integer = 6
    Public Const msoShadowMixed As Integer = -2

    Public Const msoConnectorStraight As Integer = 1

    ''' <summary>
    ''' Arrowhead styles start at 1 for none, not 0.
    ''' </summary>
    Public Const msoArrowheadNone As Integer = 1
    Public Const msoArrowheadTriangle As Integer = 2
    Public Const msoArrowheadOpen As Integer = 3

    ''' <summary>
    ''' Color scheme slot indexes run from 1 to 8.
    ''' </summary>
    Public Const ppBackground As Integer = 1
    Public Const ppForeground As Integer = 2
    Public Const ppShadow As Integer = 3
    Public Const ppTitle As Integer = 4
    Public Const ppFill As Integer = 5
    Public Const ppAccent1 As Integer = 6
    Public Const ppAccent2 As Integer = 7
    Public Const ppAccent3 As Integer = 8

    ''' <summary>
    ''' Button states follow the same 0 and -1 convention as msoFalse and msoTrue, with -2 for
    ''' mixed.
    ''' </summary>
    Public Const msoButtonUp As Integer = 0
    Public Const msoButtonDown As Integer = -1
    Public Const msoButtonMixed As Integer = -2

    ''' <summary>
    ''' Table border sides are numbered 1 to 6, with the two diagonals last.
    ''' </summary>
    Public Const ppBorderTop As Integer = 1
    Public Const ppBorderLeft As Integer = 2
    Public Const ppBorderBottom As Integer = 3
    Public Const ppBorderRight As Integer = 4
    Public Const ppBorderDiagonalDown As Integer = 5
    Public Const ppBorderDiagonalUp As Integer = 6

    Public Const msoLineSolid As Integer = 1

    Public Const ppAnimateByCategoryElements As Integer = 4
    Public Const ppAnimateByCategory As Integer = 2

    ''' <summary>
    ''' Excel chart constants for charts in slides. xlDataLabelsShowNone, xlLineStyleNone and
    ''' xlColorIndexNone all share -4142.
    ''' </summary>
    Public Const xl3DPie As Integer = -4102

    Public Const xlDataLabelsShowNone As Integer = -4142
    Public Const xlDataLabelsShowValue As Integer = 2
    Public Const xlDataLabelsShowPercent As Integer = 3
    Public Const xlDataLabelsShowLabel As Integer = 4
    Public Const xlDataLabelsShowLabelAndPercent As Integer = 5

    Public Const xlContinuous As Integer = 1
    Public Const xlLineStyleNone As Integer = -4142

    Public Const xlColorIndexNone As Integer = -4142
    Public Const xlColorIndexAutomatic As Integer = -4105

    ''' <summary>
    ''' Action settings: the mouse click trigger, action button shapes and the action each one runs.
    ''' </summary>
    Public Const ppMouseClick As Integer = 1

    Public Const msoShapeActionButtonHome As Integer = 126
    Public Const msoShapeActionButtonForwardorNext As Integer = 130
    Public Const msoShapeActionButtonBackorPrevious As Integer = 129
    Public Const msoShapeActionButtonCustom As Integer = 125

    Public Const ppActionFirstSlide As Integer = 3
    Public Const ppActionNextSlide As Integer = 1
    Public Const ppActionPreviousSlide As Integer = 2
    Public Const ppActionEndShow As Integer = 6
    Public Const ppActionHyperlink As Integer = 7
    Public Const ppActionNone As Integer = 0

    ''' <summary>
    ''' Slide show types and advance modes. ppAdvanceOnClick and ppSlideShowManualAdvance are both
    ''' 1, but they belong to different enumerations.
    ''' </summary>
    Public Const ppShowTypeWindow As Integer = 2
    Public Const ppShowTypeSpeaker As Integer = 1
    Public Const ppShowTypeKiosk As Integer = 3

    Public Const ppAdvanceOnTime As Integer = 2
    Public Const ppAdvanceOnClick As Integer = 1

    ''' <summary>
    ''' Slide show states. ppSlideShowPointerPen is a pointer type, so it matches ppSlideShowPaused
    ''' only by number.
    ''' </summary>
    Public Const ppSlideShowBlackScreen As Integer = 3
    Public Const ppSlideShowDone As Integer = 5
    Public Const ppSlideShowPaused As Integer = 2
    Public Const ppSlideShowRunning As Integer = 1
    Public Const ppSlideShowWhiteScreen As Integer = 4
    Public Const ppSlideShowPointerPen As Integer = 2

    ''' <summary>
    ''' SaveAs file format codes; others appear further down, such as Open XML show 28 and PDF 32.
    ''' </summary>
    Public Const ppSaveAsShow As Integer = 7
    Public Const ppSaveAsHTML As Integer = 12

    ''' <summary>
    ''' Print range, output type and color mode; the first two are both 1 in separate enumerations.
    ''' </summary>
    Public Const ppPrintAll As Integer = 1
    Public Const ppPrintOutputSlides As Integer = 1
    Public Const ppPrintBlackAndWhite As Integer = 2

    ''' <summary>
    ''' Z-order command, VBA project state and vertical text anchors.
    ''' </summary>
    Public Const msoSendToBack As Integer = 1
    Public Const msoHTMLProjectStateDocumentProjectUnlocked As Integer = 3
    Public Const msoAnchorMiddle As Integer = 3
    Public Const msoAnchorTop As Integer = 1
    Public Const msoAnchorBottom As Integer = 4
    Public Const ppShowAll As Integer = 1
    Public Const ppSlideShowManualAdvance As Integer = 1
    Public Const ppSlideShowUseSlideTimings As Integer = 2
    Public Const msoShapeStripedRightArrow As Integer = 49
    Public Const ppEffectWipeDown As Integer = 2820

    ''' <summary>
    ''' Effect types for the timeline animation model. They do not match the ppEffect codes above:
    ''' fade is 10 here but 1793 there.
    ''' </summary>
    Public Const msoAnimEffectExpand As Integer = 50
    Public Const msoAnimEffectFadedZoom As Integer = 48
    Public Const msoAnimEffectFly As Integer = 2
    Public Const msoAnimEffectDissolve As Integer = 9
    Public Const msoAnimEffectCheckerboard As Integer = 5
    Public Const msoAnimEffectZoom As Integer = 23
    Public Const msoAnimEffectWipe As Integer = 22
    Public Const msoAnimEffectPathBounceRight As Integer = 139
    Public Const msoAnimEffectPinwheel As Integer = 33
    Public Const msoAnimEffectFade As Integer = 10
    Public Const msoAnimEffectGrowAndTurn As Integer = 31
    Public Const msoAnimEffectPathTurnDown As Integer = 135
    Public Const msoAnimEffectAppear As Integer = 1
    Public Const msoAnimEffectDescend As Integer = 42

    ''' <summary>
    ''' Timeline effect directions, not in order; up is 1, right 2, down 3, left 4.
    ''' </summary>
    Public Const msoAnimDirectionUp As Integer = 1
    Public Const msoAnimDirectionLeft As Integer = 4
    Public Const msoAnimDirectionRight As Integer = 2
    Public Const msoAnimDirectionHorizontal As Integer = 16
    Public Const msoAnimDirectionIn As Integer = 19
    Public Const msoAnimDirectionDown As Integer = 3
    Public Const msoAnimDirectionOut As Integer = 20

    ''' <summary>
    ''' Timeline text levels, where first level is 2 here but ppAnimateByFirstLevel is 1.
    ''' </summary>
    Public Const msoAnimateTextByAllLevels As Integer = 1
    Public Const msoAnimateTextByFirstLevel As Integer = 2
    Public Const msoAnimateTextBySecondLevel As Integer = 3

    Public Const msoAnimTextUnitEffectByParagraph As Integer = 0
    Public Const msoAnimTextUnitEffectByCharacter As Integer = 1
    Public Const msoAnimTextUnitEffectByWord As Integer = 2

    ''' <summary>
    ''' Chart build modes differ by family: by series is 10 in the timeline model but 1 as
    ''' ppAnimateBySeries.
    ''' </summary>
    Public Const msoAnimateChartBySeries As Integer = 10
    Public Const msoAnimateChartByCategory As Integer = 8
    Public Const msoAnimateChartAllAtOnce As Integer = 7
    Public Const ppAnimateBySeries As Integer = 1
    Public Const ppAnimateChartAllAtOnce As Integer = 5

    ''' <summary>
    ''' Effect timing triggers; on page click, value 1, is declared further down.
    ''' </summary>
    Public Const msoAnimTriggerAfterPrevious As Integer = 3
    Public Const msoAnimTriggerWithPrevious As Integer = 2

    ''' <summary>
    ''' Transition speeds plus two further legacy effect codes.
    ''' </summary>
    Public Const ppTransitionSpeedFast As Integer = 3
    Public Const ppTransitionSpeedMedium As Integer = 2

    Public Const ppEffectCoverLeft As Integer = 1281
    Public Const ppEffectFadeSmoothly As Integer = 3849

    ''' <summary>
    ''' msoLanguageIDUI selects the user interface language. The wd values are Windows locale IDs:
    ''' 1029 Czech, 1033 US English, 1051 Slovak.
    ''' </summary>
    Public Const msoLanguageIDUI As Integer = 2
    Public Const wdCzech As Integer = 1029
    Public Const wdEnglishUS As Integer = 1033
    Public Const ppSaveAsOpenXMLShow As Integer = 28
    Public Const msoTextEffectMixed As Integer = -2
    ''' <summary>
    ''' Later additions in no grouping: object layouts, rounded rectangle, 3D camera, bevel, style
    ''' and reflection presets, more views and text effects.
    ''' </summary>
    Public Const ppLayoutObject As Integer = 16
    Public Const ppLayoutTwoObjects As Integer = 29
    Public Const msoShapeRoundedRectangle As Integer = 5
    Public Const msoCameraPerspectiveLeft As Integer = 49
    Public Const msoBevelCircle As Integer = 3
    Public Const msoBevelCoolSlant As Integer = 9
    Public Const msoTextEffect18 As Integer = 17
    Public Const msoShapeStylePreset36 As Integer = 36
    Public Const ppViewOutline As Integer = 6
    Public Const ppViewThumbnails As Integer = 11
    Public Const msoTextEffect23 As Integer = 22
    Public Const msoTextEffect24 As Integer = 23
    Public Const ppLayoutTitleOnly As Integer = 11
    ''' <summary>
    ''' Placeholder types as read from a placeholder's format. Title is 1 and centered title is 3,
    ''' so a title check needs both.
    ''' </summary>
    Public Const ppPlaceholderTitle As Integer = 1
    Public Const ppPlaceholderBody As Integer = 2
    Public Const ppPlaceholderCenterTitle As Integer = 3
    Public Const ppPlaceholderSlideNumber As Integer = 13
    Public Const ppPlaceholderFooter As Integer = 15
    Public Const ppPlaceholderDate As Integer = 16
    Public Const ppPlaceholderObject As Integer = 7
    Public Const ppPlaceholderPicture As Integer = 18
    Public Const msoReflectionType3 As Integer = 3
    Public Const wdSlovak As Integer = 1051
    Public Const msoAnimTriggerOnPageClick As Integer = 1

    ''' <summary>
    ''' PDF save format, on-screen slide size and one more text effect, which keeps the
    ''' one-below-suffix pattern at 39.
    ''' </summary>
    Public Const ppSaveAsPDF As Integer = 32
    Public Const msoTextEffect35 As Integer = 34
    Public Const ppSlideSizeOnScreen As Integer = 1
    Public Const msoTextEffect40 As Integer = 39
End Module
