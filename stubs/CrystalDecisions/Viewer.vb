' Stand-in for the report renderer's viewer control (CrystalDecisions.Windows.Forms): shows the report's file name and parameters.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' Shows the report set as ReportSource: its file name, then one line per parameter as
    ''' name=value, in a read-only box that fills the control. The four switches are kept but
    ''' change nothing in this display.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly mDisplay As New TextBox
        Private mReportSource As Object

        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property EnableDrillDown As Boolean = True
        Public Property DisplayGroupTree As Boolean = True

        Public Sub New()
            mDisplay.Multiline = True
            mDisplay.ReadOnly = True
            mDisplay.ScrollBars = ScrollBars.Both
            mDisplay.Dock = DockStyle.Fill
            Controls.Add(mDisplay)
        End Sub

        Public Property ReportSource() As Object
            Get
                Return mReportSource
            End Get
            Set(ByVal value As Object)
                mReportSource = value
                Dim lines As New List(Of String)
                Dim report As ReportDocument = TryCast(value, ReportDocument)
                If report IsNot Nothing Then
                    lines.Add(report.FileName)
                    lines.AddRange(report.ParameterLines())
                ElseIf value IsNot Nothing Then
                    lines.Add(value.ToString())
                End If
                mDisplay.Lines = lines.ToArray()
            End Set
        End Property

    End Class

End Namespace
