''' <summary>
''' A drop-down list of colour swatches: each item shows its colour and its name.
''' </summary>
Public Class ColorPicker
    Inherits ComboBox

    ''' <summary>
    ''' One swatch of the list.
    ''' </summary>
    Public Class ColorItem

        Public Property Color As Color

        Public Sub New(ByVal c As Color)
            Color = c
        End Sub

        Public Overrides Function ToString() As String
            Return Color.Name
        End Function

    End Class

    Public Sub New()
        DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    ''' <summary>
    ''' Fills the list with the named colours, leaving out the system colours (they follow the
    ''' Windows theme) and Transparent (the digits would vanish). Called again, it starts afresh.
    ''' </summary>
    Public Sub AddDigitColors()
        Items.Clear()
        For Each k As KnownColor In [Enum].GetValues(GetType(KnownColor))
            Dim c As Color = Color.FromKnownColor(k)
            If Not c.IsSystemColor And c <> Color.Transparent Then
                Items.Add(New ColorItem(c))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The selected colour (Color.Empty when none is selected). Setting it selects the first swatch
    ''' of the same colour; a colour not in the list leaves nothing selected.
    ''' </summary>
    Public Shadows Property SelectedValue As Color
        Get
            If SelectedItem Is Nothing Then Return Color.Empty
            Return DirectCast(SelectedItem, ColorItem).Color
        End Get
        Set(ByVal value As Color)
            Dim idx As Integer = -1
            For i As Integer = 0 To Items.Count - 1
                If DirectCast(Items(i), ColorItem).Color.ToArgb = value.ToArgb Then
                    idx = i
                    Exit For
                End If
            Next
            SelectedIndex = idx
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then
            Dim c As Color = DirectCast(Items(e.Index), ColorItem).Color
            Dim swatch As New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, 20, e.Bounds.Height - 5)
            Using b As New SolidBrush(c)
                e.Graphics.FillRectangle(b, swatch)
            End Using
            e.Graphics.DrawRectangle(Pens.Black, swatch)
            Using b As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(c.Name, e.Font, b, e.Bounds.X + swatch.Width + 6, e.Bounds.Y + 1)
            End Using
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub

End Class
