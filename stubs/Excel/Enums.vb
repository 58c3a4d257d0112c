' Stands in for Microsoft Excel's interop (Microsoft.Office.Interop.Excel): the constants the callers use,
' with Excel's values.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlHAlign
        xlHAlignLeft = -4131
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

    Public Enum XlPageOrientation
        xlLandscape = 2
    End Enum

    Public Enum XlPaperSize
        xlPaperA3 = 8
    End Enum

End Namespace
