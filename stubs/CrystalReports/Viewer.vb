' Stand-in for CrystalDecisions.Windows.Forms of the Crystal Reports runtime: the report viewer shows the report's text.
Imports System.Drawing
Imports System.Windows.Forms

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None = 0
    End Enum

    ''' <summary>A read-only monospaced text box that shows the text of its ReportSource.</summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly iTextBox As New TextBox
        Private iReportSource As Object

        Public Sub New()
            iTextBox.Multiline = True
            iTextBox.ReadOnly = True
            iTextBox.ScrollBars = ScrollBars.Both
            iTextBox.WordWrap = False
            iTextBox.BackColor = SystemColors.Window
            iTextBox.Font = New Font(FontFamily.GenericMonospace, 10)
            iTextBox.Dock = DockStyle.Fill
            Controls.Add(iTextBox)
            ' Entering a text box selects all its text; the viewer shows the report unselected.
            AddHandler iTextBox.Enter, Sub() iTextBox.BeginInvoke(New MethodInvoker(Sub() iTextBox.Select(0, 0)))
        End Sub

        Public Property ActiveViewIndex As Integer = -1
        Public Property ToolPanelView As ToolPanelViewType = ToolPanelViewType.None

        ''' <summary>A ReportDocument, or Nothing to clear the view.</summary>
        Public Property ReportSource As Object
            Get
                Return iReportSource
            End Get
            Set(value As Object)
                iReportSource = value
                Dim rpt = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                If rpt Is Nothing Then
                    iTextBox.Text = ""
                Else
                    iTextBox.Text = rpt.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf).Replace(ChrW(12), "")
                End If
            End Set
        End Property

    End Class

End Namespace
