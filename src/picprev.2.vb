''' <summary>
''' Form that is displayed without taking focus from the active window.
''' </summary>
Public Class picprev

    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property
End Class
