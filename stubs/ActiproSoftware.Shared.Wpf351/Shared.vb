' Stand-in for the shared controls of ActiproSoftware.Shared.Wpf351, a commercial WPF library that
' no package registry here serves. Only the types that NetCheckBeta's XAML and code use, each on
' the nearest WPF control, whose Header, IsExpanded, Expanded, Value and Maximum they keep.

Namespace Global.ActiproSoftware.Windows.Controls

    Public Class ReflectionContentControl
        Inherits ContentControl
    End Class

    Public Class AnimatedExpander
        Inherits Expander
    End Class

    Public Class AnimatedProgressBar
        Inherits ProgressBar
    End Class

End Namespace
