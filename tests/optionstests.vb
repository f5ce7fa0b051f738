Imports System.Configuration
Imports System.IO

''' <summary>
''' The preferences dialog as the main window opens it (Tools > Preferences, Tools > Countdown alarm).
''' </summary>
Public Class optionstests

    ''' <summary>
    ''' Records the current value of every property the settings class declares, keyed by name, so a
    ''' test can restore them after changing settings or letting a dialog save.
    ''' </summary>
    Private Function keep() As Dictionary(Of String, Object)
        Return settings.Properties.Cast(Of SettingsProperty).ToDictionary(Function(p) p.Name, Function(p) settings(p.Name))
    End Function

    ''' <summary>
    ''' Writes each recorded value back and saves; the Save matters because the tests read the saved
    ''' file through new MySettings instances, and a later test would otherwise see this test's
    ''' values.
    ''' </summary>
    Private Sub putback(ByVal old As Dictionary(Of String, Object))
        For Each kv In old
            settings(kv.Key) = kv.Value
        Next
        settings.Save()
    End Sub

    ''' <summary>
    ''' Preferences is opened from the main menu, and the first drive step answers the options
    ''' dialog itself, so that dialog's caption is left out of seen and only further dialogs would
    ''' appear there.
    ''' </summary>
    <Fact>
    Public Sub OkStoresWhatTheControlsHoldAndAppliesTheLook()
        Dim old = keep()
        Dim seen = drive(Sub() main.mnupref.PerformClick(), Sub(o As options)
                                                                o.chkontop.Checked = True
                                                                o.cmbosumode.SelectedIndex = 3
                                                                o.cpdigits.SelectedValue = Color.Yellow
                                                                o.volcontrolct.Value = 40
                                                                o.comboSounds.SelectedValue = "rooster"
                                                                o.OK_Button.PerformClick()
                                                            End Sub)
        Try
            ' An empty list means OK closed the dialog without opening a message box or any other
            ' modal window.
            Assert.Empty(seen)
            ' A fresh MySettings reads the saved file, so these checks show that OK saved the
            ' values rather than only setting them in memory.
            Dim restarted As New Global.cooltimer.My.MySettings()
            Assert.True(restarted.ontop)
            Assert.Equal(3, restarted.sumode)
            ' Colours are compared by ToArgb because Color equality also compares whether a colour
            ' is named, and a reloaded colour need not carry the name Yellow.
            Assert.Equal(Color.Yellow.ToArgb, restarted.digitcolor.ToArgb)
            Assert.Equal(40, restarted.ct_volume)
            Assert.Equal("rooster", restarted.asound)
            ' The chosen digit colour must also reach the main window's hour box at once, which is
            ' the look OK applies.
            Assert.Equal(Color.Yellow.ToArgb, main.ctudhour.ForeColor.ToArgb)
        Finally
            putback(old)
            ' With the settings put back, OK is clicked once more with nothing changed, so the
            ' dialog applies the restored look to the main window instead of leaving yellow
            ' digits.
            drive(Sub() main.mnupref.PerformClick(), Sub(o As options) o.OK_Button.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub ResetBringsBackTheDefaults()
        Dim old = keep()
        ' The main window's place is kept here and set back in Finally, along with the settings.
        Dim loc As Point = main.Location
        ' Non-default values are saved first so the reset has something to undo: volume 40 against
        ' the default 75, on-top switched on, and two tasks, one pointing at the existing test
        ' assembly and one at a path that does not exist.
        settings.ct_volume = 40
        settings.ontop = True
        settings.countdowntasks = New tasklist With {.a = New List(Of cdtask) From {New cdtask With {.name = "timer", .location = GetType(options).Assembly.Location, .type = "file"},
                                                                             New cdtask With {.name = "moved", .location = "/nonexistent/moved.sh", .type = "file"}}}
        settings.Save()
        Dim vol, tasks As Integer, ontop As Boolean
        Dim seen = drive(Sub() main.mnupref.PerformClick(), Sub(o As options)
                                                                ' Button2 asks for confirmation and the second step
                                                                ' clicks Yes; because drive leaves out the first
                                                                ' dialog, that confirmation is the single entry in
                                                                ' seen.
                                                                o.Button2.PerformClick()
                                                                vol = o.volcontrolct.Value
                                                                ontop = o.chkontop.Checked
                                                                tasks = o.lvtasks.Items.Count
                                                                ' Cancel is pressed after the controls are read, so
                                                                ' the saved volume checked below shows that the
                                                                ' reset saves on its own, not through OK.
                                                                o.Cancel_Button.PerformClick()
                                                            End Sub,
                         Sub(confirm As Form) press(confirm, "Yes"))
        Try
            Assert.StartsWith("Confirm", seen.Single)
            Assert.Equal(75, vol)
            Assert.False(ontop)
            Assert.Equal(0, tasks)
            Assert.Equal(75, New Global.cooltimer.My.MySettings().ct_volume)
        Finally
            putback(old)
            main.Location = loc
        End Try
    End Sub

    <Fact>
    Public Sub AProgramShortcutIsTheOneTaskAndASecondTaskShowsTheUpgradeDialog()
        ' A new folder with a random name under the temp path holds the shortcut and is deleted
        ' once the dialogs are done.
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
        Dim target As String = GetType(options).Assembly.Location
        ' The Windows shell object writes a .lnk shortcut whose target is the test assembly.
        Dim lnk As New IWshRuntimeLibrary.WshShell
        Dim sc As IWshRuntimeLibrary.IWshShortcut = lnk.CreateShortcut(Path.Combine(dir, "timer.lnk"))
        sc.TargetPath = target
        sc.Save()
        Dim items As ListViewItem() = Nothing
        ' Adding a file task opens a file dialog that the second step fills with the shortcut;
        ' then trying to add a Web address as well opens the ctddlg dialog, which the third step
        ' cancels.
        Dim seen = drive(Sub() main.mnucdalarm.PerformClick(), Sub(o As options)
                                                                   o.bttntaskfile.PerformClick()
                                                                   o.bttntaskurl.PerformClick()
                                                                   items = o.lvtasks.Items.Cast(Of ListViewItem).ToArray
                                                                   o.Cancel_Button.PerformClick()
                                                               End Sub,
                         Sub(filedialog As Form) choosefile(filedialog, Path.Combine(dir, "timer.lnk")),
                         Sub(upgrade As ctddlg) upgrade.Cancel_Button.PerformClick())
        Directory.Delete(dir, True)
        ' Those two dialogs are the entries of seen, with the file dialog first, so the upgrade
        ' text is in the second entry.
        Assert.Equal(2, seen.Count)
        Assert.Contains("only allows one task", seen(1))
        ' The single task bears the shortcut's name without .lnk, and its Tag holds the shortcut's
        ' target rather than the .lnk path.
        Assert.Equal({"timer"}, items.Select(Function(i) i.Text))
        Assert.Equal(target, items(0).Tag)
    End Sub

    ''' <summary>
    ''' A Web address is added as the task of the countdown (Preferences) and of an alarm (the alarm
    ''' dialog), with the default browser's icon, and both dialogs load it again.
    ''' </summary>
    <Fact>
    Public Sub AWebAddressTaskIsKeptAndLoadsAgainInPreferencesAndTheAlarmDialog()
        Dim old = keep()
        Dim url As String = "http://example.invalid/tea"
        ' Both task lists start empty, so afterwards each holds exactly the one address added
        ' here.
        settings.countdowntasks = Nothing
        settings.acalarms = Nothing
        Dim typeurl = Sub(add As addurltask)
                          add.txturl.Text = url
                          add.OK_Button.PerformClick()
                      End Sub
        Dim loaded As New List(Of String)
        ' Records each item as its Tag, Name, image index and the size of the list's image list;
        ' an address item is expected to read as the address, then url, then 0/1.
        Dim show = Sub(lv As ListView) loaded.AddRange(lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Tag.ToString & " " & i.Name & " " & i.ImageIndex & "/" & lv.SmallImageList.Images.Count))
        Try
            Dim seen = drive(Sub() main.mnucdalarm.PerformClick(), Sub(o As options)
                                                                       o.bttntaskurl.PerformClick()
                                                                       show(o.lvtasks)
                                                                       o.OK_Button.PerformClick()
                                                                   End Sub, typeurl)
            ' Opens the page again and only records what it loaded, then cancels.
            seen.AddRange(drive(Sub() main.mnucdalarm.PerformClick(), Sub(o As options)
                                                                          show(o.lvtasks)
                                                                          o.Cancel_Button.PerformClick()
                                                                      End Sub))
            ' Creates an alarm with the same address as its task; the check on acalarms below
            ' confirms that Button1 stored it.
            seen.AddRange(drive(Sub() main.tsbcreatealarm.PerformClick(), Sub(f As createalarm)
                                                                              f.bttntaskurl.PerformClick()
                                                                              show(f.lvtasks)
                                                                              f.Button1.PerformClick()
                                                                          End Sub, typeurl))
            ' In the alarm manager the first alarm is selected, and ToolStripButton2 opens it in
            ' createalarm, where the second step records the loaded task and closes the dialog
            ' with Button2.
            seen.AddRange(drive(Sub() main.tsbmanagealarms.PerformClick(), Sub(m As managealarms)
                                                                               m.lvalarms.Items(0).Selected = True
                                                                               m.ToolStripButton2.PerformClick()
                                                                               m.ToolStripButton4.PerformClick()
                                                                           End Sub,
                                Sub(f As createalarm)
                                    show(f.lvtasks)
                                    f.Button2.PerformClick()
                                End Sub))
            ' A step that threw is listed as threw and its dialog is closed, so this catches
            ' failures inside the dialogs that would otherwise only shorten the loaded list.
            Assert.DoesNotContain(seen, Function(s) s.StartsWith("threw"))
            ' Four loads in order: Preferences after adding, Preferences reopened, the new alarm,
            ' and the same alarm opened again for editing.
            Assert.Equal(Enumerable.Repeat(url & " url 0/1", 4), loaded)
            Dim saved As New Global.cooltimer.My.MySettings()
            Assert.Equal(url, saved.countdowntasks.a.Single.location)
            Assert.Equal(url, saved.acalarms.alarms.Single.tasks.Single.location)
        Finally
            putback(old)
            ' Clears the manager's default instance so a later test gets a new one.
            forms.managealarms = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub TheSoundListOffersTheBuiltInSoundsAndTheBrowsedFile()
        ' Browsing changes the last media folder setting, so it is kept here and set back after
        ' the dialogs.
        Dim folder As String = settings.lastmediafolder
        Dim wav As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".wav")
        ' A one-byte file is enough here, because only its name is chosen and listed.
        File.WriteAllBytes(wav, {0})
        Dim before, after As String(), wsounds As Integer, chosen As String = Nothing
        ' The steps answer the options dialog, then the file dialog with the temporary file, then
        ' the confirmation shown after the choice, by pressing OK.
        Dim seen = drive(Sub() main.mnucdalarm.PerformClick(), Sub(o As options)
                                                                   before = o.comboSounds.Items.Cast(Of soundlist).Select(Function(x) x.Name).ToArray
                                                                   wsounds = o.cmbwsounds.Items.Count
                                                                   o.bttnbrowse.PerformClick()
                                                                   after = o.comboSounds.Items.Cast(Of soundlist).Select(Function(x) x.Name).ToArray
                                                                   chosen = o.comboSounds.SelectedItem.ToString & " " & o.comboSounds.SelectedValue
                                                                   o.Cancel_Button.PerformClick()
                                                               End Sub,
                         Sub(filedialog As Form) choosefile(filedialog, wav),
                         Sub(selected As Form) press(selected, "OK"))
        File.Delete(wav)
        settings.lastmediafolder = folder
        ' There are sixteen built-in entries starting with <No Sound>, while the Windows sounds
        ' list holds fifteen.
        Assert.Equal(16, before.Length)
        Assert.Equal("<No Sound>", before(0))
        Assert.Equal(15, wsounds)
        ' Browsing appends one <File> entry after the built-in ones and selects it; its value is
        ' the file's full path.
        Assert.Equal(before.Concat({"<File>"}), after)
        Assert.Equal("<File> " & wav, chosen)
        Assert.StartsWith("File Selected", seen.Last)
    End Sub

    <Fact>
    Public Sub APickerSelectsOnlyItsOwnColoursAndASoundItemReadsAsItsName()
        Using cp As New ColorPicker
            cp.AddDigitColors()
            ' An unnamed colour with red's ARGB selects the item holding the named Color.Red, so
            ' the picker matches by ARGB while its items keep named colours.
            cp.SelectedValue = Color.FromArgb(255, 0, 0)
            Assert.Equal(Color.Red, cp.SelectedItem.Color)
            ' A value that matches none of its colours leaves nothing selected.
            cp.SelectedValue = Color.FromArgb(151, 89, 219)
            Assert.Null(cp.SelectedItem)
        End Using
        ' A soundlist item reads as its name, not its path, which is what the sound list test
        ' above compares.
        Assert.Equal("<File>", New soundlist("<File>", "/tmp/a.wav").ToString)
    End Sub

End Class
