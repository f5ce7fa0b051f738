''' <summary>
''' The stopwatch's split list: blank, split number, time since the previous split, total time.
''' The main window adds the rows and clears them on reset.
''' </summary>
Public Class frmswsplit

End Class
