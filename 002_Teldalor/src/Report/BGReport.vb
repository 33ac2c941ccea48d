Namespace Report
    ''' <summary>
    ''' The blood glucose report of BGPrintReport. It has no layout of its own: the viewer shows the
    ''' parameters and tables the page hands in.
    ''' </summary>
    Public Class BGReport
        Inherits ReportDocument
    End Class
End Namespace
