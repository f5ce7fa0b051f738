Imports System.Collections.Specialized

''' <summary>
''' A new MySettings instance reads the saved file again, as the next start of the program does.
''' </summary>
Public Class settingstests

    <Fact>
    Public Sub SavedAndUnassignedSettingsComeBackAfterRestart()
        ' Only the last media folder is put back at the end; the task list and presets saved here
        ' stay in the file.
        Dim before As String = Global.cooltimer.My.MySettings.Default.lastmediafolder
        With Global.cooltimer.My.MySettings.Default
            .lastmediafolder = "/tmp/music"
            ' A task list and a string collection check that structured settings survive the saved
            ' file.
            .countdowntasks = New tasklist With {.a = New List(Of cdtask) From {New cdtask With {.name = "site", .location = "http://127.0.0.1/", .type = "url"}}}
            .timepresets = New StringCollection From {"0:5:0"}
            .Save()
        End With

        ' A new instance reads the saved file rather than the values Default holds in memory.
        Dim restarted As New Global.cooltimer.My.MySettings()
        Assert.Equal("/tmp/music", restarted.lastmediafolder)
        Assert.Equal("url", restarted.countdowntasks.a(0).type)
        Assert.Equal("0:5:0", restarted.timepresets(0))
        ' not assigned in this run
        Assert.Equal(Color.MediumPurple.ToArgb, restarted.bgcolor.ToArgb)
        Assert.Equal("TIME'S UP!", restarted.marqueemsg)
        Assert.Equal("beepalarm", restarted.asound)
        Assert.Equal(New TimeSpan(0, 1, 0), restarted.wtime.TimeOfDay)
        Assert.True(restarted.loopsound)

        Global.cooltimer.My.MySettings.Default.lastmediafolder = before
        Global.cooltimer.My.MySettings.Default.Save()
    End Sub

    <Fact>
    Public Sub AlarmListComesBackAfterRestart()
        ' An alarm with a day array and a full date and time must come back field for field.
        Dim al As New alist With {.alarms = New List(Of ctalarm)}
        al.alarms.Add(New ctalarm With {.name = "wake", .time = New Date(2024, 1, 2, 7, 30, 0), .days = {"Mon", "Tue"}, .asound = "rooster"})
        Global.cooltimer.My.MySettings.Default.tempalarms = al
        Global.cooltimer.My.MySettings.Default.Save()

        Dim restarted As New Global.cooltimer.My.MySettings()
        Assert.Equal("wake", restarted.tempalarms.alarms(0).name)
        Assert.Equal("Tue", restarted.tempalarms.alarms(0).days(1))
        Assert.Equal(New Date(2024, 1, 2, 7, 30, 0), restarted.tempalarms.alarms(0).time)

        ' The alarm list is cleared and saved again so the test alarm does not stay in the file.
        Global.cooltimer.My.MySettings.Default.tempalarms = Nothing
        Global.cooltimer.My.MySettings.Default.Save()
    End Sub

    <Fact>
    Public Sub ResetGivesBackTheDefaultsAndSavesThem()
        Global.cooltimer.My.MySettings.Default.ct_volume = 40
        Global.cooltimer.My.MySettings.Default.Save()

        Dim restarted As New Global.cooltimer.My.MySettings()
        Assert.Equal(40, restarted.ct_volume)
        ' Reset on the fresh instance restores the defaults and saves them, since a third instance
        ' reads 75.
        restarted.Reset()
        Assert.Equal(75, restarted.ct_volume)
        Assert.Equal(75, New Global.cooltimer.My.MySettings().ct_volume)
        ' Default still holds 40 in memory; Reload makes it read the file again.
        Global.cooltimer.My.MySettings.Default.Reload()
    End Sub

End Class
