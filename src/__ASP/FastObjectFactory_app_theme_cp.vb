' Supplies new CP theme objects through a shared method; the holder class itself is never
' instantiated.
Option Strict On
Option Explicit On

Namespace __ASP
Friend Class FastObjectFactory_app_theme_cp
    
    Private Sub New()
        MyBase.New
    End Sub
    
    Public Shared Function Create_ASP_CP() As Object
        Return New ASP.CP
    End Function
End Class
End Namespace
