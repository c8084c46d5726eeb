' Stand-in for the ribbon controls of ActiproSoftware.Ribbon.Wpf351, a commercial WPF library that
' no package registry here serves. Only the types and members that NetCheckBeta's XAML and code
' use, each on the nearest WPF control.

<Assembly: XmlnsDefinition("http://schemas.actiprosoftware.com/winfx/xaml/ribbon", "ActiproSoftware.Windows.Controls.Ribbon.Controls")>

Namespace Global.ActiproSoftware.Windows.Controls.Ribbon.Controls

    ''' <summary>Arguments of a ribbon button's Click.</summary>
    Public Class ExecuteRoutedEventArgs
        Inherits RoutedEventArgs
    End Class

    ''' <summary>A labelled group of ribbon buttons.</summary>
    Public Class Group
        Inherits ItemsControl
        Public Property Label As String
    End Class

    ''' <summary>A ribbon button: its Label is its content, and each press raises Click and Checked.</summary>
    Public Class Button
        Inherits System.Windows.Controls.Button

        Public Shadows Event Click As EventHandler(Of ExecuteRoutedEventArgs)
        Public Event Checked As RoutedEventHandler

        Public Property Label As String
            Get
                Return CStr(Content)
            End Get
            Set(value As String)
                Content = value
            End Set
        End Property

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            RaiseEvent Click(Me, New ExecuteRoutedEventArgs())
            RaiseEvent Checked(Me, New RoutedEventArgs())
        End Sub
    End Class

    Public Class TaskTabControl
        Inherits TabControl
    End Class

    Public Class TaskTabItem
        Inherits TabItem
    End Class

    Public Class TextBox
        Inherits System.Windows.Controls.TextBox
    End Class

End Namespace
