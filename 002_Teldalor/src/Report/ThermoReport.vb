Namespace Report
    ''' <summary>
    ''' The thermometer report of ThermoPrintReport. It has no layout of its own: the viewer shows the
    ''' parameters and tables the page hands in.
    ''' </summary>
    Public Class ThermoReport
        Inherits ReportDocument
    End Class
End Namespace
