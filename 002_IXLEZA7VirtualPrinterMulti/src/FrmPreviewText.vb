''' <summary>
''' Shows the text output of a report as it would be sent to the printer.
''' </summary>
Public Class FrmPreviewText

    Sub New(ByVal Text As String)
        InitializeComponent()
        txtPreview.Text = Text
    End Sub

End Class
