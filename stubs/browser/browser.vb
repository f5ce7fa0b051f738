' Stand-in for the host's default web browser, which these machines lack: it shows no page, and records each address it is given, one line each, in browser.txt beside the settings folders (the local application data folder).
Module browser

    Sub Main(ByVal args() As String)
        IO.File.AppendAllLines(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "browser.txt"), args)
    End Sub

End Module
