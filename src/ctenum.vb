''' <summary>
''' Enumerations shared by the forms.
''' </summary>
Public Module ctenum

    ''' <summary>
    ''' The toolbar button style (the buttonstyle setting): slate uses the square "_s" images,
    ''' roseate the round "_r" images.
    ''' </summary>
    Public Enum theme
        slate = 0
        roseate = 1
    End Enum

End Module
