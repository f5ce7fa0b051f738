Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Reflection
Imports CoreAudioApi
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' The jobs around the main window: the tray, the About box and web links, the volume while a
''' sound plays, the free edition's checks and the hand-over to the running program.
''' </summary>
Public Class hostjobtests

    <Fact>
    Public Sub ClosingGoesToTheTrayWhoseMenuAndDoubleClickBringTheWindowBack()
        ' The window is shown first so that closing it has something to hide.
        answer(Sub() main.Show())
        Dim old() As Boolean = {settings.minexit, settings.showexitmsg}
        settings.minexit = True : settings.showexitmsg = True
        Try
            ' The first close explains (exitdlg); with its box ticked it does not ask again.
            Dim seen = drive(Sub()
                                 forms.exitdlg.chkdontshow.Checked = True
                                 main.Close()
                             End Sub)
            ' With minexit set, closing hides the window into the tray rather than disposing of
            ' it.
            Assert.False(main.Visible)
            Assert.False(main.IsDisposed)
            Assert.True(main.tray.Visible)
            ' The first close says two things, the exitdlg explanation and then the upgrade pitch.
            Assert.StartsWith("Cool Timer: Cool Timer keeps running in the notification area", seen(0))
            Assert.StartsWith("Try Cool Timer Deluxe:", seen(1))
            Assert.False(settings.showexitmsg)
            raise(main.tray, "OnDoubleClick", EventArgs.Empty)
            Assert.True(main.Visible)

            seen = drive(Sub() main.Close())
            ' The explanation is no longer asked, so the second close says only the upgrade pitch.
            Assert.StartsWith("Try Cool Timer Deluxe:", Assert.Single(seen))
            Assert.False(main.Visible)
            main.OpenToolStripMenuItem.PerformClick()
            Assert.True(main.Visible)

            seen = drive(Sub()
                             main.mnutraypref.PerformClick()
                             main.HelpToolStripMenuItem2.PerformClick()
                             main.mnutrayabout.PerformClick()
                         End Sub)
            Assert.StartsWith("Preferences:", seen(0))
            ' The tray's Help points at ctc.chm, while the main window's help contents below
            ' points at ct.chm.
            Assert.Contains("ctc.chm", seen(1))
            Assert.StartsWith("About cooltimer:", seen(2))
        Finally
            ' The don't-show box and both settings are put back so later closes explain again.
            forms.exitdlg.chkdontshow.Checked = False
            settings.minexit = old(0) : settings.showexitmsg = old(1)
        End Try
    End Sub

    <Fact>
    Public Sub AboutHelpAndEveryLinkOpenWhatTheyNameOrSayWhereToGo()
        Dim seen = drive(Sub()
                             main.mnuabout.PerformClick()
                             main.mnuhelpcontents.PerformClick()
                         End Sub)
        Assert.StartsWith("About cooltimer: ", seen(0))
        ' The About text must carry the version of the assembly that holds ctimermain.
        Assert.Contains("Version " & GetType(ctimermain).Assembly.GetName.Version.ToString, seen(0))
        Assert.Contains("ct.chm", seen(1))

        ' No browser or mail program here: each link's own message names its address.
        Dim links As New Dictionary(Of ToolStripItem, String) From {
            {main.mnusharefb, "vendor.example/share/fb"}, {main.mnusharetwitter, "vendor.example/share/twitter"},
            {main.mnusharepint, "vendor.example/share/pin"}, {main.mnusharegplus, "vendor.example/share/gplus"},
            {main.mnushareemail, "send an email"}, {main.mnudonate, "vendor.example/thanks.php?name=Cool Timer"},
            {main.mnufeedback, "technicalsupport@vendor.example"}, {main.ToolStripMenuItem4, "cool_timer_deluxe.shtml"}}
        For Each l In links
            Assert.Contains(l.Value, Assert.Single(drive(Sub() l.Key.PerformClick())))
        Next
        ' The second-window item shows ctddlg in the free edition; pressing OK must lead to the
        ' store address.
        seen = drive(Sub() main.ToolStripMenuItem2.PerformClick(), Sub(d As ctddlg) d.OK_Button.PerformClick())
        Assert.Contains("store.example/ctdeluxe", Assert.Single(seen))
    End Sub

    <Fact>
    Public Sub TheSystemVolumeRisesToTheChosenLevelWhileTheAlarmSoundsAndComesBack()
        answer(Sub() main.Show())
        ' This is the default playback device for multimedia, whose master level the program
        ' raises while a sound plays.
        Dim vol As AudioEndpointVolume = New MMDeviceEnumerator().GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia).AudioEndpointVolume
        ' The old level and settings are kept so Finally can restore them and put the mode back.
        Dim old As Object() = {settings.autovol, settings.ct_volume, settings.acalarms, settings.mode, vol.MasterVolumeLevelScalar}
        vol.MasterVolumeLevelScalar = 0.2F
        ' ct_volume 90 is expected as a master level of 0.9 while the countdown alarm sounds.
        settings.autovol = True : settings.ct_volume = 90
        Try
            ' A countdown of one second (an earlier test may have left minutes set).
            main.mnumodect.PerformClick()
            settime(main, 0, 0, 1)
            main.tsbstart.PerformClick()
            ' Waits up to five seconds for the one-second countdown to reach its alarm.
            drive(Sub() waitfor(Function() main.sbstatus.Text = "Alarm sounding", 5000))
            Assert.Equal(0.9F, vol.MasterVolumeLevelScalar)
            main.tsbalarmoff.PerformClick()
            ' Turning the alarm off must bring the master level back to the 0.2 set before.
            Assert.Equal(0.2F, vol.MasterVolumeLevelScalar)

            ' An alarm at the next minute, with its own level and fade-in.
            Dim al As New ctalarm With {.enabled = True, .name = "fade", .time = Now.AddMinutes(1), .days = CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames,
                                        .asound = "beepalarm", .loopsound = True, .volume = 60, .autovol = True, .fadein = True}
            settings.acalarms = New alist With {.alarms = New List(Of ctalarm) From {al}}
            ' Waits up to 65 seconds, one minute plus a margin, for the alarm clock's alarm to
            ' sound.
            drive(Sub() waitfor(Function() main.tsbalarmoff2.Enabled, 65000))
            ' The alarm's own volume of 60 overrides ct_volume, giving 0.6.
            Assert.Equal(0.6F, vol.MasterVolumeLevelScalar)
            Dim first As Integer = main.mplayer.settings.volume
            ' With fade-in, the player starts almost silent, at 0 to 2, and after 1.2 seconds it
            ' must have risen by at least 2 without passing 75.
            Assert.InRange(first, 0, 2)
            pump(1200)
            Assert.InRange(main.mplayer.settings.volume, first + 2, 75)
            main.tsbalarmoff2.PerformClick()
            Assert.Equal(0.2F, vol.MasterVolumeLevelScalar)
        Finally
            settings.autovol = old(0) : settings.ct_volume = old(1) : settings.acalarms = old(2) : vol.MasterVolumeLevelScalar = old(4)
            main.ctudsec.Value = 0
            ' The mode is restored by clicking the menu item for the saved mode name.
            If old(3) = "countdown" Then main.mnumodect.PerformClick() Else If old(3) = "alarmclock" Then main.mnumodeac.PerformClick() Else main.mnumodesw.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub TheFreeEditionsChecksShowTheUpgradeDialogAndDoNothingMore()
        Dim old As alist = settings.acalarms
        ' Two alarms already fill the free edition's limit, so a third must be refused.
        settings.acalarms = New alist With {.alarms = New List(Of ctalarm) From {New ctalarm With {.days = {}}, New ctalarm With {.days = {}}}}
        Try
            ' A third alarm, a second window.
            Dim seen = drive(Sub()
                                 main.tsbcreatealarm.PerformClick()
                                 main.ToolStripMenuItem2.PerformClick()
                             End Sub)
            ' Neither click may add an alarm; each only shows the upgrade message.
            Assert.Equal(2, settings.acalarms.alarms.Count)

            ' A second task, recording (Tools > Countdown alarm) and the four check boxes of the preferences.
            Dim after As New List(Of Boolean)
            seen.AddRange(drive(Sub() main.mnucdalarm.PerformClick(), Sub(o As options)
                                                                          ' One task is added by hand so the file button would
                                                                          ' make a second, and it must leave the count
                                                                          ' unchanged.
                                                                          Dim mine As ListViewItem = o.lvtasks.Items.Add("first")
                                                                          Dim n As Integer = o.lvtasks.Items.Count
                                                                          o.bttntaskfile.PerformClick()
                                                                          after.Add(o.lvtasks.Items.Count = n)
                                                                          o.lvtasks.Items.Remove(mine)
                                                                          o.bttnrec.PerformClick()
                                                                          For Each c As CheckBox In {o.chkpreventhib, o.chkstartwin, o.chkshowmarquee, o.chkautoadjvol}
                                                                              c.Checked = False
                                                                              ' Each box is unchecked and then clicked, and it
                                                                              ' must end up still unchecked.
                                                                              raise(c, "OnClick", EventArgs.Empty)
                                                                              after.Add(Not c.Checked)
                                                                          Next
                                                                          o.Close()
                                                                      End Sub))
            ' There are 8 messages: 2 from the clicks above, 1 for the task, 1 for recording and 4
            ' for the check boxes.
            Assert.Equal(8, seen.Count)
            Assert.All(seen, Sub(x) Assert.Contains("Enjoy all of these features with Cool Timer Deluxe", x))
            ' There are five outcomes: one for the task list and one for each of the four check
            ' boxes.
            Assert.Equal({True, True, True, True, True}, after)
        Finally
            settings.acalarms = old
        End Try
    End Sub

    <Fact>
    Public Sub ASecondStartBringsTheRunningWindowToTheFront()
        answer(Sub() main.Show())
        main.Hide()
        Dim app As New Global.cooltimer.mainns.Program
        Dim p As Type = app.GetType
        ' The non-public shared Instance field is set to this Program before its next-instance
        ' handler runs.
        p.GetField("Instance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, app)
        ' This is called the way a second start would raise it, with no arguments and
        ' bringToForeground set to True.
        p.GetMethod("OnStartupNextInstance", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {New StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)(New List(Of String)), True)})
        Assert.True(main.Visible)
    End Sub

End Class
