Imports NAudio.Wave

''' <summary>One test a job of FRG, through FrmMain as the program makes it, under Xvfb.</summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Each test sets this through OpenMain, so Dispose can close whatever form that test left
    ''' open.
    ''' </summary>
    Private form As FrmMain

    ''' <summary>
    ''' xUnit disposes after each test. Running capture is stopped first, because FrmMain refuses to
    ''' close during capture and shows a message box instead; the 50 ms pump lets the close finish.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If form Is Nothing OrElse form.IsDisposed Then Exit Sub
        If form.btnStop.Enabled Then form.btnStop.PerformClick()
        form.Close()
        Pump(50)
        form.Dispose()
    End Sub

    Private Function Rows() As String()()
        Return form.ListView1.Items.Cast(Of ListViewItem).Select(
            Function(item) item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()).ToArray()
    End Function

    ''' <summary>
    ''' Refresh paints the chart, and the stub's paint rebuilds the curve from Series, so the value
    ''' read is current; slot i is point i, drawn at X = i + 1.
    ''' </summary>
    Private Function SlotCount(slot As Integer) As Double
        form.Chart1.Refresh()
        Return form.Chart1.GraphPane.CurveList(0).Points(slot).Y
    End Function

    ''' <summary>
    ''' Writes a private FrmMain field by reflection, to set up graph state without waiting hours; a
    ''' wrong name makes GetField return Nothing, and the call then throws.
    ''' </summary>
    Private Sub SetField(name As String, value As Object)
        GetType(FrmMain).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(form, value)
    End Sub

    <Fact>
    Public Sub StartShowsDefaultsAndMakesTheFolder()
        NewRig(1)
        ' NewRig leaves an empty wav folder; removing it checks that opening the form creates it
        ' again.
        Directory.Delete(WavFolder)
        form = OpenMain()
        Assert.True(Directory.Exists(WavFolder))
        Assert.Equal(15, form.barSQLSlider.Value)
        Assert.Equal("15", form.lblSQLSliderNo.Text)
        Assert.Equal("3 Days", form.DrpZoom.Text)
        Assert.False(form.btnStop.Enabled)
        Assert.True(form.btnStart.Enabled AndAlso form.btnPlayerRecord.Enabled)
        Assert.Equal(form.txtGraphTitle.Text, form.Chart1.Titles(0).Text)
        form.Chart1.Refresh()
        ' The graph holds all 720 hourly slots, which is 30 days, though the 3 Days view shows
        ' only 72 of them.
        Assert.Equal(720, form.Chart1.GraphPane.CurveList(0).Points.Count)
    End Sub

    <Fact>
    Public Sub RigSourceListHasOneEntryPerEndpoint()
        NewRig(1)
        form = OpenMain()
        ' Endpoints come from the rig's .wav files in ordinal name order.
        Assert.Equal({"quiet.wav", "tone.wav"}, form.drpInputDeviceList.Items.Cast(Of Object).Select(Function(d) d.ToString()))
    End Sub

    <Fact>
    Public Sub NoiseMeterFollowsTheSelectedSource()
        NewRig(2)
        form = OpenMain("tone.wav")
        ' tone.wav was last written a day ago, so its 2 s signal is long over.
        Assert.Equal(0, form.barInputMeter.Value)
        PlayTone()
        Pump(300)
        ' A half-scale sine peaks near 0.5 in any 20 ms window, since a 440 Hz period is about 2.3
        ' ms, so the meter reads about 50.
        Assert.InRange(form.barInputMeter.Value, 48, 50)
        Assert.Equal(form.barInputMeter.Value.ToString(), form.lblInputMeterNo.Text)
        Pump(2000)
        ' About 2.3 s after PlayTone, the 2 s tone has ended.
        Assert.Equal("0", form.lblInputMeterNo.Text)
    End Sub

    <Fact>
    Public Sub SquelchNumberFollowsTheSlider()
        NewRig(1)
        form = OpenMain()
        ' A drag moves the value, then raises Scroll.
        form.barSQLSlider.Value = 42
        ' Setting Value does not raise Scroll, so the protected OnScroll is invoked by reflection,
        ' as a drag would do.
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form.barSQLSlider, {EventArgs.Empty})
        Assert.Equal("42", form.lblSQLSliderNo.Text)
    End Sub

    <Fact>
    Public Sub RecordSavesAClipAsLongAsTheTimeBetween()
        NewRig(1)
        form = OpenMain("tone.wav")
        Click(form.btnPlayerRecord)
        Assert.Equal(Color.Red, form.lblRecordingLED.ForeColor)
        Assert.False(form.btnPlayerPlay.Enabled)
        ' Click pumps for 300 ms after clicking, so the two clicks are about 300 + 1700 = 2000 ms
        ' apart, which gives a clip of 1.9 to 2.3 s.
        Pump(1700)
        ' Stopping opens no dialog, so Click returns Nothing.
        Assert.Null(Click(form.btnPlayerRecord))
        Dim clip As String = Directory.GetFiles(WavFolder).Single()
        Assert.Matches("^\d{8}-\d{6}-recording\.wav$", Path.GetFileName(clip))
        Using reader As New WaveFileReader(clip)
            Assert.InRange(reader.TotalTime.TotalSeconds, 1.9, 2.3)
        End Using
        Assert.Equal(Path.GetFileName(clip), Rows().Single()(0))
        Assert.Equal(SystemColors.ControlLight, form.lblRecordingLED.ForeColor)
        Assert.True(form.btnPlayerPlay.Enabled)
    End Sub

    <Fact>
    Public Sub RecordAndCaptureAskForASource()
        NewRig(1)
        form = OpenMain()
        ' Without a source, each button only shows a message: no clip is written and Start stays
        ' enabled.
        Assert.Equal("Please select a rig source to make a recording.", Click(form.btnPlayerRecord))
        Assert.Equal("Please select a rig source to start the data capture.", Click(form.btnStart))
        Assert.Empty(Directory.GetFiles(WavFolder))
        Assert.True(form.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub RecordingsListShowsNameDurationSizeAndDate()
        NewRig(1)
        WriteTone(Path.Combine(WavFolder, "a.wav"), 16, 0.1)
        WriteTone(Path.Combine(WavFolder, "b.wav"), 2.5, 0.1)
        ' a.wav holds 16 s of 16-bit mono audio at 8000 Hz, which is 256000 sample bytes and is
        ' listed as 250 KB; b.wav's 2.5 s gives 40000 bytes, listed as 39 KB, with a duration of
        ' 00:00:02.
        Dim captured As String = File.GetLastWriteTime(Path.Combine(WavFolder, "a.wav")).ToString()
        form = OpenMain()
        Dim list As String()() = Rows().OrderBy(Function(r) r(0)).ToArray()
        Assert.Equal({"a.wav", "00:00:16", "250 KB", captured}, list(0))
        Assert.Equal({"b.wav", "00:00:02", "39 KB"}, list(1).Take(3))
    End Sub

    <Fact>
    Public Sub PlayNeedsExactlyOneSelection()
        NewRig(1)
        WriteTone(Path.Combine(WavFolder, "a.wav"), 0.2, 0.1)
        WriteTone(Path.Combine(WavFolder, "b.wav"), 0.2, 0.1)
        form = OpenMain()
        ' Play needs exactly one selected row: selecting none or two gives this message, and
        ' selecting one opens no dialog.
        Assert.Equal("Select a single .WAV file to play.", Click(form.btnPlayerPlay))
        form.ListView1.Items(0).Selected = True
        form.ListView1.Items(1).Selected = True
        Assert.Equal("Select a single .WAV file to play.", Click(form.btnPlayerPlay))
        form.ListView1.Items(1).Selected = False
        form.ListView1.Items(0).Focused = True
        Assert.Null(Click(form.btnPlayerPlay))
    End Sub

    <Fact>
    Public Sub DeleteSendsTheSelectedRecordingsToTheTrash()
        NewRig(1)
        For Each name As String In {"a.wav", "b.wav", "c.wav"}
            WriteTone(Path.Combine(WavFolder, name), 0.2, 0.1)
        Next
        ' This is the stub's trash when XDG_DATA_HOME is unset; emptying it first keeps the
        ' trashed file names from being numbered.
        Dim trash As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local", "share", "Trash")
        If Directory.Exists(trash) Then Directory.Delete(trash, True)
        form = OpenMain()
        Assert.Equal("Select one or more .WAV files to move to the Recycle Bin.", Click(form.btnDeleteAll))
        For Each item As ListViewItem In form.ListView1.Items
            item.Selected = item.Text <> "b.wav"
        Next
        ' Answering No leaves all three rows and files in place.
        Click(form.btnDeleteAll, DialogResult.No)
        Assert.Equal(3, Rows().Length)
        ' The confirmation is the first dialog that Delete opens, so Answer returns its text.
        Assert.Equal("Are you sure you want to move the selected .WAV file(s) to the Recycle Bin?", Click(form.btnDeleteAll, DialogResult.Yes))
        Assert.Equal({"b.wav"}, Rows().Select(Function(r) r(0)))
        Assert.Equal({"b.wav"}, Directory.GetFiles(WavFolder).Select(AddressOf Path.GetFileName))
        Assert.Equal({"a.wav", "c.wav"}, Directory.GetFiles(Path.Combine(trash, "files")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Assert.Contains("Path=" & Path.Combine(WavFolder, "a.wav") & vbLf, File.ReadAllText(Path.Combine(trash, "info", "a.wav.trashinfo")))
    End Sub

    Private Function ClipSeconds() As Double()
        Return Directory.GetFiles(WavFolder).OrderBy(Function(f) f).Select(
            Function(f)
                Using reader As New WaveFileReader(f)
                    Return reader.TotalTime.TotalSeconds
                End Using
            End Function).ToArray()
    End Function

    <Fact>
    Public Sub CaptureRecordsWhileTheSignalIsAboveSquelchAndSplitsLongSignals()
        NewRig(50)
        form = OpenMain("tone.wav")
        Click(form.btnStart)
        Assert.False(form.btnPlayerRecord.Enabled)
        Assert.False(form.drpInputDeviceList.Enabled)
        Assert.Equal("To close the application, please first stop the data capture.", Answer(AddressOf form.Close, DialogResult.OK))
        Assert.True(form.Visible)
        PlayTone()
        Pump(1500)
        Assert.Equal(Color.Red, form.lblRecordingLED.ForeColor)
        ' Past 45 s the signal is split: one clip of 45 s, and after a short gap the next begins.
        Pump(45500)
        ' 47 s after the signal began (1.5 + 45.5 s), only the split-off first clip, about 45 s
        ' long, has been saved.
        Dim first As Double = Assert.Single(ClipSeconds())
        Assert.InRange(first, 44.9, 45.5)
        ' The tone ends at 50 s; the second clip is saved once the signal is below squelch and 16 s have passed.
        Pump(15500)
        ' At 62.5 s (47 + 15.5 s), the second clip is the last file by name.
        Assert.InRange(ClipSeconds().Last(), 15.9, 16.5)
        Assert.Equal(SystemColors.ControlLight, form.lblRecordingLED.ForeColor)
        ' Stop Capture while a clip is recording saves that clip.
        PlayTone()
        Pump(1500)
        Click(form.btnStop)
        Assert.Equal(3, ClipSeconds().Length)
        Assert.Equal(SystemColors.ControlLight, form.lblRecordingLED.ForeColor)
        Assert.True(form.btnPlayerRecord.Enabled AndAlso form.drpInputDeviceList.Enabled)
        form.Close()
        ' With capture stopped, the close goes through, and closing a form that was shown
        ' modelessly disposes it.
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub GraphCountsSecondsOfSignalInTheCurrentHour()
        NewRig(4)
        form = OpenMain("tone.wav")
        Dim started As Date = Now
        Click(form.btnStart)
        PlayTone()
        Pump(5000)
        ' On a fresh form, the current hour's slot is at index Now.Hour; 5 s into the 4 s tone, 2
        ' to 4 seconds have been counted.
        Assert.InRange(SlotCount(Now.Hour), 2, 4)
        Click(form.btnStop)
        ' The subtitle's end is the time of the last chart refresh, at the last counted second.
        Dim range As String() = Split(form.Chart1.Titles(1).Text, " through ")
        ' Both ends are given to the minute, so the end is either the start's minute or, if a
        ' minute boundary has passed, the current one.
        Assert.Equal(started.ToString("ddd MMM dd yyyy HH:mm"), range(0))
        Assert.Contains(range(1), {started.ToString("ddd MMM dd yyyy HH:mm"), Now.ToString("ddd MMM dd yyyy HH:mm")})
        ' A slot opened at the end of an hour: a signal two hour boundaries later lands two slots on.
        Dim hourStart As Date = Now.Date.AddHours(Now.Hour)
        SetField("intAry", 100)
        ' hourStart minus 3601 s is the last second of the hour two before this one, and slot 100
        ' holds that hour; the new signal lands in slot 102, and slot 101 stays at 0.
        SetField("dtmLastUpdated", hourStart.AddSeconds(-3601))
        Click(form.btnStart)
        PlayTone()
        Pump(2500)
        Click(form.btnStop)
        Assert.Equal(0.0, SlotCount(101))
        Assert.InRange(SlotCount(102), 1, 3)
        ' Past the last slot capture stops, and stops again at the next signal after a restart.
        SetField("intAry", 719)
        For pass As Integer = 1 To 2
            Click(form.btnStart)
            PlayTone()
            Pump(2500)
            ' On each pass, capture has stopped itself within the 2.5 s, so Start is enabled
            ' again.
            Assert.True(form.btnStart.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub GraphTitleTakesTheTextWhenTheBoxLosesFocus()
        NewRig(1)
        form = OpenMain()
        ' The box is on TabPage3, which must be showing for the box to take focus.
        form.TabControl1.SelectedTab = form.TabPage3
        form.txtGraphTitle.Focus()
        form.txtGraphTitle.Text = "40 m FT8"
        Pump(50)
        Assert.NotEqual("40 m FT8", form.Chart1.Titles(0).Text)
        form.DrpZoom.Focus()
        Pump(50)
        Assert.Equal("40 m FT8", form.Chart1.Titles(0).Text)
    End Sub

    <Fact>
    Public Sub ZoomShowsTheChosenNumberOfSlots()
        NewRig(1)
        form = OpenMain()
        Dim scale As ZedGraph.Scale = form.Chart1.GraphPane.XAxis.Scale
        For Each pair In {(0, 24), (1, 72), (2, 168), (3, 336), (4, 720)}
            form.DrpZoom.SelectedIndex = pair.Item1
            ' The widths are whole days of hourly slots: 24 times 1, 3, 7, 14 and 30. ZoomX shifts
            ' Min and Max alike by 0.5, so Max minus Min is the width. The minor grid is on only
            ' for the three narrowest views.
            Assert.Equal(pair.Item2, scale.Max - scale.Min)
            Assert.Equal(pair.Item1 < 3, form.Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub PrintUsesThePrintFormatThenRestoresTheScreen()
        NewRig(1)
        form = OpenMain()
        form.TabControl1.SelectedTab = form.TabPage3
        Pump(50)
        Dim minorGridWhilePrinting As Boolean = True
        ' Cancel closes the print dialog without printing. While the dialog is open, the ZedGraph
        ' pane has just been rebuilt by Print, so the minor grid read there is the one that would
        ' be printed.
        Assert.NotNull(Answer(AddressOf form.btnPrint.PerformClick, DialogResult.Cancel,
                              Sub() minorGridWhilePrinting = form.Chart1.GraphPane.XAxis.MinorGrid.IsVisible))
        Assert.False(minorGridWhilePrinting)
        Assert.True(form.Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled)
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersionAndOkCloses()
        NewRig(1)
        form = OpenMain()
        Click(form.btnAbout)
        ' About must be modeless: Click answers the first modal dialog with OK, which would have
        ' closed it before this lookup.
        Dim about As frmAbout = Application.OpenForms.OfType(Of frmAbout).Single()
        Assert.Equal("Frequency Recorder/Graph by TALSAVIO", about.lblTitle.Text)
        Assert.Equal("Version " & GetType(FrmMain).Assembly.GetName().Version.ToString(), about.lblVersion.Text)
        Click(about.btnOK)
        Assert.Empty(Application.OpenForms.OfType(Of frmAbout))
    End Sub
End Class
