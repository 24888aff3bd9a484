''' <summary>
''' Font sizes of the printed headers, by the index GetFontSizeByIndexInPoints takes.
''' </summary>
Public Enum FONT_SIZE
    fsHeader = 1
    fsLegend = 2
    fsCaption = 3
    fs4Index = 4
    fs5Index = 5
    fsSmall = 6
End Enum

''' <summary>
''' How an annotation band is clipped against its curve, in the order frmEditAnnotations lists them.
''' </summary>
Public Enum AnnotationType
    CurveAndAnnotation = 0
    WrapAnnotation = 1
    RectAnnotation = 2
End Enum

''' <summary>
''' The curve attribute PlotFreq: how often a curve's value is written on the log.
''' </summary>
Public Enum AnnotationFrequency
    EveryInch = 1
    EveryNInches = 2
    Every5Inches = 5
    Every10Inches = 10
End Enum

''' <summary>
''' The curve attribute PlotType.
''' </summary>
Public Enum DataPlotType
    Hatch = 1
    Line = 2
End Enum

''' <summary>
''' The log printed: a copy of the tracks, or the ratio plot.
''' </summary>
Public Enum enuLogType
    Narrow = 1
    GPMRatioPlot = 2
End Enum
