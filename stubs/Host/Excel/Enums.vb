' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): the enums and constants the add-in names, with Excel's real values.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlAutoFilterOperator
        xlAnd = 1
        xlOr = 2
        xlTop10Items = 3
        xlBottom10Items = 4
        xlTop10Percent = 5
        xlBottom10Percent = 6
        xlFilterValues = 7
        xlFilterCellColor = 8
        xlFilterFontColor = 9
        xlFilterIcon = 10
        xlFilterDynamic = 11
    End Enum

    Public Enum XlBordersIndex
        xlDiagonalDown = 5
        xlDiagonalUp = 6
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlThick = 4
        xlMedium = -4138
    End Enum

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
        xlCalculationSemiautomatic = 2
    End Enum

    Public Enum XlCellType
        xlCellTypeAllFormatConditions = -4172
        xlCellTypeAllValidation = -4174
        xlCellTypeBlanks = 4
        xlCellTypeComments = -4144
        xlCellTypeConstants = 2
        xlCellTypeFormulas = -4123
        xlCellTypeLastCell = 11
        xlCellTypeSameFormatConditions = -4173
        xlCellTypeSameValidation = -4175
        xlCellTypeVisible = 12
    End Enum

    Public Enum XlCommentDisplayMode
        xlNoIndicator = 0
        xlCommentAndIndicator = 1
        xlCommentIndicatorOnly = -1
    End Enum

    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum

    Public Enum XlDeleteShiftDirection
        xlShiftToLeft = -4159
        xlShiftUp = -4162
    End Enum

    Public Enum XlInsertShiftDirection
        xlShiftDown = -4121
        xlShiftToRight = -4161
    End Enum

    Public Enum XlFileFormat
        xlAddIn = 18
        xlCSV = 6
        xlCSVUTF8 = 62
        xlCurrentPlatformText = -4158
        xlExcel8 = 56
        xlExcel12 = 50
        xlHtml = 44
        xlOpenXMLAddIn = 55
        xlOpenXMLWorkbook = 51
        xlOpenXMLWorkbookMacroEnabled = 52
        xlTextPrinter = 36
        xlTextWindows = 20
        xlUnicodeText = 42
        xlWebArchive = 45
        xlWorkbookDefault = 51
        xlWorkbookNormal = -4143
    End Enum

    Public Enum XlFindLookIn
        xlComments = -4144
        xlFormulas = -4123
        xlValues = -4163
    End Enum

    Public Enum XlFixedFormatQuality
        xlQualityStandard = 0
        xlQualityMinimum = 1
    End Enum

    Public Enum XlFixedFormatType
        xlTypePDF = 0
        xlTypeXPS = 1
    End Enum

    Public Enum XlFormatConditionType
        xlCellValue = 1
        xlExpression = 2
        xlColorScale = 3
        xlDatabar = 4
        xlTop10 = 5
        xlIconSets = 6
        xlUniqueValues = 8
        xlTextString = 9
        xlBlanksCondition = 10
        xlTimePeriod = 11
        xlAboveAverageCondition = 12
        xlNoBlanksCondition = 13
        xlErrorsCondition = 16
        xlNoErrorsCondition = 17
    End Enum

    Public Enum XlFormatConditionOperator
        xlBetween = 1
        xlNotBetween = 2
        xlEqual = 3
        xlNotEqual = 4
        xlGreater = 5
        xlLess = 6
        xlGreaterEqual = 7
        xlLessEqual = 8
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignCenterAcrossSelection = 7
        xlHAlignDistributed = -4117
        xlHAlignFill = 5
        xlHAlignGeneral = 1
        xlHAlignJustify = -4130
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Enum XlVAlign
        xlVAlignBottom = -4107
        xlVAlignCenter = -4108
        xlVAlignDistributed = -4117
        xlVAlignJustify = -4130
        xlVAlignTop = -4160
    End Enum

    Public Enum XlHtmlType
        xlHtmlStatic = 0
        xlHtmlCalc = 1
        xlHtmlList = 2
        xlHtmlChart = 3
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlDashDot = 4
        xlDashDotDot = 5
        xlSlantDashDot = 13
        xlDash = -4115
        xlDot = -4118
        xlDouble = -4119
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlLookAt
        xlWhole = 1
        xlPart = 2
    End Enum

    Public Enum XlMousePointer
        xlNorthwestArrow = 1
        xlWait = 2
        xlIBeam = 3
        xlDefault = -4143
    End Enum

    Public Enum XlPasteType
        xlPasteAll = -4104
        xlPasteAllExceptBorders = 7
        xlPasteAllMergingConditionalFormats = 14
        xlPasteAllUsingSourceTheme = 13
        xlPasteColumnWidths = 8
        xlPasteComments = -4144
        xlPasteFormats = -4122
        xlPasteFormulas = -4123
        xlPasteFormulasAndNumberFormats = 11
        xlPasteValidation = 6
        xlPasteValues = -4163
        xlPasteValuesAndNumberFormats = 12
    End Enum

    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
        xlPasteSpecialOperationAdd = 2
        xlPasteSpecialOperationSubtract = 3
        xlPasteSpecialOperationMultiply = 4
        xlPasteSpecialOperationDivide = 5
    End Enum

    ''' <summary>
    ''' Only three of Excel's fill patterns are defined here. Excel's XlPattern also has the hatched
    ''' and grey patterns, such as xlPatternGray50, which code compiled against this stub cannot
    ''' name.
    ''' </summary>
    Public Enum XlPattern
        xlPatternAutomatic = -4105
        xlPatternNone = -4142
        xlPatternSolid = 1
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
        xlColorIndexNone = -4142
    End Enum

    Public Enum XlUnderlineStyle
        xlUnderlineStyleNone = -4142
        xlUnderlineStyleSingle = 2
        xlUnderlineStyleDouble = -4119
        xlUnderlineStyleSingleAccounting = 4
        xlUnderlineStyleDoubleAccounting = 5
    End Enum

    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum

    Public Enum XlSearchDirection
        xlNext = 1
        xlPrevious = 2
    End Enum

    Public Enum XlSearchOrder
        xlByRows = 1
        xlByColumns = 2
    End Enum

    Public Enum XlSheetVisibility
        xlSheetHidden = 0
        xlSheetVeryHidden = 2
        xlSheetVisible = -1
    End Enum

    ''' <summary>
    ''' Excel's XlSheetType also has xlDialogSheet and the Excel 4 macro sheet types. This stub
    ''' knows only charts and worksheets.
    ''' </summary>
    Public Enum XlSheetType
        xlChart = -4109
        xlWorksheet = -4167
    End Enum

    Public Enum XlSourceType
        xlSourceWorkbook = 0
        xlSourceSheet = 1
        xlSourcePrintArea = 2
        xlSourceAutoFilter = 3
        xlSourceRange = 4
        xlSourceChart = 5
        xlSourcePivotTable = 6
        xlSourceQuery = 7
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
        xlMinimized = -4140
        xlNormal = -4143
    End Enum

    Public Enum XlCutCopyMode
        xlCopy = 1
        xlCut = 2
    End Enum

    ''' <summary>
    ''' This is a small subset of Excel's Constants enum. Excel defines many more members, and any
    ''' name missing here fails to compile against this stub.
    ''' </summary>
    Public Enum Constants
        xlAll = -4104
        xlAutomatic = -4105
        xlBoth = 1
        xlBottom = -4107
        xlCenter = -4108
        xlGeneral = 1
        xlLeft = -4131
        xlManual = -4135
        xlNone = -4142
        xlNormal = -4143
        xlRight = -4152
        xlSolid = 1
        xlTop = -4160
    End Enum

End Namespace
