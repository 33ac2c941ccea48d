Namespace Report
    ''' <summary>
    ''' The blood pressure report of BPPrintReport. It has no layout of its own: the viewer shows the
    ''' parameters and tables the page hands in.
    ''' </summary>
    Public Class BPReport
        Inherits ReportDocument
    End Class
End Namespace
