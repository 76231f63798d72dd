' Splash screen form whose Load handler does nothing.
Namespace GalneNia
Public NotInheritable Class SplashScreenAnalyzer

    Private Sub SplashScreen1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

End Class
End Namespace
