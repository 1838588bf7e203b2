' Stand-in for CrystalDecisions.Shared of the Crystal Reports runtime: the logon, margin and option types the program sets.
Namespace CrystalDecisions.Shared

    Public Enum OpenReportMethod
        OpenReportByDefault = 0
    End Enum

    ''' <summary>
    ''' Only Text, unlike the real enum, which also offers PDF, Excel, Word and other formats.
    ''' </summary>
    Public Enum ExportFormatType
        Text = 0
    End Enum

    Public Enum PaperSize
        DefaultPaperSize = 0
    End Enum

    Public Enum PaperSource
        Auto = 0
    End Enum

    Public Enum PrinterDuplex
        [Default] = 0
        Simplex = 1
        Horizontal = 2
        Vertical = 3
    End Enum

    ''' <summary>Page margins in twips (1/1440 inch).</summary>
    Public Structure PageMargins
        Public Property leftMargin As Integer
        Public Property topMargin As Integer
        Public Property rightMargin As Integer
        Public Property bottomMargin As Integer
    End Structure

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

End Namespace
