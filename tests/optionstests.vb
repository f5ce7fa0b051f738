Imports System.Configuration
Imports System.IO

''' <summary>
''' The preferences dialog as the main window opens it (Tools > Preferences, Tools > Countdown alarm).
''' </summary>
Public Class optionstests

    Private ReadOnly Property s As Global.cooltimer.My.MySettings
        Get
            Return Global.cooltimer.My.MySettings.Default
        End Get
    End Property

    Private ReadOnly Property main As ctimermain
        Get
            Return forms.ctimermain
        End Get
    End Property

    ''' <summary>
    ''' Opens the dialog through menu and runs script on it from the message loop. Every other
    ''' dialog that shows up is answered: a file dialog picks file, the others click Yes, OK or
    ''' No Thanks; one still open 3 seconds later is closed. Returns the captions and texts of
    ''' those dialogs.
    ''' </summary>
    Private Function prefs(ByVal menu As ToolStripItem, ByVal script As Action(Of options), Optional ByVal file As String = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim age As New Dictionary(Of Form, Integer)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                   If Not age.ContainsKey(f) Then
                                       age(f) = 0
                                       If TypeOf f Is options Then
                                           f.BeginInvoke(Sub() run(f, Sub() script(f)))
                                       Else
                                           seen.Add(f.Text & ": " & String.Join(" ", all(f).OfType(Of Label).Select(Function(l) l.Text)))
                                           f.BeginInvoke(Sub() run(f, Sub() reply(f, file)))
                                       End If
                                   ElseIf Not TypeOf f Is options Then
                                       age(f) += 1
                                       If age(f) = 20 Then f.Close()
                                   End If
                               Next
                               For Each f As Form In age.Keys.Where(Function(x) Not x.Visible).ToList
                                   age.Remove(f)
                               Next
                           End Sub
        t.Start()
        Try
            menu.PerformClick()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ' A failure inside the dialog closes it, so the test ends instead of waiting.
    Private Sub run(ByVal f As Form, ByVal job As Action)
        Try
            job()
        Catch ex As Exception
            Console.WriteLine(ex)
            f.Close()
        End Try
    End Sub

    Private Sub reply(ByVal f As Form, ByVal file As String)
        Dim name As ComboBox = all(f).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        If file IsNot Nothing AndAlso name IsNot Nothing Then name.Text = file
        For Each text As String In {"Open", "Yes", "OK", "No Thanks."}
            Dim b As Button = all(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = text)
            If b IsNot Nothing Then
                b.PerformClick()
                Exit Sub
            End If
        Next
        f.Close()
    End Sub

    Private Function all(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(all(x)))
    End Function

    Private Function keep() As Dictionary(Of String, Object)
        Return s.Properties.Cast(Of SettingsProperty).ToDictionary(Function(p) p.Name, Function(p) s(p.Name))
    End Function

    Private Sub putback(ByVal old As Dictionary(Of String, Object))
        For Each kv In old
            s(kv.Key) = kv.Value
        Next
        s.Save()
    End Sub

    <Fact>
    Public Sub OkStoresWhatTheControlsHoldAndAppliesTheLook()
        Dim old = keep()
        Dim seen = prefs(main.mnupref, Sub(o)
                                           o.chkontop.Checked = True
                                           o.cmbosumode.SelectedIndex = 3
                                           o.cpdigits.SelectedValue = Color.Yellow
                                           o.volcontrolct.Value = 40
                                           o.comboSounds.SelectedValue = "rooster"
                                           o.OK_Button.PerformClick()
                                       End Sub)
        Try
            Assert.Empty(seen)
            Dim restarted As New Global.cooltimer.My.MySettings()
            Assert.True(restarted.ontop)
            Assert.Equal(3, restarted.sumode)
            Assert.Equal(Color.Yellow.ToArgb, restarted.digitcolor.ToArgb)
            Assert.Equal(40, restarted.ct_volume)
            Assert.Equal("rooster", restarted.asound)
            Assert.Equal(Color.Yellow.ToArgb, main.ctudhour.ForeColor.ToArgb)
        Finally
            putback(old)
            prefs(main.mnupref, Sub(o) o.OK_Button.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub ResetBringsBackTheDefaults()
        Dim old = keep()
        Dim loc As Point = main.Location
        s.ct_volume = 40
        s.ontop = True
        s.Save()
        Dim vol As Integer, ontop As Boolean
        Dim seen = prefs(main.mnupref, Sub(o)
                                           o.Button2.PerformClick()
                                           vol = o.volcontrolct.Value
                                           ontop = o.chkontop.Checked
                                           o.Cancel_Button.PerformClick()
                                       End Sub)
        Try
            Assert.StartsWith("Confirm", seen.Single)
            Assert.Equal(75, vol)
            Assert.False(ontop)
            Assert.Equal(75, New Global.cooltimer.My.MySettings().ct_volume)
        Finally
            putback(old)
            main.Location = loc
        End Try
    End Sub

    <Fact>
    Public Sub AProgramShortcutIsTheOneTaskAndASecondTaskShowsTheUpgradeDialog()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
        Dim target As String = GetType(options).Assembly.Location
        Dim lnk As New IWshRuntimeLibrary.WshShell
        Dim sc As IWshRuntimeLibrary.IWshShortcut = lnk.CreateShortcut(Path.Combine(dir, "timer.lnk"))
        sc.TargetPath = target
        sc.Save()
        Dim items As ListViewItem() = Nothing
        Dim seen = prefs(main.mnucdalarm, Sub(o)
                                              o.bttntaskfile.PerformClick()
                                              o.bttntaskurl.PerformClick()
                                              items = o.lvtasks.Items.Cast(Of ListViewItem).ToArray
                                              o.Cancel_Button.PerformClick()
                                          End Sub, Path.Combine(dir, "timer.lnk"))
        Directory.Delete(dir, True)
        Assert.Equal(2, seen.Count)
        Assert.Contains("only allows one task", seen(1))
        Assert.Equal({"timer"}, items.Select(Function(i) i.Text))
        Assert.Equal(target, items(0).Tag)
    End Sub

    <Fact>
    Public Sub TheSoundListOffersTheBuiltInSoundsAndTheBrowsedFile()
        Dim folder As String = s.lastmediafolder
        Dim wav As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".wav")
        File.WriteAllBytes(wav, {0})
        Dim before, after As String(), wsounds As Integer, chosen As String = Nothing
        Dim seen = prefs(main.mnucdalarm, Sub(o)
                                              before = o.comboSounds.Items.Cast(Of soundlist).Select(Function(x) x.Name).ToArray
                                              wsounds = o.cmbwsounds.Items.Count
                                              o.bttnbrowse.PerformClick()
                                              after = o.comboSounds.Items.Cast(Of soundlist).Select(Function(x) x.Name).ToArray
                                              chosen = o.comboSounds.SelectedItem.ToString & " " & o.comboSounds.SelectedValue
                                              o.Cancel_Button.PerformClick()
                                          End Sub, wav)
        File.Delete(wav)
        s.lastmediafolder = folder
        Assert.Equal(16, before.Length)
        Assert.Equal("<No Sound>", before(0))
        Assert.Equal(15, wsounds)
        Assert.Equal(before.Concat({"<File>"}), after)
        Assert.Equal("<File> " & wav, chosen)
        Assert.StartsWith("File Selected", seen.Last)
    End Sub

    <Fact>
    Public Sub APickerSelectsOnlyItsOwnColoursAndASoundItemReadsAsItsName()
        Using cp As New ColorPicker
            cp.AddDigitColors()
            cp.SelectedValue = Color.FromArgb(255, 0, 0)
            Assert.Equal(Color.Red, cp.SelectedItem.Color)
            cp.SelectedValue = Color.FromArgb(151, 89, 219)
            Assert.Null(cp.SelectedItem)
        End Using
        Assert.Equal("<File>", New soundlist("<File>", "/tmp/a.wav").ToString)
    End Sub

End Class
