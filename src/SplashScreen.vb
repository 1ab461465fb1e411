' Splash screen form whose constructor only calls InitializeComponent to build its controls.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Partial Public NotInheritable Class SplashScreen

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
