''' <summary>
''' An empty class whose constructor does nothing, so creating it has no side effect.
''' </summary>
Public Class UICultureInitializer
    Sub New()

    End Sub
End Class
