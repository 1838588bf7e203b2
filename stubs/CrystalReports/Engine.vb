' Stand-in for CrystalDecisions.CrystalReports.Engine of the Crystal Reports runtime: a report template is a text file, exported and printed as that text.
Imports System.Drawing
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable

        Private iText As String = ""
        Private iLoaded As Boolean = False
        Private iName As String = "report"

        Public Property RecordSelectionFormula As String = ""
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property PrintOptions As New PrintOptions

        Public ReadOnly Property IsLoaded As Boolean
            Get
                Return iLoaded
            End Get
        End Property

        ''' <summary>The template's text, as the viewer shows it.</summary>
        Friend ReadOnly Property Text As String
            Get
                Return iText
            End Get
        End Property

        ''' <summary>Reads the template file's text; a missing file throws.</summary>
        Public Sub Load(ByVal filename As String, Optional ByVal openMethod As OpenReportMethod = OpenReportMethod.OpenReportByDefault)
            iText = IO.File.ReadAllText(filename)
            iName = IO.Path.GetFileNameWithoutExtension(filename)
            iLoaded = True
        End Sub

        ''' <summary>A subreport of a text template has no text of its own and no tables.</summary>
        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            Dim subrpt As New ReportDocument
            subrpt.iLoaded = True
            Return subrpt
        End Function

        Public Sub Refresh()
        End Sub

        ''' <summary>Text export: the template's text in Windows code page 1250.</summary>
        Public Function ExportToStream(ByVal formatType As ExportFormatType) As IO.MemoryStream
            Return New IO.MemoryStream(System.Text.Encoding.GetEncoding(1250).GetBytes(iText))
        End Function

        ''' <summary>
        ''' Prints the text on PrintOptions.PrinterName (the default printer when empty). Pages are
        ''' split at form feeds and when a page is full; startPage and endPage of 0 print all pages.
        ''' </summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim lines() As String = iText.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
            Dim lineIndex As Integer = 0
            Dim pageNumber As Integer = 1

            Using doc As New PrintDocument
                If PrintOptions.PrinterName <> "" Then doc.PrinterSettings.PrinterName = PrintOptions.PrinterName
                doc.PrinterSettings.Copies = CShort(Math.Max(1, nCopies))
                doc.PrinterSettings.Collate = collated
                Select Case PrintOptions.PrinterDuplex
                    Case PrinterDuplex.Simplex
                        doc.PrinterSettings.Duplex = Duplex.Simplex
                    Case PrinterDuplex.Horizontal
                        doc.PrinterSettings.Duplex = Duplex.Horizontal
                    Case PrinterDuplex.Vertical
                        doc.PrinterSettings.Duplex = Duplex.Vertical
                End Select
                ' Twips to hundredths of an inch. No printer prints at the very edge of the paper, so
                ' a margin under a quarter inch (25) is taken as a quarter inch.
                Dim m As PageMargins = PrintOptions.PageMargins
                doc.DefaultPageSettings.Margins = New Margins(Math.Max(25, CInt(m.leftMargin / 14.4)), Math.Max(25, CInt(m.rightMargin / 14.4)), Math.Max(25, CInt(m.topMargin / 14.4)), Math.Max(25, CInt(m.bottomMargin / 14.4)))
                doc.DocumentName = iName

                Using font As New Font(FontFamily.GenericMonospace, 10)
                    AddHandler doc.PrintPage,
                        Sub(sender As Object, e As PrintPageEventArgs)
                            Do
                                Dim y As Single = e.MarginBounds.Top
                                Dim lineHeight As Single = font.GetHeight(e.Graphics)
                                Dim draw As Boolean = (startPageN <= 0 OrElse pageNumber >= startPageN)
                                While lineIndex < lines.Length AndAlso y + lineHeight <= e.MarginBounds.Bottom
                                    Dim line As String = lines(lineIndex)
                                    Dim ff As Integer = line.IndexOf(ChrW(12))
                                    If ff >= 0 Then
                                        ' A form feed ends the page; the rest of the line starts the next one.
                                        If draw Then e.Graphics.DrawString(line.Substring(0, ff), font, Brushes.Black, e.MarginBounds.Left, y)
                                        lines(lineIndex) = line.Substring(ff + 1)
                                        Exit While
                                    End If
                                    If draw Then e.Graphics.DrawString(line, font, Brushes.Black, e.MarginBounds.Left, y)
                                    y += lineHeight
                                    lineIndex += 1
                                End While
                                Dim lastWanted As Boolean = (endPageN > 0 AndAlso pageNumber >= endPageN)
                                pageNumber += 1
                                Dim more As Boolean = lineIndex < lines.Length AndAlso Not lastWanted
                                If draw OrElse Not more Then
                                    e.HasMorePages = more
                                    Exit Do
                                End If
                                ' A page before startPage was skipped: lay out the next one on this sheet.
                            Loop
                        End Sub
                    doc.Print()
                End Using
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            iText = ""
            iLoaded = False
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    ''' <summary>A text template has no database tables, so Count is 0.</summary>
    Public Class Tables
        Private ReadOnly iTables As New List(Of Table)

        Public ReadOnly Property Count As Integer
            Get
                Return iTables.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Table
            Get
                Return iTables(index)
            End Get
        End Property
    End Class

    Public Class Table
        Public Sub ApplyLogOnInfo(ByVal logonInfo As TableLogOnInfo)
        End Sub
    End Class

    Public Class PrintOptions
        Private iMargins As PageMargins

        Public Property PrinterName As String = ""
        Public Property NoPrinter As Boolean = False
        Public Property PaperSize As CrystalDecisions.Shared.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
        Public Property PaperSource As CrystalDecisions.Shared.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
        Public Property PrinterDuplex As PrinterDuplex = PrinterDuplex.Default

        ''' <summary>A copy of the margins in force; ApplyPageMargins sets them.</summary>
        Public ReadOnly Property PageMargins As PageMargins
            Get
                Return iMargins
            End Get
        End Property

        Public Sub ApplyPageMargins(ByVal margins As PageMargins)
            iMargins = margins
        End Sub
    End Class

End Namespace
