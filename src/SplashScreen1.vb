''' <summary>
''' Sealed splash screen class whose body declares no members.
''' </summary>
Public NotInheritable Class SplashScreen1

End Class
