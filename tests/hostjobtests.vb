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

    Private ReadOnly Property s As Global.cooltimer.My.MySettings
        Get
            Return Global.cooltimer.My.MySettings.Default
        End Get
    End Property

    ' The program's default instances, typed (forms in ui is late-bound and misses Friend members).
    Private ReadOnly Property my As Global.cooltimer.My.MyProject.MyForms
        Get
            Return Global.cooltimer.My.MyProject.Forms
        End Get
    End Property

    Private ReadOnly Property main As ctimermain
        Get
            Return my.ctimermain
        End Get
    End Property

    ''' <summary>
    ''' Runs job and closes every modal dialog it opens, after reading its caption, its labels and
    ''' a message box's own text (Mono draws that without a Label). The dialog inside, when given,
    ''' stays open while script runs on it and is closed after.
    ''' </summary>
    Private Function said(ByVal job As Action, Optional ByVal inside As Form = Nothing, Optional ByVal script As Action = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim started As Boolean
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If Not (f.Modal AndAlso f.Visible) Then Continue For
                                   If f Is inside Then
                                       If Not started Then f.BeginInvoke(Sub()
                                                                             script()
                                                                             f.Close()
                                                                         End Sub)
                                       started = True
                                   Else
                                       Dim m As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       seen.Add(f.Text & ": " & If(m Is Nothing, "", m.GetValue(f) & " ") & labels(f))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            job()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    Private Function labels(ByVal c As Control) As String
        Return String.Concat(c.Controls.Cast(Of Control).Select(Function(x) If(TypeOf x Is Label, x.Text & " ", "") & labels(x)))
    End Function

    ' Raises a private On... method: a double-click on the tray icon, a click on a check box.
    Private Sub raise(ByVal target As Object, ByVal name As String)
        target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(EventArgs)}, Nothing).Invoke(target, {EventArgs.Empty})
    End Sub

    ' Lets the message loop run until done holds, for at most ms milliseconds.
    Private Sub until(ByVal done As Func(Of Boolean), ByVal ms As Integer)
        Dim w As Stopwatch = Stopwatch.StartNew
        While Not done() AndAlso w.ElapsedMilliseconds < ms
            pump(50)
        End While
    End Sub

    <Fact>
    Public Sub ClosingGoesToTheTrayWhoseMenuAndDoubleClickBringTheWindowBack()
        said(Sub() main.Show())
        Dim old() As Boolean = {s.minexit, s.showexitmsg}
        s.minexit = True : s.showexitmsg = True
        Try
            ' The first close explains (exitdlg); with its box ticked it does not ask again.
            Dim seen = said(Sub()
                                my.exitdlg.chkdontshow.Checked = True
                                main.Close()
                            End Sub)
            Assert.False(main.Visible)
            Assert.False(main.IsDisposed)
            Assert.True(main.tray.Visible)
            Assert.StartsWith("Cool Timer: Cool Timer keeps running in the notification area", seen(0))
            Assert.StartsWith("Try Cool Timer Deluxe:", seen(1))
            Assert.False(s.showexitmsg)
            raise(main.tray, "OnDoubleClick")
            Assert.True(main.Visible)

            seen = said(Sub() main.Close())
            Assert.StartsWith("Try Cool Timer Deluxe:", Assert.Single(seen))
            Assert.False(main.Visible)
            main.OpenToolStripMenuItem.PerformClick()
            Assert.True(main.Visible)

            seen = said(Sub()
                            main.mnutraypref.PerformClick()
                            main.HelpToolStripMenuItem2.PerformClick()
                            main.mnutrayabout.PerformClick()
                        End Sub)
            Assert.StartsWith("Preferences:", seen(0))
            Assert.Contains("ctc.chm", seen(1))
            Assert.StartsWith("About cooltimer:", seen(2))
        Finally
            my.exitdlg.chkdontshow.Checked = False
            s.minexit = old(0) : s.showexitmsg = old(1)
        End Try
    End Sub

    <Fact>
    Public Sub AboutHelpAndEveryLinkOpenWhatTheyNameOrSayWhereToGo()
        Dim seen = said(Sub()
                            main.mnuabout.PerformClick()
                            main.mnuhelpcontents.PerformClick()
                        End Sub)
        Assert.StartsWith("About cooltimer: ", seen(0))
        Assert.Contains("Version " & GetType(ctimermain).Assembly.GetName.Version.ToString, seen(0))
        Assert.Contains("ct.chm", seen(1))

        ' No browser or mail program here: each link's own message names its address.
        Dim links As New Dictionary(Of ToolStripItem, String) From {
            {main.mnusharefb, "vendor.example/share/fb"}, {main.mnusharetwitter, "vendor.example/share/twitter"},
            {main.mnusharepint, "vendor.example/share/pin"}, {main.mnusharegplus, "vendor.example/share/gplus"},
            {main.mnushareemail, "send an email"}, {main.mnudonate, "vendor.example/thanks.php?name=Cool Timer"},
            {main.mnufeedback, "technicalsupport@vendor.example"}, {main.ToolStripMenuItem4, "cool_timer_deluxe.shtml"}}
        For Each l In links
            Assert.Contains(l.Value, Assert.Single(said(Sub() l.Key.PerformClick())))
        Next
        seen = said(Sub() main.ToolStripMenuItem2.PerformClick(), my.ctddlg, Sub() my.ctddlg.OK_Button.PerformClick())
        Assert.Contains("store.example/ctdeluxe", Assert.Single(seen))
    End Sub

    <Fact>
    Public Sub TheSystemVolumeRisesToTheChosenLevelWhileTheAlarmSoundsAndComesBack()
        said(Sub() main.Show())
        Dim vol As AudioEndpointVolume = New MMDeviceEnumerator().GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia).AudioEndpointVolume
        Dim old As Object() = {s.autovol, s.ct_volume, s.acalarms, s.mode, vol.MasterVolumeLevelScalar}
        vol.MasterVolumeLevelScalar = 0.2F
        s.autovol = True : s.ct_volume = 90
        Try
            ' A countdown of one second.
            main.mnumodect.PerformClick()
            main.ctudsec.Value = 1
            main.tsbstart.PerformClick()
            said(Sub() until(Function() main.sbstatus.Text = "Alarm sounding", 5000))
            Assert.Equal(0.9F, vol.MasterVolumeLevelScalar)
            main.tsbalarmoff.PerformClick()
            Assert.Equal(0.2F, vol.MasterVolumeLevelScalar)

            ' An alarm at the next minute, with its own level and fade-in.
            Dim al As New ctalarm With {.enabled = True, .name = "fade", .time = Now.AddMinutes(1), .days = CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames,
                                        .asound = "beepalarm", .loopsound = True, .volume = 60, .autovol = True, .fadein = True}
            s.acalarms = New alist With {.alarms = New List(Of ctalarm) From {al}}
            said(Sub() until(Function() main.tsbalarmoff2.Enabled, 65000))
            Assert.Equal(0.6F, vol.MasterVolumeLevelScalar)
            Dim first As Integer = main.mplayer.settings.volume
            Assert.InRange(first, 0, 2)
            pump(1200)
            Assert.InRange(main.mplayer.settings.volume, first + 2, 75)
            main.tsbalarmoff2.PerformClick()
            Assert.Equal(0.2F, vol.MasterVolumeLevelScalar)
        Finally
            s.autovol = old(0) : s.ct_volume = old(1) : s.acalarms = old(2) : vol.MasterVolumeLevelScalar = old(4)
            main.ctudsec.Value = 0
            If old(3) = "countdown" Then main.mnumodect.PerformClick() Else If old(3) = "alarmclock" Then main.mnumodeac.PerformClick() Else main.mnumodesw.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub TheFreeEditionsChecksShowTheUpgradeDialogAndDoNothingMore()
        Dim old As alist = s.acalarms
        s.acalarms = New alist With {.alarms = New List(Of ctalarm) From {New ctalarm With {.days = {}}, New ctalarm With {.days = {}}}}
        Try
            ' A third alarm, a second window.
            Dim seen = said(Sub()
                                main.tsbcreatealarm.PerformClick()
                                main.ToolStripMenuItem2.PerformClick()
                            End Sub)
            Assert.Equal(2, s.acalarms.alarms.Count)

            ' A second task, recording (Tools > Countdown alarm) and the four check boxes of the preferences.
            Dim o As options = my.options
            Dim after As New List(Of Boolean)
            seen.AddRange(said(Sub() main.mnucdalarm.PerformClick(), o, Sub()
                                                                         Dim mine As ListViewItem = o.lvtasks.Items.Add("first")
                                                                         Dim n As Integer = o.lvtasks.Items.Count
                                                                         o.bttntaskfile.PerformClick()
                                                                         after.Add(o.lvtasks.Items.Count = n)
                                                                         o.lvtasks.Items.Remove(mine)
                                                                         o.bttnrec.PerformClick()
                                                                         For Each c As CheckBox In {o.chkpreventhib, o.chkstartwin, o.chkshowmarquee, o.chkautoadjvol}
                                                                             c.Checked = False
                                                                             raise(c, "OnClick")
                                                                             after.Add(Not c.Checked)
                                                                         Next
                                                                     End Sub))
            Assert.Equal(8, seen.Count)
            Assert.All(seen, Sub(x) Assert.Contains("Enjoy all of these features with Cool Timer Deluxe", x))
            Assert.Equal({True, True, True, True, True}, after)
        Finally
            s.acalarms = old
        End Try
    End Sub

    <Fact>
    Public Sub ASecondStartBringsTheRunningWindowToTheFront()
        said(Sub() main.Show())
        main.Hide()
        Dim app As New Global.cooltimer.mainns.Program
        Dim p As Type = app.GetType
        p.GetField("Instance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, app)
        p.GetMethod("OnStartupNextInstance", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {New StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)(New List(Of String)), True)})
        Assert.True(main.Visible)
    End Sub

End Class
