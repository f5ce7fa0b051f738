' Stand-in for Windows Script Host's shortcuts (IWshRuntimeLibrary): a shortcut file here is plain text, one "name=value" line each for the target, arguments and description.
Namespace IWshRuntimeLibrary

    Public Interface IWshShortcut
        Property TargetPath As String
        Property Arguments As String
        Property Description As String
        Sub Save()
    End Interface

    Public Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly file As String

        ''' <summary>
        ''' An existing shortcut file is read back, so its target can be resolved.
        ''' </summary>
        Public Sub New(ByVal path As String)
            file = path.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not IO.File.Exists(file) Then Return
            For Each line As String In IO.File.ReadAllLines(file)
                Dim eq As Integer = line.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim value As String = line.Substring(eq + 1)
                Select Case line.Substring(0, eq)
                    Case "TargetPath" : TargetPath = value
                    Case "Arguments" : Arguments = value
                    Case "Description" : Description = value
                End Select
            Next
        End Sub

        Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
        Public Property Arguments As String = "" Implements IWshShortcut.Arguments
        Public Property Description As String = "" Implements IWshShortcut.Description

        ''' <summary>
        ''' Writes the shortcut, replacing one of the same name. Its folder is created when this
        ''' host lacks it (Windows always has a Desktop).
        ''' </summary>
        Public Sub Save() Implements IWshShortcut.Save
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
            IO.File.WriteAllLines(file, {"TargetPath=" & TargetPath, "Arguments=" & Arguments, "Description=" & Description})
        End Sub
    End Class

    Public Class WshShell
        Public Function CreateShortcut(ByVal pathLink As String) As WshShortcut
            Return New WshShortcut(pathLink)
        End Function
    End Class

    Public Class WshShellClass
        Inherits WshShell
    End Class

End Namespace
