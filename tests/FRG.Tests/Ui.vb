Imports System.Reflection
Imports NAudio.Wave

''' <summary>Drives FrmMain as a user would: clicks, waits with the message loop running, answers dialogs.</summary>
Friend Module Ui

    Friend ReadOnly WavFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "FRG", "wav")
    Friend ReadOnly RigFolder As String = Path.Combine(Path.GetTempPath(), "frg-rig-" & Process.GetCurrentProcess().Id)

    ''' <summary>A fresh rig holding tone.wav (half scale, the given seconds) and, first by name, quiet.wav; and an empty wav folder.</summary>
    Friend Sub NewRig(toneSeconds As Double)
        For Each folder As String In {RigFolder, WavFolder}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            Directory.CreateDirectory(folder)
        Next
        Environment.SetEnvironmentVariable("FRG_RIG", RigFolder)
        WriteTone(Path.Combine(RigFolder, "quiet.wav"), 1, 0)
        WriteTone(Path.Combine(RigFolder, "tone.wav"), toneSeconds, 0.5)
        File.SetLastWriteTimeUtc(Path.Combine(RigFolder, "tone.wav"), Date.UtcNow.AddDays(-1))
    End Sub

    Friend Sub WriteTone(file As String, seconds As Double, amplitude As Double)
        Using writer As New WaveFileWriter(file, New WaveFormat(8000, 16, 1))
            For i As Integer = 0 To CInt(seconds * 8000) - 1
                writer.WriteSample(CSng(amplitude * Math.Sin(2 * Math.PI * 440 * i / 8000)))
            Next
        End Using
    End Sub

    ''' <summary>Starts the tone's signal, as writing the rig file does.</summary>
    Friend Sub PlayTone()
        File.SetLastWriteTimeUtc(Path.Combine(RigFolder, "tone.wav"), Date.UtcNow)
    End Sub

    Friend Function OpenMain(Optional source As String = Nothing) As FrmMain
        Dim form As New FrmMain
        form.Show()
        If source IsNot Nothing Then
            form.drpInputDeviceList.SelectedItem = form.drpInputDeviceList.Items.Cast(Of Object).First(Function(d) d.ToString() = source)
        End If
        Pump(100)
        Return form
    End Function

    Friend Sub Pump(milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While watch.ElapsedMilliseconds < milliseconds
    End Sub

    ''' <summary>
    ''' Does the action and gives the first modal dialog it opens the reply; returns that dialog's message
    ''' (or caption), or Nothing when none opened. While the dialog is up, whileOpen runs.
    ''' </summary>
    Friend Function Answer(action As Action, reply As DialogResult, Optional whileOpen As Action = Nothing) As String
        Dim message As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                If dialog Is Nothing Then Exit Sub
                timer.Stop()
                Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                message = If(text Is Nothing, dialog.Text, CStr(text.GetValue(dialog)))
                whileOpen?.Invoke()
                dialog.DialogResult = reply
            End Sub
        timer.Start()
        action()
        Pump(300)
        timer.Dispose()
        Return message
    End Function

    Friend Function Click(button As Button, Optional reply As DialogResult = DialogResult.OK) As String
        Return Answer(AddressOf button.PerformClick, reply)
    End Function

End Module
