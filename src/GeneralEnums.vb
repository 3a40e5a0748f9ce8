' Three integer enumerations are declared at file level, outside any Namespace block. SubHint
' gives a fixed code to each change its member names describe, grouped by name prefix into numeric
' bands from 1000 for object changes up to 3112 for sheet changes, plus one outlier at 10000.
' TransientEventOperatorEnum holds three operator codes and TransientEventType two event kinds,
' both numbered from 0. The types hold no state and do not refer to each other, and every member
' carries an explicit value, so the numbers stay fixed when members are added or reordered.
#Region " Transient Analysis Supporting Enumerators "
''' <summary>
''' Every member has an explicit value, so list order does not matter, and several members are out
''' of numeric order. No member is 0, so a SubHint field left at its default holds an unnamed value,
''' and Enum.IsDefined returns False for it.
''' </summary>
Friend Enum SubHint
    ''' <summary>
    ''' Object changes take 1000 to 1041. Numbers in this band with no member, such as 1002 or 1018
    ''' to 1040, still convert to SubHint without error but have no name.
    ''' </summary>
    GoObjectRepaintAll = 1000%
    GoObjectChangedBounds = 1001%
    GoObjectChangedVisible = 1003%
    GoObjectChangedSelectable = 1004%
    GoObjectChangedMovable = 1005%
    GoObjectChangedCopyable = 1006%
    GoObjectChangedResizable = 1007%
    GoObjectChangedReshapable = 1008%
    GoObjectChangedDeletable = 1009%
    GoObjectChangedEditable = 1010%
    GoObjectChangedAutoRescales = 1011%
    GoObjectChangedResizesRealtime = 1012%
    GoObjectChangedShadowed = 1013%
    GoObjectChangedAddedObserver = 1014%
    GoObjectChangedRemovedObserver = 1015%
    GoObjectChangedDragsNode = 1016%
    GoObjectChangedPrintable = 1017%
    GoObjectChangedInitializing = 1041%
    ''' <summary>
    ''' It is declared among the object changes but valued at 10000, the largest number in the enum
    ''' and far above the top band at 3112. Because the underlying type is Integer, ordering checks
    ''' against it compare these numbers, not positions in the list.
    ''' </summary>
    GoObjectLastChangedHint = 10000%
    ''' <summary>
    ''' Group changes take 1051 to 1057. Each later prefix opens its own band of 50 or 100 numbers
    ''' in the same way, such as 1101 for shapes and 1151 for drawings.
    ''' </summary>
    GoGroupGoGroupInsertedObject = 1051%
    GoGroupRemovedObject = 1052%
    GoGroupChangedZOrder = 1053%
    GoGroupReplacedObject = 1054%
    GoGroupChangedPickableBackground = 1055%
    GoGroupAddedChildName = 1056%
    GoGroupRemovedChildName = 1057%
    GoShapeChangedPen = 1101%
    GoShapeChangedBrush = 1102%
    GoDrawingAddedPoint = 1151%
    GoDrawingRemovedPoint = 1152%
    GoDrawingModifiedPoint = 1153%
    GoDrawingChangedData = 1154%
    GoDrawingChangedFillMode = 1155%
    GoDrawingChangedAngle = 1156%
    GoDrawingChangedUnrotatedBounds = 1160%
    GoDrawingChangedSmoothCurves = 1161%
    GoDrawingChangedSameEndPoints = 1162%
    GoDrawingChangedShowsBoundingHandle = 1163%
    GoDrawingChangedReshapablePoints = 1164%
    GoDrawingChangedReshapableRectangle = 1165%
    GoDrawingChangedPickMargin = 1166%
    GoDrawingChangedFigure = 1167%
    ''' <summary>
    ''' Stroke changes use the 1200s: points and style at 1201 to 1206, highlighting at 1236 to
    ''' 1238, then the two arrow ends in parallel runs.
    ''' </summary>
    GoStrokeAddedPoint = 1201%
    GoStrokeRemovedPoint = 1202%
    GoStrokeModifiedPoint = 1203%
    GoStrokeChangedAllPoints = 1204%
    GoStrokeChangedStyle = 1205%
    GoStrokeChangedCurviness = 1206%
    GoStrokeChangedHighlightPen = 1236%
    GoStrokeChangedHighlight = 1237%
    GoStrokeChangedHighlightWhenSelected = 1238%
    GoStrokeChangedToArrowHead = 1250%
    GoStrokeChangedToArrowLength = 1251%
    GoStrokeChangedToArrowShaftLength = 1252%
    GoStrokeChangedToArrowWidth = 1253%
    GoStrokeChangedToArrowFilled = 1254%
    GoStrokeChangedToArrowStyle = 1255%
    ''' <summary>
    ''' Each from-end arrow code is exactly 10 above its to-end twin, with the suffixes in the same
    ''' order: FromArrowWidth 1263 is ToArrowWidth 1253 plus 10, and FromArrowStyle 1265 is
    ''' ToArrowStyle 1255 plus 10.
    ''' </summary>
    GoStrokeChangedFromArrowHead = 1260%
    GoStrokeChangedFromArrowLength = 1261%
    GoStrokeChangedFromArrowShaftLength = 1262%
    GoStrokeChangedFromArrowWidth = 1263%
    GoStrokeChangedFromArrowFilled = 1264%
    GoStrokeChangedFromArrowStyle = 1265%
    GoLinkChangedLinkUserFlags = 1300%
    GoLinkChangedLinkUserObject = 1301%
    GoLinkChangedFromPort = 1302%
    GoLinkChangedToPort = 1303%
    GoLinkChangedOrthogonal = 1304%
    GoLinkChangedRelinkable = 1305%
    GoLinkChangedAbstractLink = 1306%
    GoLinkChangedAvoidsNodes = 1307%
    GoLinkChangedPartID = 1309%
    GoLinkChangedAdjustingStyle = 1310%
    GoLinkChangedToolTipText = 1311%
    GoLinkChangedDraggableOrthogonalSegments = 1312%
    ''' <summary>
    ''' These are set to 1311 and 1312, the same values as GoLinkChangedToolTipText and
    ''' GoLinkChangedDraggableOrthogonalSegments, so each pair is a single SubHint value.
    ''' Comparisons treat the two names as equal, a Select Case over them runs the first matching
    ''' case, and converting the number back to a name may return either one.
    ''' </summary>
    GoLabeledLinkChangedLink = 1311%
    GoLabeledLinkChangedFromLabel = 1312%
    GoLabeledLinkChangedMidLabel = 1313%
    GoLabeledLinkChangedToLabel = 1314%
    GoLabeledLinkChangedFromLabelCentered = 1315%
    GoLabeledLinkChangedMidLabelCentered = 1316%
    GoLabeledLinkChangedToLabelCentered = 1317%
    ''' <summary>
    ''' Polygon and the other shape figures share the 1400s in sub-ranges of about ten: polygon at
    ''' 1401 to 1414, rounded rectangle at 1421, triangle at 1431, hexagon at 1442, pie at 1451,
    ''' trapezoid at 1460, parallelogram at 1466, octagon at 1469, cylinder at 1481 and cube at
    ''' 1491.
    ''' </summary>
    GoPolygonAddedPoint = 1401%
    GoPolygonRemovedPoint = 1402%
    GoPolygonModifiedPoint = 1403%
    GoPolygonChangedAllPoints = 1412%
    GoPolygonChangedStyle = 1414%
    GoRoundedRectangleChangedCorner = 1421%
    GoRoundedRectangleChangedRoundedCornerSpots = 1422%
    GoTriangleChangedPointA = 1431%
    GoTriangleChangedPointB = 1432%
    GoTriangleChangedPointC = 1433%
    GoTriangleChangedAllPoints = 1434%
    GoHexagonChangedDistanceLeft = 1442%
    GoHexagonChangedDistanceRight = 1443%
    GoHexagonChangedDistanceTop = 1444%
    GoHexagonChangedDistanceBottom = 1445%
    GoHexagonChangedOrientation = 1446%
    GoHexagonChangedReshapeBehavior = 1447%
    GoHexagonChangedReshapableCorner = 1448%
    GoHexagonChangedKeepsLengthwiseSymmetry = 1449%
    GoHexagonChangedKeepsCrosswiseSymmetry = 1450%
    GoPieChangedStartAngle = 1451%
    GoPieChangedSweepAngle = 1452%
    GoPieChangedResizableStartAngle = 1453%
    GoPieChangedResizableEndAngle = 1454%
    GoTrapezoidChangedPointA = 1460%
    GoTrapezoidChangedPointB = 1461%
    GoTrapezoidChangedPointC = 1462%
    GoTrapezoidChangedPointD = 1463%
    GoTrapezoidChangedAllPoints = 1464%
    GoTrapezoidChangedOrientation = 1465%
    GoParallelogramChangedSkew = 1466%
    GoParallelogramChangedReshapableSkew = 1467%
    GoParallelogramChangedDirection = 1468%
    GoOctagonChangedCorner = 1469%
    GoOctagonChangedReshapableCorner = 1470%
    GoCylinderChangedMinorRadius = 1481%
    GoCylinderChangedOrientation = 1482%
    GoCylinderChangedPerspective = 1483%
    GoCylinderChangedResizableRadius = 1484%
    GoCubeChangedDepth = 1491%
    GoCubeChangedPerspective = 1492%
    GoCubeChangedReshapableDepth = 1493%
    ''' <summary>
    ''' Text changes span 1501 to 1532 but leave 1513, 1514, 1517 and 1519 unused, so there are
    ''' fewer members than numbers in the span.
    ''' </summary>
    GoTextChangedText = 1501%
    GoTextChangedFamilyName = 1502%
    GoTextChangedFontSize = 1503%
    GoTextChangedAlignment = 1504%
    GoTextChangedTextColor = 1505%
    GoTextChangedBackgroundColor = 1506%
    GoTextChangedTransparentBackground = 1507%
    GoTextChangedBold = 1508%
    GoTextChangedItalic = 1509%
    GoTextChangedUnderline = 1510%
    GoTextChangedStrikeThrough = 1511%
    GoTextChangedMultiline = 1512%
    GoTextChangedBackgroundOpaqueWhenSelected = 1515%
    GoTextChangedClipping = 1516%
    GoTextChangedAutoResizes = 1518%
    GoTextChangedWrapping = 1520%
    GoTextChangedWrappingWidth = 1521%
    GoTextChangedGdiCharSet = 1522%
    GoTextChangedEditorStyle = 1523%
    GoTextChangedMinimum = 1524%
    GoTextChangedMaximum = 1525%
    GoTextChangedDropDownList = 1526%
    GoTextChangedChoices = 1527%
    GoTextChangedRightToLeft = 1528%
    GoTextChangedRightToLeftFromView = 1529%
    GoTextChangedBordered = 1530%
    GoTextChangedStringTrimming = 1531%
    GoTextChangedEditableWhenSelected = 1532%
    GoImageChangedImage = 1601%
    GoImageChangedResourceManager = 1602%
    GoImageChangedName = 1603%
    GoImageChangedAlignment = 1604%
    GoImageChangedAutoResizes = 1605%
    GoImageChangedImageList = 1606%
    GoImageChangedIndex = 1607%
    GoImageChangedThrowsExceptions = 1608%
    GoImageChangedNameIsUri = 1609%
    ''' <summary>
    ''' Port changes start at 1700 rather than 1701, as links at 1300 and nodes at 2000 also do, and
    ''' run without gaps to 1715.
    ''' </summary>
    GoPortChangedPortUserFlags = 1700%
    GoPortChangedPortUserObject = 1701%
    GoPortChangedStyle = 1702%
    GoPortChangedObject = 1703%
    GoPortChangedValidFrom = 1704%
    GoPortChangedValidTo = 1705%
    GoPortChangedValidSelfNode = 1706%
    GoPortChangedFromSpot = 1707%
    GoPortChangedToSpot = 1708%
    GoPortChangedAddedLink = 1709%
    GoPortChangedRemovedLink = 1710%
    GoPortChangedValidDuplicateLinks = 1711%
    GoPortChangedEndSegmentLength = 1712%
    GoPortChangedPartID = 1713%
    GoPortChangedClearsLinksWhenRemoved = 1714%
    GoPortChangedValidSingleLink = 1715%
    ''' <summary>
    ''' Grid changes run from 1801 to 1821, with 1813 unused.
    ''' </summary>
    GoGridChangedStyle = 1801%
    GoGridChangedOrigin = 1802%
    GoGridChangedOriginRelative = 1803%
    GoGridChangedCellSize = 1804%
    GoGridChangedLineColor = 1805%
    GoGridChangedLineWidth = 1806%
    GoGridChangedLineDashStyle = 1807%
    GoGridChangedSnapDrag = 1808%
    GoGridChangedSnapResize = 1809%
    GoGridChangedCellColors = 1810%
    GoGridChangedUnboundedSpots = 1811%
    GoGridChangedSnapDragWhole = 1812%
    GoGridChangedSnapOpaque = 1814%
    GoGridChangedSnapCellSpot = 1815%
    GoGridChangedMajorLineColor = 1816%
    GoGridChangedMajorLineWidth = 1817%
    GoGridChangedMajorLineDashStyle = 1818%
    GoGridChangedMajorLineFrequency = 1819%
    GoGridChangedLineDashPattern = 1820%
    GoGridChangedMajorLineDashPattern = 1821%
    ''' <summary>
    ''' This is the only control code, alone in the 1900s.
    ''' </summary>
    GoControlChangedControlType = 1901%
    ''' <summary>
    ''' Node codes open the 2000s. Each node subtype after it takes its own hundred, from basic
    ''' nodes at 2101 up to multi-text nodes at 3001. Icon nodes, box ports, balloons, general node
    ''' ports, iconic nodes and collapsible handles take sub-ranges about 50 in from the start of a
    ''' neighbour's hundred.
    ''' </summary>
    GoNodeChangedNodeUserFlags = 2000%
    GoNodeChangedNodeUserObject = 2001%
    GoNodeChangedToolTipText = 2002%
    GoNodeChangedPartID = 2004%
    GoNodeIconChangedMinimumIconSize = 2050%
    GoNodeIconChangedMaximumIconSize = 2051%
    GoBasicNodeChangedLabelSpot = 2101%
    GoBasicNodeChangedShape = 2102%
    GoBasicNodeChangedLabel = 2103%
    GoBasicNodeChangedPort = 2104%
    GoBasicNodeChangedMiddleLabelMargin = 2105%
    GoBasicNodeChangedAutoResizes = 2106%
    GoBoxNodeChangedBody = 2201%
    GoBoxNodeChangedPortBorderMargin = 2202%
    GoBoxNodeChangedPort = 2203%
    GoBoxPortChangedLinkPointsSpread = 2211%
    GoBoxPortChangedFromSides = 2212%
    GoBoxPortChangedToSides = 2213%
    GoCommentChangedTopLeftMargin = 2301%
    GoCommentChangedBottomRightMargin = 2302%
    GoCommentChangedPartID = 2303%
    GoCommentChangedBackground = 2304%
    GoCommentChangedLabel = 2305%
    GoBalloonChangedAnchor = 2310%
    GoBalloonChangedBaseWidth = 2312%
    GoBalloonChangedUnanchoredOffset = 2313%
    GoBalloonChangedReanchorable = 2314%
    GoGeneralNodeInsertedPort = 2401%
    GoGeneralNodeRemovedPort = 2402%
    GoGeneralNodeReplacedPort = 2403%
    GoGeneralNodeChangedTopLabel = 2404%
    GoGeneralNodeChangedBottomLabel = 2405%
    GoGeneralNodeChangedIcon = 2406%
    GoGeneralNodeChangedOrientation = 2407%
    GoGeneralNodeChangedFromEndSegmentLengthStep = 2408%
    GoGeneralNodeChangedToEndSegmentLengthStep = 2409%
    GoGeneralNodeChangedLeftPortsAlignment = 2410%
    GoGeneralNodeChangedRightPortsAlignment = 2411%
    GoGeneralNodeChangedLeftPortsLabelSpacing = 2412%
    GoGeneralNodeChangedRightPortsLabelSpacing = 2413%
    GoGeneralNodeChangedLeftPortLabelsInside = 2414%
    GoGeneralNodeChangedRightPortLabelsInside = 2415%
    GoGeneralNodePortChangedName = 2430%
    GoGeneralNodePortChangedLabel = 2431%
    GoGeneralNodePortChangedSideIndex = 2432%
    GoGeneralNodePortChangedLeftSide = 2433%
    GoListGroupChangedSpacing = 2501%
    GoListGroupChangedAlignment = 2502%
    GoListGroupChangedLinePen = 2503%
    GoListGroupChangedBorderPen = 2504%
    GoListGroupChangedBrush = 2505%
    GoListGroupChangedCorner = 2506%
    GoListGroupChangedTopLeftMargin = 2507%
    GoListGroupChangedBottomRightMargin = 2508%
    GoListGroupChangedOrientation = 2509%
    GoListGroupChangedTopIndex = 2510%
    GoListGroupChangedMinimumItemSize = 2511%
    GoSimpleNodeChangedText = 2601%
    GoSimpleNodeChangedIcon = 2602%
    GoSimpleNodeChangedLabel = 2603%
    GoSimpleNodeChangedInPort = 2604%
    GoSimpleNodeChangedOutPort = 2605%
    GoSimpleNodeChangedOrientation = 2606%
    GoIconicNodeChangedDraggableLabel = 2651%
    GoIconicNodeChangedIcon = 2652%
    GoIconicNodeChangedLabel = 2653%
    GoIconicNodeChangedPort = 2654%
    GoIconicNodeChangedLabelOffset = 2655%
    ''' <summary>
    ''' Subgraph changes run from 2702 to 2722, with 2701 and 2709 unused.
    ''' </summary>
    GoSubGraphChangedLabel = 2702%
    GoSubGraphChangedCollapsible = 2703%
    GoSubGraphChangedBackgroundColor = 2704%
    GoSubGraphChangedOpacity = 2705%
    GoSubGraphChangedLabelSpot = 2706%
    GoSubGraphChangedTopLeftMargin = 2707%
    GoSubGraphChangedBorderPen = 2708%
    GoSubGraphChangedCorner = 2710%
    GoSubGraphChangedPort = 2711%
    GoSubGraphChangedBottomRightMargin = 2712%
    GoSubGraphChangedCollapsedTopLeftMargin = 2713%
    GoSubGraphChangedCollapsedBottomRightMargin = 2714%
    GoSubGraphChangedCollapsedCorner = 2715%
    GoSubGraphChangedCollapsedLabelSpot = 2716%
    GoSubGraphChangedCollapsedObject = 2717%
    GoSubGraphChangedState = 2718%
    GoSubGraphChangedSavedBounds = 2719%
    GoSubGraphChangedSavedPaths = 2720%
    GoSubGraphChangedWasExpanded = 2721%
    GoSubGraphChangedExpandedResizable = 2722%
    GoTextNodeChangedLabel = 2801%
    GoTextNodeChangedBackground = 2802%
    GoTextNodeChangedTopPort = 2803%
    GoTextNodeChangedRightPort = 2804%
    GoTextNodeChangedBottomPort = 2805%
    GoTextNodeChangedLeftPort = 2806%
    GoTextNodeChangedTopLeftMargin = 2807%
    GoTextNodeChangedBottomRightMargin = 2808%
    GoTextNodeChangedAutoResizes = 2809%
    GoButtonChangedBackground = 2901%
    GoButtonChangedIcon = 2902%
    GoButtonChangedLabel = 2903%
    GoButtonChangedTopLeftMargin = 2904%
    GoButtonChangedBottomRightMargin = 2905%
    GoButtonChangedActionEnabled = 2906%
    GoButtonChangedAutoRepeating = 2907%
    GoCollapsibleHandleChangedStyle = 2950%
    GoCollapsibleHandleChangedBordered = 2951%
    GoMultiTextNodeInsertedLeftPort = 3001%
    GoMultiTextNodeInsertedRightPort = 3002%
    GoMultiTextNodeRemovedLeftPort = 3003%
    GoMultiTextNodeRemovedRightPort = 3004%
    GoMultiTextNodeReplacedPort = 3005%
    GoMultiTextNodeChangedTopPort = 3006%
    GoMultiTextNodeChangedBottomPort = 3007%
    GoMultiTextNodeChangedItemWidth = 3008%
    GoMultiTextNodeChangedFromEndSegmentLengthStep = 3009%
    GoMultiTextNodeChangedToEndSegmentLengthStep = 3010%
    ''' <summary>
    ''' Sheet changes close the bands: 3101 to 3105 for margins, background spot and margin display,
    ''' then 3110 to 3112.
    ''' </summary>
    GoSheetChangedTopLeftMargin = 3101%
    GoSheetChangedBottomRightMargin = 3102%
    GoSheetChangedBackgroundImageSpot = 3103%
    GoSheetChangedShowsMargins = 3104%
    GoSheetChangedMarginColor = 3105%
    GoSheetChangedPaper = 3110%
    GoSheetChangedBackgroundImage = 3111%
    GoSheetChangedGrid = 3112%
End Enum

#End Region ' Transient Analysis Supporting Enumerators

#Region " Transient Events Allowed Operators Enumerators "

''' <summary>
''' Operator codes with explicit values 0, 1 and 2. A variable of this type left at its default
''' holds opAND, because every enum field starts at 0.
''' </summary>
Friend Enum TransientEventOperatorEnum

    opAND = 0
    opOR = 1
    opNOT = 2

End Enum

#End Region ' Transient Events Allowed Operators Enumerators

#Region " Transient Event Type Enumerators "

''' <summary>
''' Event kinds. Simple is 0, so an unset TransientEventType field reads as Simple, and
''' MultiCondition is the only other named value.
''' </summary>
Friend Enum TransientEventType
    Simple = 0
    MultiCondition = 1

End Enum

#End Region ' Transient Event Type Enumerators
