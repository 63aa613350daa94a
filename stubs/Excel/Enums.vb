' Stand-in for Excel (Microsoft.Office.Interop.Excel): the enumerations the program uses, with Excel's values.
Namespace Microsoft.Office.Interop.Excel
    ''' <summary>
    ''' Most of these enumerations hold only a few of Excel's members, and the others that Excel
    ''' defines are absent.
    ''' </summary>
    Public Enum XlCellType
        xlCellTypeBlanks = 4
        xlCellTypeConstants = 2
        xlCellTypeFormulas = -4123
    End Enum
    Public Enum XlSpecialCellsValue
        xlTextValues = 2
    End Enum
    Public Enum XlEnableCancelKey
        xlDisabled = 0
        xlInterrupt = 1
    End Enum
    Public Enum XlChartType
        xlXYScatter = -4169
        xlColumnClustered = 51
    End Enum
    Public Enum XlRowCol
        xlColumns = 2
    End Enum
    Public Enum XlChartLocation
        xlLocationAsObject = 2
    End Enum
    Public Enum XlAxisType
        xlCategory = 1
        xlValue = 2
    End Enum
    Public Enum XlAxisGroup
        xlPrimary = 1
    End Enum
    Public Enum Constants
        xlNone = -4142
    End Enum
    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
    End Enum
    Public Enum XlLineStyle
        xlContinuous = 1
        xlDot = -4118
    End Enum
    Public Enum XlPlacement
        xlFreeFloating = 3
    End Enum
    Public Enum XlFindLookIn
        xlFormulas = -4123
    End Enum
    Public Enum XlLookAt
        xlWhole = 1
    End Enum
    Public Enum XlSearchDirection
        xlNext = 1
    End Enum
    Public Enum XlDirection
        xlToRight = -4161
    End Enum
    Public Enum XlAutoFillType
        xlFillDefault = 0
    End Enum
    Public Enum XlSortOrder
        xlAscending = 1
        xlDescending = 2
    End Enum
    Public Enum XlYesNoGuess
        xlNo = 2
    End Enum
    Public Enum XlSortOrientation
        xlSortRows = 2
    End Enum
    Public Enum XlSortMethod
        xlPinYin = 1
    End Enum
End Namespace
