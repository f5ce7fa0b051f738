Public Class picprev
    ''' <summary>
    ''' Lets the preview appear without pulling keyboard focus from the current window.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True  'Don't take the focus
        End Get
    End Property
End Class
