''' <summary>
''' Checks that a nud holding 0 to 59 wraps: Up from 59 gives 0, and Down from 0 gives 59.
''' </summary>
Public Class nudtests

    <Fact>
    Public Sub UpFromMaximumWrapsToZeroAndDownFromZeroToMaximum()
        Dim n As New nud With {.Minimum = 0, .Maximum = 59, .Value = 59}
        n.UpButton()
        Assert.Equal(0D, n.Value)
        n.DownButton()
        Assert.Equal(59D, n.Value)
    End Sub

End Class
