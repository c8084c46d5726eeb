' Stand-in for the gauges of Codeplex.Dashboarding, a WPF library that no package registry here
' serves. Each shows its Value as a WPF progress bar.

Namespace Global.Codeplex.Dashboarding

    Public Class Dial360
        Inherits ProgressBar
    End Class

    Public Class PerformanceMonitor
        Inherits ProgressBar
    End Class

End Namespace
