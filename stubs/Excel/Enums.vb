' A plain stand-in for Excel (a host program, not rebuilt here): it records what the program writes
' into cells and, when the program shows Excel, writes the sheets out as text (see Application.vb).
' This file holds the Excel and Office enumerations the program names, with Excel's own values.

Namespace Microsoft.Office.Interop.Excel

    Public Enum Constants
        xlAutomatic = -4105
        xlCenter = -4108
        xlLeft = -4131
        xlTop = -4160
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignLeft = -4131
    End Enum

    Public Enum XlVAlign
        xlVAlignCenter = -4108
        xlVAlignTop = -4160
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
    End Enum

    Public Enum XlPaperSize
        xlPaperA4 = 9
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
    End Enum

    Public Enum XlOrientation
        xlUpward = -4171
    End Enum

End Namespace

Namespace Microsoft.Office.Core

    Public Enum MsoAutoShapeType
        msoShapeRectangle = 1
        msoShapeOval = 9
        msoShapeRightArrow = 33
        msoShapeFlowchartProcess = 61
        msoShapeFlowchartAlternateProcess = 62
        msoShapeFlowchartDecision = 63
        msoShapeFlowchartDocument = 67
        msoShapeFlowchartPreparation = 70
        msoShapeFlowchartManualOperation = 72
        msoShapeFlowchartMerge = 82
        msoShapeFlowchartDelay = 84
    End Enum

    Public Enum MsoConnectorType
        msoConnectorStraight = 1
    End Enum

    Public Enum MsoArrowheadStyle
        msoArrowheadNone = 1
        msoArrowheadTriangle = 2
    End Enum

End Namespace
