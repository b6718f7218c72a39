' Stand-in for the Windows-only parts of NAudio that FrmMain calls: MMDeviceEnumerator and MMDevice
' (NAudio.Wasapi, WASAPI over COM) and WaveIn (NAudio.WinMM, winmm.dll). There is no sound card here:
' the rig is a folder named by the environment variable FRG_RIG, and each PCM .wav file in it is one
' active audio endpoint, named after its file. A file's signal plays once, starting at the file's last
' write time; before that and after its end the rig is silent. Samples are read with NAudio.Core's
' real WaveFileReader.

Imports System.IO
Imports NAudio.Wave

Namespace NAudio.CoreAudioApi

    Public Enum DataFlow
        All = 2
    End Enum

    Public Enum DeviceState
        Active = 1
    End Enum

    Public Class MMDeviceEnumerator
        Public Function EnumerateAudioEndPoints(dataFlow As DataFlow, dwStateMask As DeviceState) As MMDeviceCollection
            Dim folder As String = Environment.GetEnvironmentVariable("FRG_RIG")
            Dim files As String() = If(String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder),
                                       New String() {}, Directory.GetFiles(folder, "*.wav"))
            Array.Sort(files, StringComparer.Ordinal)
            Return New MMDeviceCollection(files.Select(Function(f) New MMDevice(f)).ToList())
        End Function
    End Class

    Public Class MMDeviceCollection
        Implements IEnumerable(Of MMDevice)

        Private ReadOnly devices As List(Of MMDevice)

        Friend Sub New(devices As List(Of MMDevice))
            Me.devices = devices
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of MMDevice) Implements IEnumerable(Of MMDevice).GetEnumerator
            Return devices.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class MMDevice
        Public ReadOnly Property FriendlyName As String
        Public ReadOnly Property AudioEndpointVolume As New AudioEndpointVolume
        Public ReadOnly Property AudioMeterInformation As AudioMeterInformation

        Friend Sub New(path As String)
            FriendlyName = IO.Path.GetFileName(path)
            AudioMeterInformation = New AudioMeterInformation(path)
        End Sub

        Public Overrides Function ToString() As String
            Return FriendlyName
        End Function
    End Class

    Public Class AudioEndpointVolume
        Public Property Mute As Boolean
    End Class

    Public Class AudioMeterInformation
        Private ReadOnly path As String
        Private stamp As DateTime
        Private samples As Single() = {}
        Private channels As Integer = 1
        Private rate As Integer = 1

        Friend Sub New(path As String)
            Me.path = path
        End Sub

        ''' <summary>The peak absolute sample, 0 to 1, over the 20 ms just before the call.</summary>
        Public ReadOnly Property MasterPeakValue As Single
            Get
                Dim now As DateTime = DateTime.UtcNow
                Dim written As DateTime
                Try
                    written = File.GetLastWriteTimeUtc(path)
                    If written <> stamp Then Load(written)
                Catch ex As Exception
                    Return 0
                End Try
                Dim last As Long = CLng((now - written).TotalSeconds * rate) * channels
                Dim first As Long = last - CLng(rate * 0.02) * channels
                Dim peak As Single = 0
                For i As Long = Math.Max(0, first) To Math.Min(last, samples.LongLength) - 1
                    peak = Math.Max(peak, Math.Abs(samples(i)))
                Next
                Return Math.Min(peak, 1.0F)
            End Get
        End Property

        ' Keeps the file's samples until its write time changes. A file still being written may not
        ' read yet; then the rig stays silent and the next call tries again.
        Private Sub Load(written As DateTime)
            Using reader As New WaveFileReader(path)
                Dim provider As ISampleProvider = reader.ToSampleProvider()
                Dim buffer(CInt(reader.SampleCount * reader.WaveFormat.Channels) - 1) As Single
                Dim count As Integer = 0, n As Integer
                Do
                    n = provider.Read(buffer, count, buffer.Length - count)
                    count += n
                Loop While n > 0 AndAlso count < buffer.Length
                samples = buffer
                channels = reader.WaveFormat.Channels
                rate = reader.WaveFormat.SampleRate
            End Using
            stamp = written
        End Sub
    End Class

End Namespace

Namespace NAudio.Wave

    ''' <summary>Nothing to open here: the meters read the rig directly.</summary>
    Public Class WaveIn
        Public Sub StartRecording()
        End Sub
    End Class

End Namespace
