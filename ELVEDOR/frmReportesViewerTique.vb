''' <summary>
''' Shows a report: the caller sets crv.ReportSource and the title, then ShowDialog.
''' </summary>
Public Class frmReportesViewerTique

End Class
