''' <summary>
''' One entry of the sound combo boxes: Name is shown (DisplayMember), ItemData is the resource
''' name or the file path (ValueMember).
''' </summary>
Public Class soundlist

    Public Property Name As String
    Public Property ItemData As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal name As String, ByVal itemdata As String)
        Me.Name = name
        Me.ItemData = itemdata
    End Sub

    ' The forms compare SelectedItem.ToString with "<File>" and "<Recorded>".
    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class
