Imports System.Xml.Serialization

Public Class tasklist
    ''' <summary>
    ''' Writes each task directly under the root, with no enclosing list element.
    ''' </summary>
    <XmlElement(GetType(cdtask))> Public a As List(Of cdtask)

End Class
