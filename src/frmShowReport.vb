''' <summary>
''' Shows one report in CrystalReportViewer1. The callers set the title, the viewer's options and
''' its ReportSource, then call Show.
''' </summary>
Public Class frmShowReport

End Class
