''' <summary>
''' The alarm dialogs, the playlist maker, the puzzle and the number boxes, driven from their
''' places in the main window as a user drives them.
''' </summary>
Public Class dialogtests

    <Fact>
    Public Sub NewAlarmIsSavedWithItsDaysAndSound()
        ' Starts with no saved alarms so that each new alarm is the single one read back; the
        ' earlier list is put back and saved in Finally whatever the asserts do.
        Dim before As alist = settings.acalarms
        settings.acalarms = Nothing
        Try
            Dim said = drive(Sub() main.tsbcreatealarm.PerformClick(),
                             Sub(f As createalarm)
                                 f.txtname.Text = "weekend"
                                 ' Index 2 is the choice the asserts below expect to check only
                                 ' the first and last abbreviated day names, indexes 0 and 6,
                                 ' which are Sunday and Saturday in DayOfWeek order.
                                 f.cmboqs.SelectedIndex = 2
                                 ' The item is matched by its shown Name "Rooster", but the sound
                                 ' is saved in lower case, as the assert on asound shows.
                                 f.comboacsounds.SelectedItem = f.comboacsounds.Items.Cast(Of soundlist).First(Function(s) s.Name = "Rooster")
                                 f.Button1.PerformClick()
                             End Sub)

            Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
            Dim names() As String = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
            ' A new MySettings instance reads what was stored, so this checks what the dialog
            ' saved rather than the shared settings object it edited.
            Dim a As ctalarm = New Global.cooltimer.My.MySettings().acalarms.alarms.Single
            Assert.Equal("weekend", a.name)
            Assert.Equal({names(0), names(6)}, a.days)
            Assert.Equal("rooster", a.asound)
            Assert.False(a.soundfromfile)

            ' A one-time alarm is saved for the one day it is due, also when the only day left
            ' checked comes before that day.
            settings.acalarms = Nothing
            ' The time is picked so that the due day is never the checked day 0. On Sunday (d = 0)
            ' it is midnight, which is not later than now, so due = (0 + 1) Mod 7 = 1, Monday. On
            ' any other day it is 23:59, which is still ahead, so a Wednesday at 10:00 gives due =
            ' 3.
            Dim d As Integer = Now.DayOfWeek
            Dim t As Date = If(d = 0, Today, Today.AddMinutes(23 * 60 + 59))
            Dim due As Integer = If(t.TimeOfDay > Now.TimeOfDay, d, (d + 1) Mod 7)
            said = drive(Sub() main.tsbcreatealarm.PerformClick(),
                         Sub(f As createalarm)
                             ' Only the first day button, Sunday, stays checked, and it comes
                             ' before the due day in both cases above.
                             Dim days = f.ts_days.Items.Cast(Of ToolStripButton).ToList
                             days(0).Checked = True
                             days.Skip(1).ToList.ForEach(Sub(b) b.Checked = False)
                             f.chkrepeat.Checked = False
                             f.alarmtime.Value = t
                             f.Button1.PerformClick()
                         End Sub)
            Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
            ' A one-time alarm keeps just the due day's name, not the checked Sunday.
            Assert.Equal({names(due)}, New Global.cooltimer.My.MySettings().acalarms.alarms.Single.days)
        Finally
            ' The earlier alarms are restored and saved so later tests read the stored list they
            ' expect.
            settings.acalarms = before
            settings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub PlaylistMadeForAnAlarmListsItsFilesAndBecomesItsSound()
        Dim folder As String = settings.lastmediafolder
        ' The folder has a random name so runs cannot collide; the wav files are never written,
        ' because only their paths go into the playlist.
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName
        Dim files() As String = {"a.wav", "b.wav", "c.wav"}.Select(Function(n) IO.Path.Combine(dir, n)).ToArray
        ' The playlist is saved under My Music\Playlists with the name typed below, so this is the
        ' file the asserts read.
        Dim wpl As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "Playlists", "dialogtests.wpl")
        Dim sound As String = Nothing
        Try
            Dim said = drive(Sub() main.tsbcreatealarm.PerformClick(),
                             Sub(f As createalarm)
                                 f.bttncrpl.PerformClick()
                                 ' The shown text and the selected value are joined, so one assert
                                 ' checks both the "<File>" entry and the new playlist's path.
                                 sound = f.comboacsounds.Text & " " & f.comboacsounds.SelectedValue.ToString
                                 f.Button2.PerformClick()
                             End Sub,
                             Sub(p As crplaylist)
                                 p.txtname.Text = "dialogtests"
                                 For Each fl As String In files
                                     p.ListView1.Items.Add(fl)
                                 Next
                                 ' Removing the middle entry means the saved playlist must list
                                 ' only a.wav and c.wav, in order.
                                 p.ListView1.Items(1).Selected = True
                                 p.tsdel.PerformClick()
                                 ' Saving brings up a confirmation, which the third handler
                                 ' answers with Yes.
                                 p.bttnsav.PerformClick()
                             End Sub,
                             Sub(confirm As Form) press(confirm, "Yes"))

            Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
            ' The XML axis takes every media element at any depth and reads its src attribute.
            Dim listed = XDocument.Load(wpl)...<media>.Select(Function(m) m.@src)
            Assert.Equal({files(0), files(2)}, listed)
            Assert.Equal("<File> " & Environment.GetFolderPath(Environment.SpecialFolder.MyMusic) & "\Playlists\dialogtests.wpl", sound)
        Finally
            ' Cleanup removes the playlist and the temp folder and puts back the last media folder
            ' the dialog may have changed.
            IO.File.Delete(wpl)
            IO.Directory.Delete(dir, True)
            settings.lastmediafolder = folder
        End Try
    End Sub

    <Fact>
    Public Sub CloneAddsACopyOnlyUpToTheFreeEditionsTwoAlarms()
        Dim before As alist = settings.acalarms
        ' The one alarm has a task pointing at a file that does not exist, so the copy must keep
        ' the task's location as written.
        settings.acalarms = New alist With {.alarms = New List(Of ctalarm) From {
            New ctalarm With {.name = "work", .enabled = True, .time = New Date(2024, 1, 1, 6, 30, 0), .days = {"Mon", "Tue"}, .asound = "birds", .snoozedur = 5, .snoozerep = 3, .marqueecolor = "Red",
                              .tasks = New List(Of ctalarm.taskstruct) From {New ctalarm.taskstruct With {.name = "moved", .location = "/nonexistent/moved.sh", .type = "file"}}}}}
        Try
            Dim said = drive(Sub() main.tsbmanagealarms.PerformClick(),
                             Sub(m As managealarms)
                                 m.lvalarms.Items(0).Selected = True
                                 ' The first clone opens createalarm, which the second handler
                                 ' names "copy" and saves, giving two alarms.
                                 m.ToolStripButton5.PerformClick()
                                 m.lvalarms.Items(0).Selected = True
                                 ' With two alarms saved, this second clone must meet the free
                                 ' edition's limit; the ctddlg it shows is cancelled by the last
                                 ' handler.
                                 m.ToolStripButton5.PerformClick()
                                 m.ToolStripButton4.PerformClick()
                             End Sub,
                             Sub(f As createalarm)
                                 f.txtname.Text = "copy"
                                 f.Button1.PerformClick()
                             End Sub,
                             Sub(limit As ctddlg) limit.Cancel_Button.PerformClick())

            Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
            ' The limit message has to appear among what was said, even though the last handler
            ' just cancels it.
            Assert.Contains(said, Function(s) s.Contains("only allows setting 2 alarms"))
            Dim saved As List(Of ctalarm) = New Global.cooltimer.My.MySettings().acalarms.alarms
            Assert.Equal({"work", "copy"}, saved.Select(Function(a) a.name))
            Assert.Equal({"Mon", "Tue"}, saved(1).days)
            Assert.Equal("birds", saved(1).asound)
            Assert.Equal("/nonexistent/moved.sh", saved(1).tasks.Single.location)
        Finally
            settings.acalarms = before
            settings.Save()
            ' The held manager form is dropped so a later test does not get this one back.
            forms.managealarms = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheAlarmOnlyWhenConfirmed()
        Dim before As alist = settings.acalarms
        settings.acalarms = New alist With {.alarms = New List(Of ctalarm) From {
            New ctalarm With {.name = "keep", .days = {"Mon"}}, New ctalarm With {.name = "drop", .days = {"Sun"}}}}
        Dim afterno As Integer
        Try
            Dim said = drive(Sub() main.tsbmanagealarms.PerformClick(),
                             Sub(m As managealarms)
                                 m.lvalarms.Items(1).Selected = True
                                 ' The first delete is answered No by the second handler, so the
                                 ' count read next must still be 2.
                                 m.ToolStripButton3.PerformClick()
                                 afterno = m.lvalarms.Items.Count
                                 ' The second delete is answered Yes by the third handler, which
                                 ' leaves only "keep" saved.
                                 m.ToolStripButton3.PerformClick()
                                 m.ToolStripButton4.PerformClick()
                             End Sub,
                             Sub(confirm As Form) press(confirm, "No"),
                             Sub(confirm As Form) press(confirm, "Yes"))

            Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
            Assert.Equal(2, afterno)
            Assert.Equal({"keep"}, New Global.cooltimer.My.MySettings().acalarms.alarms.Select(Function(a) a.name))
        Finally
            settings.acalarms = before
            settings.Save()
            forms.managealarms = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The puzzle comes up over its backdrop as a sounding alarm shows it. Pieces are dragged onto
    ''' a taken cell (its piece goes back to the tray), outside the grid, and into a full grid with
    ''' two pieces swapped; the solved puzzle's button then ends the backdrop too.
    ''' </summary>
    <Fact>
    Public Sub PuzzleIsSolvedOnlyWithEveryPieceAtItsHomeCell()
        Dim solved As New List(Of Boolean)
        ' The backdrop's handler does nothing, so the dialog stays up until the puzzle handler
        ' closes it.
        Dim said = drive(Sub() forms.puzzback.ShowDialog(main),
                         Sub(backdrop As puzzback)
                         End Sub,
                         Sub(p As puzzle)
                             ' Pieces are dragged by name to a grid cell given as two numbers in
                             ' the order these calls use. ImageN's home is (N \ 3, N Mod 3), so
                             ' Image4 belongs at (1, 1). Image0 dropped on Image1's cell sends
                             ' Image1 back to the tray, and (-1, -1) lies outside the grid.
                             drag(p, "Image1", 0, 0)
                             drag(p, "Image0", 0, 0)
                             drag(p, "Image2", -1, -1)
                             ' The close button's Enabled state is read as the puzzle's solved
                             ' flag.
                             solved.Add(p.bttnclose.Enabled)
                             drag(p, "Image1", 0, 1)
                             drag(p, "Image2", 0, 2)
                             drag(p, "Image3", 1, 0)
                             ' Image4 and Image5 fill the grid in each other's home cells, so a
                             ' full grid must still read as unsolved.
                             drag(p, "Image4", 1, 2)
                             drag(p, "Image5", 1, 1)
                             solved.Add(p.bttnclose.Enabled)
                             ' Image4 dropped on Image5's cell sends Image5 to the tray, which
                             ' frees (1, 2) for it.
                             drag(p, "Image4", 1, 1)
                             drag(p, "Image5", 1, 2)
                             solved.Add(p.bttnclose.Enabled)
                             p.bttnclose.PerformClick()
                         End Sub)

        ' The backdrop form is dropped so a later test gets a new one.
        forms.puzzback = Nothing
        Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
        Assert.Equal({False, False, True}, solved)
    End Sub

    <Fact>
    Public Sub CancelPutsBackTheSavedBackgroundAfterAPreview()
        ' The three panels' images are kept so Finally can restore them whatever the dialog did.
        Dim before() As Image = {main.pnlct.BackgroundImage, main.pnlac.BackgroundImage, main.pnlsw.BackgroundImage}
        Dim saved As Image = Nothing
        Try
            Dim said = drive(Sub() main.mnubgimg.PerformClick(),
                             Sub(f As images)
                                 ' Taking the thumbnail after the saved one, wrapping with Mod,
                                 ' makes the hover preview a different image. With five thumbnails
                                 ' and bgimg 4, it picks (4 + 1) Mod 5 = 0.
                                 Dim other As Control = f.Panel1.Controls((settings.bgimg + 1) Mod f.Panel1.Controls.Count)
                                 raise(other, "OnMouseHover", EventArgs.Empty)
                                 raise(other, "OnMouseLeave", EventArgs.Empty)
                                 saved = f.Panel1.Controls(settings.bgimg).BackgroundImage
                                 f.Cancel_Button.PerformClick()
                             End Sub)

            Assert.DoesNotContain(said, Function(s) s.StartsWith("threw"))
            ' After Cancel, the saved background has to be back on at least one of the panels
            ' despite the preview.
            Assert.Contains(saved, {main.pnlct.BackgroundImage, main.pnlac.BackgroundImage, main.pnlsw.BackgroundImage})
            ' the close box puts it back as Cancel does
            Dim hovered As Image = Nothing
            drive(Sub() main.mnubgimg.PerformClick(),
                  Sub(f As images)
                      Dim other As Control = f.Panel1.Controls((settings.bgimg + 1) Mod f.Panel1.Controls.Count)
                      hovered = other.BackgroundImage
                      raise(other, "OnMouseHover", EventArgs.Empty)
                      raise(other, "OnMouseLeave", EventArgs.Empty)
                      f.Close()
                  End Sub)
            ' Closing the dialog must leave the hovered preview on none of the panels.
            Assert.DoesNotContain(hovered, {main.pnlct.BackgroundImage, main.pnlac.BackgroundImage, main.pnlsw.BackgroundImage})
        Finally
            main.pnlct.BackgroundImage = before(0)
            main.pnlac.BackgroundImage = before(1)
            main.pnlsw.BackgroundImage = before(2)
        End Try
    End Sub

    <Fact>
    Public Sub TypedNumberOutOfRangeKeepsTheLastValue()
        Using n As New nud With {.Minimum = 0, .Maximum = 59, .Value = 30}
            ' In an UpDownBase control, the second child control is the edit box that takes the
            ' typing.
            Dim tb As TextBox = CType(n.Controls(1), TextBox)
            ' Each keystroke raises the key-down handler first and then sets the text it would
            ' produce, as real typing does.
            Dim type = Sub(key As Keys, text As String)
                           raise(n, "OnTextBoxKeyDown", tb, New KeyEventArgs(key))
                           tb.Text = text
                       End Sub
            type(Keys.D7, "7")
            ' 75 is above the Maximum of 59, so the value stays at the 7 typed before.
            type(Keys.D5, "75")
            Assert.Equal(7D, n.Value)
            type(Keys.OemMinus, "-")
            ' -5 is below the Minimum of 0, so the value again stays 7.
            type(Keys.D5, "-5")
            Assert.Equal(7D, n.Value)
        End Using
    End Sub

End Class
