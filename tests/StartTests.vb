''' <summary>
''' The start: the splash screen that My.MyApplication shows before the main window.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub SplashShowsTheTitleAndCopyrightOfTheAssembly()
        Using Splash As New NetCheckSplash()
            Splash.Show()
            Assert.Equal("NetCheckBeta", Splash.Controls.Find("ApplicationTitle", True)(0).Text)
            Assert.Equal("Copyright © MIVEVIO Labs 2012", Splash.Controls.Find("Copyright", True)(0).Text)
        End Using
    End Sub
End Class
