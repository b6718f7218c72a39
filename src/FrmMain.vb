' Monitors the peak level of a chosen audio endpoint, records WAV clips through the Windows MCI
' whenever that level rises above a squelch threshold, and counts signal activity per hour on a
' 720-slot chart. Timer1_Tick drives everything: each tick it reads the meter, then, only while
' IsCapturing is set by the Start button, opens or saves clips through StartRecorder/StopRecorder
' and bumps the current hour slot. FormatChartForScreen rebuilds the chart from
' aryDataLabels/aryDataValues after each count. Saved clips land in strFilePath, and
' PopulateFileList refreshes the list after every save or delete. The manual Record button and the
' automatic recorder share the same MCI alias, so capture disables the manual button.
Imports System.Runtime.InteropServices
Imports NAudio.CoreAudioApi
Imports NAudio.Wave

Public Class FrmMain

    ''' <summary>
    ''' Sends a text command to the Windows MCI; every call here passes an empty buffer and zero
    ''' size, so no reply text is read and the returned status is not checked.
    ''' </summary>
    <DllImport("winmm.dll", EntryPoint:="mciSendString")>
    Private Shared Function mciSendString(command As String, buffer As String, bufferSize As Integer, hwndCallback As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Used as the caption of the message boxes.
    ''' </summary>
    Private Const APPNAME As String = "Frequency Recorder/Graph by TALSAVIO"
    ''' <summary>
    ''' True while the manual Record button holds the "recsound" MCI device open; kept separate from
    ''' IsRecording, which belongs to automatic capture.
    ''' </summary>
    Private IsPlayerRecording As Boolean = False
    ''' <summary>
    ''' Time of the last graph count; Timer1_Tick adds a count only when more than one second has
    ''' passed since this.
    ''' </summary>
    Private dtmGraphSeconds As Date = Now
    ''' <summary>
    ''' True while the automatic recorder has "recsound" open during a capture.
    ''' </summary>
    Private IsRecording As Boolean = False
    Private IsCapturing As Boolean = False
    ''' <summary>
    ''' Start time of the current automatic clip (or of the last forced split); the 1, 16 and 45
    ''' second rules in Timer1_Tick are measured from it.
    ''' </summary>
    Private dtmTime As Date = Now
    ''' <summary>
    ''' Start and end of the capture; they only feed the chart subtitle.
    ''' </summary>
    Private dtmCaptureStartDate As Date = Now
    Private dtmCaptureEndDate As Date = Now
    ''' <summary>
    ''' One slot per hour, indexes 0 to 719, so 720 slots cover 30 days; a slot never reached keeps
    ''' an empty label and a zero count.
    ''' </summary>
    Private aryDataLabels(719) As String
    Private aryDataValues(719) As Integer
    ''' <summary>
    ''' Index of the slot currently being counted; stays 0 until the first count. The For loops
    ''' elsewhere declare their own local intAry, so they never change this field.
    ''' </summary>
    Private intAry As Integer
    Private intCurrentHour As Integer
    ''' <summary>
    ''' Time the current slot was opened; the gap from here to now decides how many slots to skip.
    ''' </summary>
    Private dtmLastUpdated As Date
    ''' <summary>
    ''' Ends in a backslash so file names can be appended directly.
    ''' </summary>
    Private strFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\FRG\wav\"
    ''' <summary>
    ''' Set at construction, then rebuilt just before every save so each clip gets a fresh
    ''' time-stamped name.
    ''' </summary>
    Private strFileAndPath As String = strFilePath & GetFilename()

#Region " Form Loader and Controls "

    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'start the meter monitoring.
            Dim objWaveIn As New WaveIn
            objWaveIn.StartRecording()
            Dim enumerator As New MMDeviceEnumerator
            ' DataFlow.All lists both playback and capture endpoints; the items are MMDevice
            ' objects that Timer1_Tick casts back from SelectedItem.
            Dim coll As MMDeviceCollection = enumerator.EnumerateAudioEndPoints(DataFlow.All, DeviceState.Active)
            drpInputDeviceList.Items.AddRange(coll.ToArray())

            'Create the storage folder if needed
            CreateLocalFolder()

            'set up slider
            barSQLSlider.Value = 15
            ' Set by hand because the Scroll event fires only for user moves, not when Value is
            ' assigned in code.
            lblSQLSliderNo.Text = CStr(barSQLSlider.Value)

            'default the zoom to the middle value
            DrpZoom.SelectedIndex = 1

            'default the start/stop buttons to the appropriate state
            btnStop.Enabled = False
            btnPlayerPlay.Enabled = True

            'populate the recording file list
            PopulateFileList()

            'initialize the graph
            For intAry As Integer = 0 To 719
                aryDataLabels(intAry) = ""
                aryDataValues(intAry) = 0
            Next
            FormatChartForScreen()

        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    ''' <summary>
    ''' First click opens a new waveaudio device under the alias "recsound" and starts recording;
    ''' the second saves it to a new file and closes the alias. Play stays disabled in between.
    ''' </summary>
    Private Sub BtnRecord_Click(sender As Object, e As EventArgs) Handles btnPlayerRecord.Click
        Try

            'must select a source to open or start to create files
            If drpInputDeviceList.SelectedItem Is Nothing Then
                MsgBox("Please select a rig source to make a recording.", vbInformation,
                        APPNAME)
                Exit Sub
            End If

            'if no recording in progress, start one.
            If Not IsPlayerRecording Then
                mciSendString("open new Type waveaudio Alias recsound", "", 0, 0)
                mciSendString("record recsound", "", 0, 0)
                IsPlayerRecording = True
                btnPlayerRecord.Text = "Stop"
                lblRecordingLED.ForeColor = Color.Red
                btnPlayerPlay.Enabled = False

            Else
                ' The name is taken at save time, so it carries the time the clip ended, not when
                ' it began.
                strFileAndPath = strFilePath & GetFilename()
                ' The path is wrapped in quotes so a space in the Documents path does not split
                ' the MCI command.
                mciSendString("save recsound """ & strFileAndPath & """", "", 0, 0)
                mciSendString("close recsound ", "", 0, 0)
                IsPlayerRecording = False
                btnPlayerRecord.Text = "Record"
                lblRecordingLED.ForeColor = SystemColors.ControlLight
                btnPlayerPlay.Enabled = True
                PopulateFileList()
            End If
        Catch ex As Exception
            'fail silently
        End Try

    End Sub
    ''' <summary>
    ''' Same MCI commands as the manual button but with no UI changes; Timer1_Tick owns the
    ''' IsRecording flag and LED around these calls.
    ''' </summary>
    Private Sub StartRecorder()
        Try
            mciSendString("open new Type waveaudio Alias recsound", "", 0, 0)
            mciSendString("record recsound", "", 0, 0)
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    ''' <summary>
    ''' Must follow StartRecorder; it saves under a new time-stamped name and closes the alias so
    ''' the next StartRecorder can open it again.
    ''' </summary>
    Private Sub StopRecorder()
        Try
            strFileAndPath = strFilePath & GetFilename()
            mciSendString("save recsound """ & strFileAndPath & """", "", 0, 0)
            mciSendString("close recsound ", "", 0, 0)
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    Private Sub BtnPlay_Click(sender As Object, e As EventArgs) Handles btnPlayerPlay.Click
        Try
            If ListView1.SelectedItems.Count <> 1 Then
                MsgBox("Select a single .WAV file to play.", vbInformation, "Play File")
                Exit Sub
            End If

            'retrieve the selected file from the list and play it.
            My.Computer.Audio.Play(strFilePath & ListView1.SelectedItems(0).SubItems(0).Text)
            Exit Sub

        Catch ex As Exception
            'fail silently
        End Try
    End Sub


    ''' <summary>
    ''' Start only sets state; Timer1_Tick does the actual work once IsCapturing is True. The device
    ''' list is locked so the monitored endpoint cannot change mid-capture.
    ''' </summary>
    Private Sub BtnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        Try
            'must have a source to capture to start capture
            If drpInputDeviceList.SelectedItem Is Nothing Then
                MsgBox("Please select a rig source to start the data capture.", vbInformation, APPNAME)
                Exit Sub
            End If

            'set the start/stop buttons to the appropriate state
            DeactivateRecorderFeature()
            drpInputDeviceList.Enabled = False
            btnStart.Enabled = False
            btnStop.Enabled = True
            IsCapturing = True
            ' Shown as the start of the range in the chart subtitle.
            dtmCaptureStartDate = Now

        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    ''' <summary>
    ''' Also called from Timer1_Tick when the hour array runs past slot 719. Any clip still open is
    ''' saved so no audio is lost on stop.
    ''' </summary>
    Private Sub BtnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        Try
            'set the start/stop buttons to the appropriate state
            ActivateRecorderFeature()
            drpInputDeviceList.Enabled = True
            btnStart.Enabled = True
            btnStop.Enabled = False
            IsCapturing = False
            dtmCaptureEndDate = Now
            If IsRecording Then
                StopRecorder()
                lblRecordingLED.ForeColor = SystemColors.ControlLight
                IsRecording = False
                PopulateFileList()
            End If
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            If Not IsNothing(drpInputDeviceList.SelectedItem) Then
                Dim MMD As MMDevice = drpInputDeviceList.SelectedItem
                ' Unmuted on every tick, so a mute applied elsewhere is undone within one
                ' interval.
                MMD.AudioEndpointVolume.Mute = False

                'set the input meter values
                barInputMeter.Value = CInt(Int(MMD.AudioMeterInformation.MasterPeakValue * 100))
                lblInputMeterNo.Text = Int(MMD.AudioMeterInformation.MasterPeakValue * 100).ToString

                ' Outside a capture only the meter is updated.
                If IsCapturing Then
                    'recording control
                    If IsRecording And
                            (MMD.AudioMeterInformation.MasterPeakValue * 100) < barSQLSlider.Value And
                            (Now - dtmTime).TotalSeconds >= 16 Then
                        ' dtmTime is not reset here, so a fresh clip can start on the very next
                        ' tick if the level rises again.
                        StopRecorder()
                        lblRecordingLED.ForeColor = SystemColors.ControlLight
                        IsRecording = False
                        PopulateFileList()
                    ElseIf (Not IsRecording And
                            (MMD.AudioMeterInformation.MasterPeakValue * 100) > barSQLSlider.Value And
                            (Now - dtmTime).TotalSeconds > 1) Then
                        ' Marks the clip start for the 16 and 45 second checks.
                        dtmTime = Now
                        StartRecorder()
                        lblRecordingLED.ForeColor = Color.Red
                        IsRecording = True
                    ElseIf (IsRecording And
                            (MMD.AudioMeterInformation.MasterPeakValue * 100) > barSQLSlider.Value And
                            (Now - dtmTime).TotalSeconds > 45) Then
                        dtmTime = Now
                        StopRecorder()
                        lblRecordingLED.ForeColor = SystemColors.ControlLight
                        IsRecording = False
                        PopulateFileList()
                    End If

                    'graph management, done if the signal is active and it's 'x' time since the last update
                    If (MMD.AudioMeterInformation.MasterPeakValue * 100) > barSQLSlider.Value And
                            (Now - dtmGraphSeconds).TotalSeconds > 1 Then
                        dtmGraphSeconds = Now

                        'create the label for the current hour slot
                        Dim strLabel As String = MonthName(Now.Month(), False) & " " & Now.Day() & " " & Now.Hour() & ":00"
                        ' The first count of a run places the slot at the current hour of day, 0
                        ' to 23; for example, 14:xx lands in slot 14 and slots 0 to 13 stay empty.
                        If intAry = 0 And aryDataLabels(intAry) <> strLabel Then 'only do this for the first log of this application run
                            intCurrentHour = Now.Hour()
                            aryDataLabels(intCurrentHour) = strLabel
                            intAry = intCurrentHour
                            dtmLastUpdated = Now
                        Else
                            If aryDataLabels(intAry) <> strLabel Then
                                'check to see if we skipped any hours.  (Computer could have been off for a while)
                                Dim dblHours As Double = (Now.Date.AddHours(Now.Hour) - dtmLastUpdated.Date.AddHours(dtmLastUpdated.Hour)).TotalHours
                                Debug.Print("Total Hours: " & dblHours)
                                dblHours = Int(dblHours)

                                ' A changed label always moves on at least one slot, so a new hour
                                ' never adds to the previous hour's count.
                                If dblHours = 0 Then dblHours = 1
                                intAry += dblHours
                                Debug.Print("Rounded Hours: " & dblHours)

                                'if we've wrapped around the array, fill up the most recent position,
                                'and stop the charting.
                                If intAry > 719 Then
                                    intAry = 719
                                    BtnStop_Click(sender, e)
                                    Exit Sub
                                Else
                                    dtmLastUpdated = Now
                                    aryDataLabels(intAry) = strLabel
                                    ' FormatChartForScreen clears and rebuilds every point just
                                    ' below, so this point does not persist on its own.
                                    Chart1.Series("HeatMap").Points.AddXY(aryDataLabels(intAry), 0)
                                End If
                            Else 'it's a repeat of the last hour, just increment the value
                                'Do Nothing Here
                            End If
                        End If

                        'increment Value and refresh the chart from the array
                        aryDataValues(intAry) = aryDataValues(intAry) + 1
                        FormatChartForScreen()
                    End If
                Else
                    'Do Nothing Here
                End If
            End If
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'this function builds the file name when requested.
    Private Function GetFilename() As String
        ' Builds "yyyyMMdd-HHmmss-recording.wav" from the current time; for example month 3
        ' becomes "03" and minute 7 becomes "07". With one-second resolution, two saves within the
        ' same second get the same name.
        Dim strYear As String = Year(Now).ToString
        Dim strMonth As String = Month(Now).ToString
        Dim strDay As String = DateAndTime.Day(Now).ToString
        Dim strHour As String = Hour(Now).ToString
        Dim strMinute As String = Minute(Now).ToString
        Dim strSecond As String = Second(Now).ToString

        'add leading zeros to the portions that need it.
        Select Case strYear
            Case 1
                strYear = "000" & strYear
            Case 2
                strYear = "00" & strYear
            Case 3
                strYear = "0" & strYear
            Case Else
                strYear = strYear
        End Select

        ' Pads to two digits so names sort in time order in the file list.
        If Len(strMonth) < 2 Then strMonth = "0" & strMonth
        If Len(strDay) < 2 Then
            strDay = "0" & strDay
        Else
            strDay = DateAndTime.Day(Now).ToString
        End If
        If Len(strHour) < 2 Then strHour = "0" & strHour
        If Len(strMinute) < 2 Then strMinute = "0" & strMinute
        If Len(strSecond) < 2 Then strSecond = "0" & strSecond

        GetFilename = strYear & strMonth & strDay & "-" & strHour & strMinute & strSecond & "-" & "recording.wav"
    End Function

#End Region

#Region " Utility / Misc Housekeeping "

    'update the slider number display
    Private Sub TrkbarSQL_Scroll(sender As Object, e As EventArgs) Handles barSQLSlider.Scroll
        Try
            ' Keeps the visible number in step with the threshold that Timer1_Tick reads.
            lblSQLSliderNo.Text = barSQLSlider.Value
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'turn on/off recorder only feature
    Private Sub ActivateRecorderFeature()
        Try
            ' Re-enables manual recording once capture stops; the two modes share the "recsound"
            ' alias.
            btnPlayerRecord.Enabled = True
        Catch ex As Exception
            'fail silently
        End Try
    End Sub
    Private Sub DeactivateRecorderFeature()
        Try
            btnPlayerRecord.Enabled = False
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'pop up the about page
    Private Sub BtnAbout_Click(sender As Object, e As EventArgs) Handles btnAbout.Click
        Try
            frmAbout.Show()
        Catch ex As Exception
        End Try

    End Sub

    'populate the File Listing
    Private Sub PopulateFileList()
        Try
            Dim i As Integer = 0
            Dim strSize As String = ""
            Dim di As New IO.DirectoryInfo(strFilePath)
            ' Only .wav files in the storage folder are listed; the list is cleared and rebuilt
            ' each time.
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.wav")
            Dim fi As IO.FileInfo
            Dim strLength As String
            ListView1.Items.Clear()
            For Each fi In aryFi
                ' Size in KB, rounded; for example 5120 bytes shows "5 KB".
                strSize = Math.Round(fi.Length / 1024).ToString
                Dim reader As New WaveFileReader(strFilePath & fi.Name)
                ' TimeSpan.ToString gives "hh:mm:ss" (8 characters) for whole seconds, otherwise
                ' "hh:mm:ss.fffffff"; the fraction is cut off, so "00:00:17.5000000" shows as
                ' "00:00:17".
                If Len(reader.TotalTime.ToString()) = 8 Then
                    strLength = reader.TotalTime.ToString()
                Else
                    strLength = Strings.Left(reader.TotalTime.ToString(), InStr(reader.TotalTime.ToString(), ".") - 1)
                End If
                ' Closing the reader releases the file, so it can later be deleted or overwritten.
                reader.Close()
                reader = Nothing
                ' Columns are name, length, size and last-write time; the counter i tracks the row
                ' just added so its subitems can be attached.
                ListView1.Items.Add(fi.Name)
                ListView1.Items.Item(i).SubItems.Add(strLength)
                ListView1.Items.Item(i).SubItems.Add(strSize & " KB")
                ListView1.Items.Item(i).SubItems.Add(fi.LastWriteTime)
                i = i + 1
            Next
            i = 0
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'open windows explorer with a zero arguments to go to the folder
    Private Sub BtnOpenFolder_Click(sender As Object, e As EventArgs) Handles btnOpenFolder.Click
        Try
            ' Opens Explorer on the storage folder in a new window.
            System.Diagnostics.Process.Start("explorer.exe", String.Format("/n, /e, {0}", strFilePath))
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'prevent user from closing the form while running
    Private Sub FrmMain_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' btnStart is disabled only while a capture runs, so closing is blocked until Stop has
            ' saved any open clip.
            If Not btnStart.Enabled Then
                MsgBox("To close the application, please first stop the data capture.",
                                       vbInformation, APPNAME)
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'pass files to the recycle bin
    Private Sub BtnDeleteAll_Click(sender As Object, e As EventArgs) Handles btnDeleteAll.Click
        Try
            If ListView1.SelectedItems.Count < 1 Then
                MsgBox("Select one or more .WAV files to move to the Recycle Bin.", vbInformation, "Delete File")
                Exit Sub
            Else
                If MsgBox("Are you sure you want to move the selected .WAV file(s) to the Recycle Bin?", vbQuestion + vbYesNo, "Delete File") = vbYes Then
                    'retrieve the selected files from the list and delete them.
                    For Each elem As ListViewItem In ListView1.SelectedItems
                        ' Each selected file goes to the Recycle Bin; only error dialogs are
                        ' shown, not progress.
                        My.Computer.FileSystem.DeleteFile(strFilePath & elem.Text, FileIO.UIOption.OnlyErrorDialogs,
                                                          FileIO.RecycleOption.SendToRecycleBin)
                    Next
                    PopulateFileList()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'print
    Private Sub BtnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            ' Applies print settings, prints with a dialog, then restores the screen settings.
            FormatChartForPrint()
            Chart1.Printing.Print(True)
            FormatChartForScreen()
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'create the local storage folder if it's missing.
    Private Sub CreateLocalFolder()
        Try
            'check for a folder and create it if it's missing.
            If Not System.IO.Directory.Exists(strFilePath) Then
                System.IO.Directory.CreateDirectory(strFilePath)
            End If
        Catch ex As Exception
            'fail silently
        End Try
    End Sub

    'refresh display
    Private Sub FormatChartForPrint()
        ' Same rebuild as FormatChartForScreen, except the minor grid is always off for printing.
        Try

            Chart1.Series("HeatMap").Points.Clear()
            ' One point per slot, all 720, with the slot label as the X value and the count as Y.
            For intAry As Integer = 0 To aryDataValues.Count - 1
                Chart1.Series("HeatMap").Points.AddXY(aryDataLabels(intAry).ToString, aryDataValues(intAry))
            Next

            Dim intScreenSize As Integer
            ' Zoom indexes 0 to 3 show 24, 72, 168 and 336 slots (1, 3, 7 and 14 days of hours);
            ' any other index shows all 720.
            If DrpZoom.SelectedIndex = 0 Then
                intScreenSize = 24
            ElseIf DrpZoom.SelectedIndex = 1 Then
                intScreenSize = 72
            ElseIf DrpZoom.SelectedIndex = 2 Then
                intScreenSize = 168
            ElseIf DrpZoom.SelectedIndex = 3 Then
                intScreenSize = 336
            Else
                intScreenSize = 720
            End If
            Chart1.ChartAreas(0).CursorX.AutoScroll = True
            Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True
            Chart1.ChartAreas(0).AxisX.ScaleView.SizeType = DataVisualization.Charting.DateTimeIntervalType.Hours
            ' The view always opens at slot 0; the scroll step equals the view width, so one click
            ' pages a full screen.
            Chart1.ChartAreas(0).AxisX.ScaleView.Zoom(0, intScreenSize)
            Chart1.ChartAreas(0).AxisX.ScrollBar.ButtonStyle = DataVisualization.Charting.ScrollBarButtonStyles.SmallScroll
            Chart1.ChartAreas(0).AxisX.ScaleView.SmallScrollSize = intScreenSize
            Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = False

            'set the heading
            Chart1.Titles(0).Visible = True
            Chart1.Titles(1).Visible = True
            Chart1.Titles(0).Text = txtGraphTitle.Text
            ' While capturing, the range ends at the current time; once stopped, it ends at
            ' dtmCaptureEndDate.
            If IsCapturing Then
                Chart1.Titles(1).Text = dtmCaptureStartDate.ToString("ddd MMM dd yyyy HH:mm") & " through " & Now.ToString("ddd MMM dd yyyy HH:mm")
            Else
                Chart1.Titles(1).Text = dtmCaptureStartDate.ToString("ddd MMM dd yyyy HH:mm") & " through " & dtmCaptureEndDate.ToString("ddd MMM dd yyyy HH:mm")
            End If
        Catch ex As Exception
            'fail silently
        End Try

    End Sub
    Private Sub FormatChartForScreen()
        Try

            ' Every point is cleared and re-added from the arrays, so the chart always matches the
            ' arrays whatever was added before.
            Chart1.Series("HeatMap").Points.Clear()
            For intAry As Integer = 0 To aryDataValues.Count - 1
                Chart1.Series("HeatMap").Points.AddXY(aryDataLabels(intAry).ToString, aryDataValues(intAry))
            Next

            Dim intScreenSize As Integer
            If DrpZoom.SelectedIndex = 0 Then
                intScreenSize = 24
                ' The minor grid is on for the three narrower zooms and off for 336 and 720 slots.
                Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = True
            ElseIf DrpZoom.SelectedIndex = 1 Then
                intScreenSize = 72
                Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = True
            ElseIf DrpZoom.SelectedIndex = 2 Then
                intScreenSize = 168
                Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = True
            ElseIf DrpZoom.SelectedIndex = 3 Then
                intScreenSize = 336
                Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = False
            Else
                intScreenSize = 720
                Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = False
            End If
            Chart1.ChartAreas(0).CursorX.AutoScroll = True
            Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True
            Chart1.ChartAreas(0).AxisX.ScaleView.SizeType = DataVisualization.Charting.DateTimeIntervalType.Hours
            Chart1.ChartAreas(0).AxisX.ScaleView.Zoom(0, intScreenSize)
            Chart1.ChartAreas(0).AxisX.ScrollBar.ButtonStyle = DataVisualization.Charting.ScrollBarButtonStyles.SmallScroll
            Chart1.ChartAreas(0).AxisX.ScaleView.SmallScrollSize = intScreenSize

            'set the heading
            Chart1.Titles(0).Visible = True
            Chart1.Titles(1).Visible = True
            Chart1.Titles(0).Text = txtGraphTitle.Text
            If IsCapturing Then
                Chart1.Titles(1).Text = dtmCaptureStartDate.ToString("ddd MMM dd yyyy HH:mm") & " through " & Now.ToString("ddd MMM dd yyyy HH:mm")
            Else
                Chart1.Titles(1).Text = dtmCaptureStartDate.ToString("ddd MMM dd yyyy HH:mm") & " through " & dtmCaptureEndDate.ToString("ddd MMM dd yyyy HH:mm")
            End If
        Catch ex As Exception
            'fail silently
        End Try

    End Sub

    'reformat on screen when title changes
    Private Sub TxtGraphTitle_LostFocus(sender As Object, e As EventArgs) Handles txtGraphTitle.LostFocus

        ' Picks up an edited title once the box loses focus.
        FormatChartForScreen()
    End Sub

    'reformat on screen when zoom changes
    Private Sub DrpZoom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DrpZoom.SelectedIndexChanged

        ' Resets view, scroll and titles for the new zoom without rebuilding the points.
        Dim intScreenSize As Integer
        If DrpZoom.SelectedIndex = 0 Then
            intScreenSize = 24
            Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        ElseIf DrpZoom.SelectedIndex = 1 Then
            intScreenSize = 72
            Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        ElseIf DrpZoom.SelectedIndex = 2 Then
            intScreenSize = 168
            Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        ElseIf DrpZoom.SelectedIndex = 3 Then
            intScreenSize = 336
            Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = False
        Else
            intScreenSize = 720
            Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = False
        End If
        Chart1.ChartAreas(0).CursorX.AutoScroll = True
        Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).AxisX.ScaleView.SizeType = DataVisualization.Charting.DateTimeIntervalType.Hours
        Chart1.ChartAreas(0).AxisX.ScaleView.Zoom(0, intScreenSize)
        Chart1.ChartAreas(0).AxisX.ScrollBar.ButtonStyle = DataVisualization.Charting.ScrollBarButtonStyles.SmallScroll
        Chart1.ChartAreas(0).AxisX.ScaleView.SmallScrollSize = intScreenSize

        'set the heading
        Chart1.Titles(0).Visible = True
        Chart1.Titles(1).Visible = True
        Chart1.Titles(0).Text = txtGraphTitle.Text
        If IsCapturing Then
            Chart1.Titles(1).Text = dtmCaptureStartDate.ToString("ddd MMM dd yyyy HH:mm") & " through " & Now.ToString("ddd MMM dd yyyy HH:mm")
        Else
            Chart1.Titles(1).Text = dtmCaptureStartDate.ToString("ddd MMM dd yyyy HH:mm") & " through " & dtmCaptureEndDate.ToString("ddd MMM dd yyyy HH:mm")
        End If

    End Sub
#End Region

End Class
