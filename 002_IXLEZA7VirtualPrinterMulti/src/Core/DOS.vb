Imports System.Runtime.InteropServices
Imports System.IO
Namespace Core
''' <summary>
''' Provede tisk na tiskárnu    
''' </summary>
''' <remarks></remarks> 
Public Class TextPrinter
    ''' <summary>
    ''' Text prints in Courier 10, one line per row with no wrapping, so long lines run off the
    ''' page.
    ''' </summary>
    Private WithEvents iPRN As New System.Drawing.Printing.PrintDocument
    Private iStreamForPrint As StringReader
    Private iline As String = Nothing
    Private iprintFont As New System.Drawing.Font("Courier", 10)

    Public Sub New(ByVal DataForPrint As String, ByVal Printer As String)
        ' Print reads this reader to the end, so an instance prints its text once; a second Print
        ' starts at the end and yields an empty page.
        iStreamForPrint = New StringReader(DataForPrint)
        iPRN.PrinterSettings.PrinterName = Printer
    End Sub

    Public Sub Print()
        iPRN.Print()
    End Sub

    Private Sub iPRN_PrintPage(ByVal sender As Object, _
    ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
    Handles iPRN.PrintPage
        ' On any error HasMorePages stays False, so the job ends without reporting it.
        Try
            Dim linesPerPage As Single = 0
            Dim yPos As Single = 0
            ' linesPerPage is fractional and count is compared before each line: margin height 900
            ' over line height 15 allows 60 lines, 907.5 would allow 61.
            Dim count As Integer = 0
            ' Figure how many lines are used per page.
            linesPerPage = e.MarginBounds.Height / _
            iprintFont.GetHeight(e.Graphics)
            ' Print each line of the file.
            While count < linesPerPage
                iline = iStreamForPrint.ReadLine()
                If iline Is Nothing Then
                    Exit While
                End If
                ' Lines start at x 0, y 0, not at MarginBounds; margins only decide how many lines
                ' fit.
                yPos = count * iprintFont.GetHeight(e.Graphics)
                e.Graphics.DrawString(iline, iprintFont, System.Drawing.Brushes.Black, 0, yPos, New StringFormat())
                count += 1
            End While
            ' If there are more lines, print another page.
            If iline IsNot Nothing AndAlso iStreamForPrint.Peek() <> -1 Then
                ' iline still holds the last line drawn when the page filled up; text remains only
                ' if the reader has more to read. Nothing means the reader ran out.
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        Catch
        End Try
    End Sub

End Class

''' <summary>
''' Odesílá data na tiskárnu
''' </summary>
''' <remarks></remarks>
Public Class RawPrinter

    ' Structure and API declarions:
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Structure DOCINFOW
        ''' <summary>
        ''' The Unicode layout matches the W entry points; StartDocPrinter level 1 reads these three
        ''' fields.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPWStr)> Public pDocName As String
        ''' <summary>
        ''' Left Nothing, so output goes to the printer, not a file.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPWStr)> Public pOutputFile As String
        <MarshalAs(UnmanagedType.LPWStr)> Public pDataType As String
    End Structure

    Public Enum StatusEnum
        OK = 1
        [Error] = 2
    End Enum

    <System.Runtime.InteropServices.DllImport("winspool.Drv", EntryPoint:="OpenPrinterW", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function OpenPrinter(ByVal src As String, ByRef hPrinter As IntPtr, ByVal pd As Long) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("winspool.Drv", EntryPoint:="ClosePrinter", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("winspool.Drv", EntryPoint:="StartDocPrinterW", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function StartDocPrinter(ByVal hPrinter As IntPtr, ByVal level As Int32, ByRef pDI As DOCINFOW) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("winspool.Drv", EntryPoint:="EndDocPrinter", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function EndDocPrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("winspool.Drv", EntryPoint:="StartPagePrinter", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function StartPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("winspool.Drv", EntryPoint:="EndPagePrinter", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function EndPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("winspool.Drv", EntryPoint:="WritePrinter", SetLastError:=True, CharSet:=CharSet.Unicode, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function WritePrinter(ByVal hPrinter As IntPtr, ByVal pBytes As IntPtr, ByVal dwCount As Int32, ByRef dwWritten As Int32) As Boolean
    End Function

    ''' <summary>
    ''' A default instance reports OK with empty ErrorText.
    ''' </summary>
    Public Class PrintResponse
        Private iStatus As StatusEnum = StatusEnum.OK
        Private iErrorTest As String = ""

        Public ReadOnly Property Status() As StatusEnum
            Get
                Return iStatus
            End Get
        End Property

        Public ReadOnly Property ErrorText() As String
            Get
                Return iErrorTest
            End Get
        End Property

        Public Sub New(ByVal _Status As StatusEnum, ByVal _ErrorText As String)
           iStatus = _Status
           iErrorTest = _ErrorText
        End Sub

        Public Sub New()
        End Sub

    End Class

    ' SendBytesToPrinter()
    ' When the function is given a valid printer name and an unmanaged array of /' bytes with the matching length, the function will open /'the printer, send the bytes to the printer, and return true. 
    Public Shared Function SendBytesToPrinter(ByVal szPrinterName As String, ByVal pBytes As IntPtr, ByVal dwCount As Int32) As PrintResponse
        Dim hPrinter As IntPtr ' Handle to printer.
        Dim ErrorCode As Int32
        Dim iDocInfo As DOCINFOW
        Dim dwWritten As Int32
        Dim bSuccess As Boolean = True

        Try
            ' Open printer.
            ' Fill in the DOCINFO structure.
            iDocInfo.pDocName = "Ixleza RAW Document"
            ' RAW passes the bytes to the printer unchanged, bypassing driver rendering, so the
            ' data must already be in the printer's own language.
            iDocInfo.pDataType = "RAW"
            ' Print the data to the printer.
            Dim bPrintPassed As Boolean = False
            If (OpenPrinter(szPrinterName, hPrinter, 0)) Then
                ' hPrinter is valid.
                ' Start a DOC.
                If (StartDocPrinter(hPrinter, 1, iDocInfo)) Then
                    ' Start a PAGE.
                    If (StartPagePrinter(hPrinter)) Then
                        ' Write the data.
                        bPrintPassed = WritePrinter(hPrinter, pBytes, dwCount, dwWritten)
                        EndPagePrinter(hPrinter)
                    End If
                    EndDocPrinter(hPrinter)
                End If
                ' Once the printer is open, each Start call that succeeded gets its matching End
                ' and the handle is closed.
                ClosePrinter(hPrinter)
            End If

            If Not bPrintPassed Then
                ErrorCode = System.Runtime.InteropServices.Marshal.GetLastWin32Error()
            End If

            Select Case bPrintPassed
                Case True
                    Return New PrintResponse(StatusEnum.OK, "")
                Case Else
                    ' ErrorCode is an Int32, so ErrorText holds its decimal digits, e.g. "5".
                    Return New PrintResponse(StatusEnum.Error, ErrorCode)
            End Select

        Catch ex As Exception
            Return New PrintResponse(StatusEnum.Error, ex.ToString)
        End Try

    End Function

    Public Shared Function SendFileToPrinter(ByVal szPrinterName As String, ByVal szFileName As String) As PrintResponse
        ' Open the file. 
        Try
            ' The whole file is read into memory and copied to CoTaskMem. fs.Length is a Long; a
            ' file over Int32.MaxValue bytes fails the narrowing and comes back as an Error
            ' response.
            Dim fs As FileStream = New FileStream(szFileName, FileMode.Open)
            ' Create a BinaryReader on the file.
            Dim br As BinaryReader = New BinaryReader(fs)
            ' Dim an array of bytes large enough to hold the file's contents.
            Dim Bytes(fs.Length) As Byte
            Dim PrintResponse As New PrintResponse
            ' Your unmanaged pointer.
            Bytes = br.ReadBytes(fs.Length)
            Dim pUnmanagedBytes As IntPtr
            ' Allocate some unmanaged memory for those bytes.
            pUnmanagedBytes = Marshal.AllocCoTaskMem(fs.Length)
            ' Copy the managed byte array into the unmanaged array.
            Marshal.Copy(Bytes, 0, pUnmanagedBytes, fs.Length)
            ' Send the unmanaged bytes to the printer.
            PrintResponse = SendBytesToPrinter(szPrinterName, pUnmanagedBytes, fs.Length)

            ' Free the unmanaged memory that you allocated earlier.
            Marshal.FreeCoTaskMem(pUnmanagedBytes)
            br.Close()

            Select Case PrintResponse.Status
                Case StatusEnum.OK
                    Return New PrintResponse(StatusEnum.OK, "")
                Case Else
                    Return New PrintResponse(StatusEnum.Error, PrintResponse.ErrorText)
            End Select

        Catch ex As Exception
            Return New PrintResponse(StatusEnum.Error, ex.ToString)
        End Try

    End Function

    ' When the function is given a string and a printer name, /' the function sends the string to the printer as raw bytes.
    Public Shared Function SendStringToPrinter(ByVal szPrinterName As String, ByVal szString As String) As PrintResponse
        Dim pBytes As IntPtr
        Dim dwCount As Int32
        ' How many characters are in the string?
        Try
            Dim PrintResponse As New PrintResponse
            ' dwCount is the character count; it equals the ANSI byte count only with a
            ' single-byte code page. A Nothing szString throws here and returns Error.
            dwCount = (szString.Length())
            ' Assume that the printer is expecting ANSI text, and then convert /' the string to ANSI text.
            pBytes = Marshal.StringToCoTaskMemAnsi(szString)
            ' Send the converted ANSI string to the printer.
            PrintResponse = SendBytesToPrinter(szPrinterName, pBytes, dwCount)
            ' SendBytesToPrinter catches its own errors, so this free runs after every send.
            Marshal.FreeCoTaskMem(pBytes)

            Select Case PrintResponse.Status
                Case StatusEnum.OK
                    Return New PrintResponse(StatusEnum.OK, "")
                Case Else
                    Return New PrintResponse(StatusEnum.Error, PrintResponse.ErrorText)
            End Select

        Catch ex As Exception
            Return New PrintResponse(StatusEnum.Error, ex.ToString)
        End Try

    End Function

End Class
End Namespace
