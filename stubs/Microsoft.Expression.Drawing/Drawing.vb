' Stand-in for the LineArrow shape of Microsoft.Expression.Drawing, a Blend SDK library that no
' package registry here serves. It draws a plain line across the middle of its box.

Namespace Global.Microsoft.Expression.Controls

    Public Class LineArrow
        Inherits Shape

        Protected Overrides ReadOnly Property DefiningGeometry As Geometry
            Get
                Return New LineGeometry(New Point(0, ActualHeight / 2), New Point(ActualWidth, ActualHeight / 2))
            End Get
        End Property
    End Class

End Namespace
