''' <summary>
''' Report viewer window; the caller sets CrystalReportViewer1.ReportSource and shows it modally.
''' </summary>
Public Class FrmPreview

End Class
