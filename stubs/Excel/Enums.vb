' Stand-in for Microsoft Excel's interop assembly (Microsoft.Office.Interop.Excel) over ClosedXML:
' the enumerations ModuleExcel uses, with Excel's own values.

Namespace Microsoft.Office.Interop.Excel

    Public Enum Constants
        xlCenter = -4108
        xlLeft = -4131
        xlRight = -4152
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
    End Enum

    Public Enum XlBordersIndex
        xlEdgeBottom = 9
    End Enum

End Namespace

Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

End Namespace
