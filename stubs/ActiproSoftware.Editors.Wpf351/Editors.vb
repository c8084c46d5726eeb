' Stand-in for the PasswordBox of ActiproSoftware.Editors.Wpf351, a commercial WPF library that no
' package registry here serves. WPF's own PasswordBox is sealed, so this one hosts it.

Namespace Global.ActiproSoftware.Windows.Controls.Editors

    Public Class PasswordBox
        Inherits ContentControl

        Private ReadOnly Box As New System.Windows.Controls.PasswordBox()

        Public Sub New()
            Content = Box
        End Sub

        Public Property Password As String
            Get
                Return Box.Password
            End Get
            Set(value As String)
                Box.Password = value
            End Set
        End Property
    End Class

End Namespace
