Imports System.IO

Public Class resourcestests

    <Fact>
    Public Sub ImageIconAndSoundLoad()
        Assert.NotNull(Global.cooltimer.My.Resources.start_s)
        Assert.NotNull(Global.cooltimer.My.Resources.vtico2)
        ' Each animal picture is fetched by name through the resource manager and must be a
        ' Bitmap.
        For Each p As String In {"pturtle", "pelephant", "ppanda", "phippo", "pdolphin", "pbutterfly"}
            Assert.IsType(Of Bitmap)(Global.cooltimer.My.Resources.ResourceManager.GetObject(p))
        Next
        ' The alarm sound comes as a stream whose first four bytes must be the RIFF header that
        ' WAV files begin with.
        Using s As Stream = Global.cooltimer.My.Resources.beepalarm
            Dim riff(3) As Byte
            s.Read(riff, 0, 4)
            Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(riff))
        End Using
    End Sub

    <Fact>
    Public Sub EveryFormFindsItsResources()
        ' Every form must find its own resource set for the invariant culture, without falling
        ' back to parent cultures.
        For Each t As Type In {GetType(ctimermain), GetType(options), GetType(createalarm), GetType(crplaylist), GetType(frmdonate), GetType(images), GetType(managealarms), GetType(newversion), GetType(puzzle), GetType(puzzleimages), GetType(recordalm)}
            Assert.NotNull(New System.ComponentModel.ComponentResourceManager(t).GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, False))
        Next
        Assert.IsType(Of Bitmap)(New System.ComponentModel.ComponentResourceManager(GetType(images)).GetObject("b4.BackgroundImage"))
    End Sub

End Class
