' Serializable record holding a task's name, location and type strings.
Imports System.Xml.Serialization

<Serializable()>
Public Class cdtask

    Public name As String
    Public location As String
    Public type As String

End Class
