Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection

''' <summary>
''' The main window's jobs, done on the window the user sees (the default instance) through its
''' buttons and menus.
''' </summary>
Public Class mainwindowtests

    <Fact>
    Public Sub LabelIsSetAndReused()
        ' Labels are cleared so the first label given starts a new list that holds only Tea; the
        ' user's list is put back in Finally.
        Dim m As ctimermain = ui.showmain()
        Dim saved As Specialized.StringCollection = settings.labels
        settings.labels = Nothing
        Try
            ' The label dialog is answered OK with the text Tea, which becomes the window title
            ' and the only saved label.
            ui.answer(Sub() m.mnulabel.PerformClick(), "OK", "Tea")
            Assert.Equal("Tea", m.Text)
            Assert.Equal({"Tea"}, settings.labels.Cast(Of String))
            ui.answer(Sub() m.mnulabel.PerformClick(), "OK", "")
            Assert.Equal("Cool Timer", m.Text)

            ' The menus are opened first so the saved label is clicked from its sub-menu as a user
            ' reaches it; the click sets the title back to Tea.
            m.tsbpref.ShowDropDown()
            m.mnulabels.ShowDropDown()
            m.mnulabels.DropDownItems("Tea").PerformClick()
            m.tsbpref.HideDropDown()
            Assert.Equal("Tea", m.Text)
        Finally
            m.Text = "Cool Timer"
            settings.labels = saved
            settings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub CountdownRunsDownSoundsTheAlarmAndRunsItsTasks()
        Dim m As ctimermain = ui.showmain()
        Dim saved As tasklist = settings.countdowntasks
        ' The single countdown task points at a file that does not exist, so running it when the
        ' time runs out fails with an error message.
        settings.countdowntasks = New tasklist With {.a = New List(Of cdtask) From {New cdtask With {.name = "none", .location = "/nonexistent/task", .type = "file"}}}
        m.mnumodect.PerformClick()
        ui.settime(m, 0, 0, 2)
        m.tsbstart.PerformClick()
        ui.pump(300)
        Assert.Equal("Timer counting down", m.sbstatus.Text)
        ' The wait lasts until the alarm sounds or 5 s pass; answer collects the one message
        ' raised on the way, the task's error.
        Dim said As List(Of String) = ui.answer(Sub() ui.waitfor(Function() m.sbstatus.Text = "Alarm sounding", 5000))
        ' The tasks are put back before any assert, so a failing assert below cannot leave the
        ' broken task in the settings.
        settings.countdowntasks = saved
        Assert.Equal("Alarm sounding", m.sbstatus.Text)
        Assert.Equal({"Error Running Task: "}, said)
        ' At the end the seconds are 0 and start stays disabled while the alarm sounds; turning
        ' the alarm off brings back Idle and enables start.
        Assert.Equal(0D, m.ctudsec.Value)
        Assert.False(m.tsbstart.Enabled)
        m.tsbalarmoff.PerformClick()
        Assert.Equal("Idle", m.sbstatus.Text)
        Assert.True(m.tsbstart.Enabled)
    End Sub

    <Fact>
    Public Sub CountsUpAfterTheEndWhenCountupIsOn()
        Dim m As ctimermain = ui.showmain()
        m.mnumodect.PerformClick()
        settings.countup = True
        Try
            ui.settime(m, 0, 0, 1)
            m.tsbstart.PerformClick()
            ' A 1-second countdown sounds its alarm and then counts up past the end, reaching 2
            ' seconds shown in red; the current value is the assert's message.
            Assert.True(ui.waitfor(Function() m.sbstatus.Text = "Alarm sounding", 4000), m.sbstatus.Text)
            Assert.True(ui.waitfor(Function() m.ctudsec.Value = 2, 3500), m.ctudsec.Value.ToString)
            Assert.Equal(Color.Red, m.ctudsec.ForeColor)
            ' Turning the alarm off stops the count-up: 1.5 s later the seconds are back at 0 in
            ' the digit colour and the status is Idle.
            m.tsbalarmoff.PerformClick()
            ui.pump(1500)
            Assert.Equal(0D, m.ctudsec.Value)
            Assert.Equal(settings.digitcolor, m.ctudsec.ForeColor)
            Assert.Equal("Idle", m.sbstatus.Text)
        Finally
            settings.countup = False
        End Try
    End Sub

    <Fact>
    Public Sub RestartsByItselfOrOnAlarmOffWhenAutorestartIsOn()
        Dim m As ctimermain = ui.showmain()
        m.mnumodect.PerformClick()
        ' Restart on expiry is on and restart on the alarm-off button is off, so the countdown
        ' must start again by itself after the alarm.
        settings.autorestart = True
        settings.autorestartexpire = True
        settings.autorestartbutton = False
        Try
            ui.settime(m, 0, 0, 1)
            m.tsbstart.PerformClick()
            Assert.True(ui.waitfor(Function() m.sbstatus.Text = "Alarm sounding", 4000), m.sbstatus.Text)
            ' Within 1.5 s of the alarm the countdown runs again with start checked; reset then
            ' puts back the set 1 second.
            Assert.True(ui.waitfor(Function() m.sbstatus.Text = "Timer counting down", 1500), m.sbstatus.Text)
            Assert.True(m.tsbstart.Checked)
            m.tsbcdreset.PerformClick()
            Assert.Equal("Idle", m.sbstatus.Text)
            Assert.Equal(1D, m.ctudsec.Value)

            ' Now only the button restarts: the alarm still sounds 1.5 s later, and alarm off
            ' checks start and counts down again.
            settings.autorestartexpire = False
            settings.autorestartbutton = True
            m.tsbstart.PerformClick()
            Assert.True(ui.waitfor(Function() m.sbstatus.Text = "Alarm sounding", 4000), m.sbstatus.Text)
            ui.pump(1500)
            Assert.Equal("Alarm sounding", m.sbstatus.Text)
            m.tsbalarmoff.PerformClick()
            Assert.True(m.tsbstart.Checked)
            Assert.True(ui.waitfor(Function() m.sbstatus.Text = "Timer counting down", 1500), m.sbstatus.Text)
            m.tsbcdreset.PerformClick()
        Finally
            settings.autorestart = False
            settings.autorestartexpire = False
            settings.autorestartbutton = True
        End Try
    End Sub

    <Fact>
    Public Sub PauseHoldsTheTimeAndResetPutsBackTheSetTime()
        Dim m As ctimermain = ui.showmain()
        m.mnumodect.PerformClick()
        ' From 1:30, waiting for the seconds to reach 28 lets two seconds run before the pause.
        ui.settime(m, 0, 1, 30)
        m.tsbstart.PerformClick()
        Assert.True(ui.waitfor(Function() m.ctudsec.Value = 28, 3500), m.ctudsec.Value.ToString)
        m.tsbpause.PerformClick()
        Assert.Equal("Timer paused", m.sbstatus.Text)
        Assert.True(m.tsbpause.Checked)
        ' While paused the value stays at 28 through 1.5 s; start resumes it, unchecks pause, and
        ' within 1.5 s it shows 27.
        ui.pump(1500)
        Assert.Equal(28D, m.ctudsec.Value)
        m.tsbstart.PerformClick()
        Assert.False(m.tsbpause.Checked)
        Assert.True(ui.waitfor(Function() m.ctudsec.Value = 27, 1500), m.ctudsec.Value.ToString)
        ' Reset stops the countdown, and 1.5 s later the boxes hold the set 0:01:30, not the time
        ' at which it stopped.
        m.tsbcdreset.PerformClick()
        Assert.Equal("Idle", m.sbstatus.Text)
        Assert.False(m.tsbstart.Checked)
        ui.pump(1500)
        Assert.Equal({0D, 1D, 30D}, {m.ctudhour.Value, m.ctudmin.Value, m.ctudsec.Value})
    End Sub

    <Fact>
    Public Sub PresetIsAddedLoadedAndDeleted()
        Dim m As ctimermain = ui.showmain()
        Dim saved As Specialized.StringCollection = settings.timepresets
        ' An empty preset list makes the new preset the first entry; the user's list is put back
        ' in Finally.
        settings.timepresets = New Specialized.StringCollection
        Try
            m.mnumodect.PerformClick()
            ui.settime(m, 0, 2, 5)
            m.tsbpref.ShowDropDown()
            Assert.True(m.mnuaddpreset.Enabled)
            Dim said As List(Of String) = ui.answer(Sub() m.mnuaddpreset.PerformClick())
            m.tsbpref.HideDropDown()
            Assert.Equal({"Success: "}, said)
            ' The preset is stored as h:mm:ss text, 0:02:05 for two minutes and five seconds, and
            ' its menu entry is found under that same text as key.
            Assert.Equal("0:02:05", settings.timepresets(0))
            Dim item As ToolStripItem = m.mnupresets.DropDownItems("0:02:05")

            ui.settime(m, 0, 0, 0)
            item.PerformClick()
            Assert.Equal({0D, 2D, 5D}, {m.ctudhour.Value, m.ctudmin.Value, m.ctudsec.Value})

            ' The pop-up menu has its own add entry; adding 0:02:05 again gives a Duplicate
            ' message instead of a second preset.
            m.mnupresetpop.Show(m, New Point(10, 10))
            Assert.Contains(m.mnuaddpresetpop, m.mnupresetpop.Items.Cast(Of ToolStripItem))
            Assert.Equal({"Duplicate: "}, ui.answer(Sub() m.mnuaddpresetpop.PerformClick()))
            Dim popitem As ToolStripItem = m.mnupresetpop.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "0:02:05")
            ui.settime(m, 0, 0, 0)
            ' A click on a pop-up entry raises the pop-up's ItemClicked (PerformClick does not, under Mono).
            ui.raise(m.mnupresetpop, "OnItemClicked", New ToolStripItemClickedEventArgs(popitem))
            m.mnupresetpop.Close()
            Assert.Equal({0D, 2D, 5D}, {m.ctudhour.Value, m.ctudmin.Value, m.ctudsec.Value})

            m.tsbpref.ShowDropDown()
            m.mnupresets.ShowDropDown()
            ' A right-click on an entry reaches the entry's MouseUp.
            said = ui.answer(Sub() ui.raise(item, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)), "Yes")
            Assert.Equal({"Confirm Delete: "}, said)
            Assert.False(m.mnupresets.DropDownItems.ContainsKey("0:02:05"))
            Assert.DoesNotContain("0:02:05", settings.timepresets.Cast(Of String))
        Finally
            settings.timepresets = saved
            settings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub PresetShortcutIsSavedOnTheDesktopUnderItsTitleOnlyOnceOneIsGiven()
        Dim m As ctimermain = ui.showmain()
        ' The shortcut file is named after its title, so Tea break gives Tea break.lnk on the
        ' desktop.
        Dim lnk As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "Tea break.lnk")
        ui.settime(m, 0, 2, 5)
        ' The title is given once the message has closed and the dialog's message loop has gone on.
        Dim later As New Timer With {.Interval = 300}
        AddHandler later.Tick, Sub()
                                   later.Stop()
                                   Dim name As frmshortcutname = ui.forms.frmshortcutname
                                   name.TextBox1.Text = "Tea break"
                                   name.bttnok.PerformClick()
                               End Sub
        ' The first answer is a blank title, which brings an error message; the timer gives Tea
        ' break after that message has gone.
        Dim said As List(Of String) = ui.drive(Sub() m.mnupresetshortcut.PerformClick(),
                                               Sub(name As frmshortcutname)
                                                   name.TextBox1.Text = ""
                                                   name.bttnok.PerformClick()
                                                   later.Start()
                                               End Sub)
        later.Dispose()
        ' Disposed with its dialog, the message it owns is not finalized after the dialog's fonts.
        ui.forms.frmshortcutname = Nothing
        ' The shortcut's lines are read if it was written, and the file is deleted before any
        ' assert, so a failure leaves nothing on the desktop.
        Dim saved As String() = If(File.Exists(lnk), File.ReadAllLines(lnk), {})
        File.Delete(lnk)
        ui.settime(m, 0, 0, 0)
        Assert.Equal({"Error: You must enter some text. ", "Success: The shortcut has been saved to your Desktop. "}, said)
        ' The arguments carry the preset with unpadded fields: 0:02:05 set in the boxes becomes
        ' /preset=0:2:5.
        Assert.Contains("Arguments=/preset=0:2:5", saved)
    End Sub

    <Fact>
    Public Sub StopwatchListsSplitsAndResets()
        Dim m As ctimermain = ui.showmain()
        Dim splits As frmswsplit = ui.forms.frmswsplit
        m.mnumodesw.PerformClick()
        m.tsbswstart.PerformClick()
        ui.pump(400)
        Assert.Equal("Stopwatch running", m.sbstatus.Text)
        ' R clicks the reset button, which is disabled while the stopwatch runs.
        ui.raise(m, "OnKeyPress", New KeyPressEventArgs("r"c))
        ' Each pause click while the stopwatch runs records a split, so two clicks give two rows
        ' and bring up the splits window.
        m.tsbswpause.PerformClick()
        ui.pump(300)
        m.tsbswpause.PerformClick()
        Assert.True(splits.Visible)
        Assert.Equal(2, splits.lvsplit.Items.Count)
        ' Clicking start again stops the stopwatch and adds a third row, whose second column reads
        ' 3.
        m.tsbswstart.PerformClick()
        Assert.Equal("Stopwatch stopped", m.sbstatus.Text)
        Assert.Equal(3, splits.lvsplit.Items.Count)
        Assert.Equal("3", splits.lvsplit.Items(2).SubItems(1).Text)
        Assert.NotEqual("00:00:00.000", m.lblswtime.Text)
        Assert.True(m.tsbswreset.Enabled)
        ' Reset is enabled once the stopwatch has stopped; it clears the time and the splits and
        ' brings back Idle.
        m.tsbswreset.PerformClick()
        Assert.Equal("00:00:00.000", m.lblswtime.Text)
        Assert.Equal(0, splits.lvsplit.Items.Count)
        Assert.Equal("Idle", m.sbstatus.Text)
        splits.Close()
        m.mnumodect.PerformClick()
    End Sub

    <Fact>
    Public Sub ModeMenusSwitchPanelsAndButtons()
        Dim m As ctimermain = ui.showmain()
        m.mnumodeac.PerformClick()
        Assert.Equal("alarmclock", settings.mode)
        Assert.True(m.pnlac.Visible)
        Assert.False(m.pnlct.Visible)
        Assert.True(m.mnumodeac.Checked)
        Assert.False(m.mnumodect.Checked)
        ' The preferences button is a single item moved to the toolbar of the current mode, so it
        ' leaves the countdown toolbar.
        Assert.Contains(m.tsbpref, m.ToolStripac.Items.Cast(Of ToolStripItem))
        Assert.DoesNotContain(m.tsbpref, m.ToolStripct.Items.Cast(Of ToolStripItem))
        Assert.Equal("Mode: " & m.mnumodeac.Text, m.sbmode.Text)
        ' Space clicks Snooze, which is disabled while no alarm rings.
        ui.raise(m, "OnKeyPress", New KeyPressEventArgs(" "c))
        ui.pump(300)
        Assert.False(m.tsbalarmoff2.Enabled, m.sbstatus.Text)

        ' The status bar's own menu entries switch modes too, moving the preferences button each
        ' time.
        m.sbswmenuitem.PerformClick()
        Assert.Equal("stopwatch", settings.mode)
        Assert.True(m.pnlsw.Visible)
        Assert.Contains(m.tsbpref, m.ToolStripsw.Items.Cast(Of ToolStripItem))
        Assert.DoesNotContain(m.tsbpref, m.ToolStripac.Items.Cast(Of ToolStripItem))

        m.sbctmenuitem.PerformClick()
        Assert.Equal("countdown", settings.mode)
        Assert.True(m.pnlct.Visible)
        Assert.False(m.pnlsw.Visible)
        Assert.Contains(m.tsbpref, m.ToolStripct.Items.Cast(Of ToolStripItem))
        Assert.Equal("Mode: " & m.mnumodect.Text, m.sbmode.Text)
    End Sub

    <Fact>
    Public Sub AlarmDueNowRingsAndSnoozeAndOffActOnIt()
        Dim m As ctimermain = ui.showmain()
        Dim saved As alist = settings.acalarms
        m.mnumodect.PerformClick()
        ' Alarms ring at second 0 of their minute.
        Dim due As Date = Now.AddMinutes(1).AddSeconds(-Now.Second)
        ' The alarm rings on the weekday of its time, snoozes for 5 minutes up to 3 times, and
        ' does not repeat.
        Dim al As New ctalarm With {.enabled = True, .name = "tea", .time = due, .days = {Format(due, "ddd")}, .asound = "beepalarm", .snooze = True, .snoozedur = 5, .snoozerep = 3, .repeat = False, .autovol = False}
        settings.acalarms = New alist With {.alarms = New List(Of ctalarm) From {al}}
        Try
            ' The window is busy across the alarm's second, so no tick falls inside it.
            ui.waitfor(Function() Now >= New Date(due.Year, due.Month, due.Day, due.Hour, due.Minute, 0).AddMilliseconds(-300), 65000)
            Threading.Thread.Sleep(1500)
            ' The wait runs up to 65 s, over a whole minute; once the status names the alarm, the
            ' alarm-clock panel must be shown with snooze and off enabled.
            Assert.True(ui.waitfor(Function() m.sbstatus.Text = "Alarm sounding (tea)", 65000), m.sbstatus.Text)
            Assert.True(m.pnlac.Visible)
            Assert.True(m.tsbsnooze.Enabled)
            Assert.True(m.tsbalarmoff2.Enabled)

            m.tsbsnooze.PerformClick()
            Assert.False(m.tsbsnooze.Enabled)
            ' Within a second of snoozing the status shows just under 5 minutes left, such as 4 m
            ' 59 s, which starts with 4 m 5.
            Assert.True(ui.waitfor(Function() m.sbstatus.Text.StartsWith("Snoozing for 4 m 5"), 1000), m.sbstatus.Text)

            ' The snooze ends now, without a sound: its task (a script counting its runs) runs once.
            Dim task As String = Path.GetTempFileName, runs As String = task & ".runs"
            File.WriteAllText(task, "#!/bin/sh" & vbLf & "echo run >> '" & runs & "'" & vbLf)
            Process.Start("chmod", "+x " & task).WaitForExit()
            ' The snoozed alarm is read from the window's private field and is then given no
            ' sound, the script as its task, and an end time of now.
            Dim snoozed As ctalarm = GetType(ctimermain).GetField("snoozealm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m)
            snoozed.asound = ""
            snoozed.tasks = New List(Of ctalarm.taskstruct) From {New ctalarm.taskstruct With {.name = "count", .location = task, .type = "file"}}
            snoozed.newsnoozetime = Now
            ui.pump(2500)
            Assert.Equal(1, File.ReadAllLines(runs).Length)
            File.Delete(task)
            File.Delete(runs)
            Assert.Equal("Alarm time reached (tea)", m.sbstatus.Text)

            ' Snoozed again, it ends with the puzzle, whose solving turns the alarm off.
            m.tsbsnooze.PerformClick()
            ' This time the alarm has no task and a puzzle with a random picture, so ending the
            ' snooze now brings up the puzzle and its backdrop.
            snoozed.tasks = Nothing
            snoozed.puzzle = True
            snoozed.puzzleimage = "random"
            snoozed.newsnoozetime = Now
            Dim said As List(Of String) = ui.drive(Sub() ui.waitfor(Function() Not m.tsbalarmoff2.Enabled, 5000),
                                                   Sub(backdrop As puzzback)
                                                   End Sub,
                                                   Sub(p As puzzle)
                                                       ' Image i is dragged to cell (i \ 3, i Mod 3): image
                                                       ' 4 goes to (1, 1) and image 5 to (1, 2).
                                                       For i As Integer = 0 To 5
                                                           ui.drag(p, "Image" & i, i \ 3, i Mod 3)
                                                       Next
                                                       p.bttnclose.PerformClick()
                                                   End Sub)
            ui.forms.puzzback = Nothing
            ' Exactly one message was raised and none starts with threw; the non-repeating alarm
            ' has been removed, and the status returns to Idle.
            Assert.Equal(1, said.Count)
            Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
            Assert.Empty(settings.acalarms.alarms)
            Assert.False(m.tsbalarmoff2.Enabled)
            Assert.True(ui.waitfor(Function() m.sbstatus.Text = "Idle", 1000), m.sbstatus.Text)
        Finally
            settings.acalarms = saved
            m.mnumodect.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub PresetOnTheCommandLineSetsTheTime()
        Dim app As Object = Global.cooltimer.My.MyProject.Application
        ' The application's command line is set through its private InternalCommandLine, so a new
        ' window starts as if given /preset=0:0:5.
        Dim cmd As PropertyInfo = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
        cmd.SetValue(app, New ReadOnlyCollection(Of String)({"/preset=0:0:5"}))
        Dim f As New ctimermain
        Try
            ' tmralarmclock2 is off until Show and on after it, and the preset fills the boxes
            ' with 0, 0 and 5.
            Assert.False(f.tmralarmclock2.Enabled)
            ui.answer(Sub() f.Show())
            Assert.True(f.tmralarmclock2.Enabled)
            Assert.Equal({0D, 0D, 5D}, {f.ctudhour.Value, f.ctudmin.Value, f.ctudsec.Value})

            ' A preset without all three fields still lets the window start.
            cmd.SetValue(app, New ReadOnlyCollection(Of String)({"/preset=5"}))
            ' The first window and its timer are disposed before a new window is made under the
            ' short preset.
            f.tmralarmclock2.Dispose()
            f.Dispose()
            f = New ctimermain
            ui.answer(Sub() f.Show())
            Assert.True(f.tmralarmclock2.Enabled)
        Finally
            ' The command line is cleared, and the last window and its timer are disposed, even
            ' when an assert fails.
            cmd.SetValue(app, Nothing)
            f.tmralarmclock2.Dispose()
            f.Dispose()
        End Try
    End Sub

End Class
