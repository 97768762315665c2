Option Strict Off
Option Explicit On

''' <summary>
''' The cut options of "cg" plotters (PlotModule.JokenSettei): the option settings dialog CutOption
''' (end head position, circle θ correction, start pressure, blade check, circle cut count).
''' </summary>
Friend Class CGOption
    Inherits CutOption
End Class
