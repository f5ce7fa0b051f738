' Serializable alarm list, each item written as a ctalarm XML element.
Imports System.Xml.Serialization

Public Class alist
    <XmlElement(GetType(ctalarm))> Public alarms As List(Of ctalarm)

End Class
