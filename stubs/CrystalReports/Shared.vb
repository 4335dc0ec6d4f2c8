' Stand-in for Crystal Reports' CrystalDecisions.Shared types that the program names (export format, paper
' size, export options, request context), written from the program's callers.
Namespace CrystalDecisions.Shared

    ''' <summary>The formats a report can be exported to; the stand-in writes PDF.</summary>
    Public Enum ExportFormatType
        NoFormat = 0
        PortableDocFormat = 5
    End Enum

    ''' <summary>The paper a report is laid out on. The default is the report's own (Letter here).</summary>
    Public Enum PaperSize
        DefaultPaperSize = 0
        PaperLetter = 1
        PaperA4 = 9
    End Enum

    ''' <summary>Options of an export (the program only names the type).</summary>
    Public Class ExportOptions
    End Class

    ''' <summary>The request a cached report is asked for (the program only passes it on).</summary>
    Public Class RequestContext
    End Class

End Namespace
