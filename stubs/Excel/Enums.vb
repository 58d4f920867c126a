' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): Excel cannot be had here and there is no COM
' under Mono, so the workbook work is handed to the ClosedXML package, which reads and writes real .xlsx files.
' This file: the enumerations the callers name, and the query-table types they only declare.

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlLineStyle
        xlContinuous = 1
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    ''' <summary>Declared only: the callers name the type but never use it.</summary>
    Public Interface QueryTables
    End Interface

    ''' <summary>Declared only: the callers name the type but never use it.</summary>
    Public Interface _QueryTable
    End Interface

End Namespace

Namespace Microsoft.Office.Core

    ''' <summary>Office's three-state flag (Shapes.AddPicture's LinkToFile and SaveWithDocument).</summary>
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
    End Enum

End Namespace
