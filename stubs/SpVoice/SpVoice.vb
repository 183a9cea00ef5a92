' Stand-in for the Windows speech API's voice object (ProgId "Sapi.SpVoice"), which this machine
' lacks, so that CreateObject("Sapi.SpVoice") finds it beside MOSpeech.exe. It hands on to
' espeak-ng: the voices are those that "espeak-ng --voices" lists, and each Speak writes the
' utterance to a WAV file in the folder that SAPI_WAV_DIR names (the temp folder where it is
' unset); that file stands in for the sound device. "Playing" lasts as long as its audio.

<Runtime.InteropServices.ProgId("Sapi.SpVoice")>
Public Class SpVoice
    Private ReadOnly Clock As New Stopwatch
    Private Length As TimeSpan
    Private Voices As SpObjectTokens

    Public Property Voice As SpObjectToken
    ''' <summary>-10 to 10; 0 is espeak-ng's default of 175 words per minute.</summary>
    Public Property Rate As Integer
    ''' <summary>0 to 100, passed on as espeak-ng's amplitude.</summary>
    Public Property Volume As Integer = 100

    Public Function GetVoices() As SpObjectTokens
        If Voices Is Nothing Then Voices = New SpObjectTokens(Espeak("--voices", ""))
        Return Voices
    End Function

    ''' <summary>Flag 1 returns at once; flag 2 first ends what is playing.</summary>
    Public Function Speak(ByVal Text As String, Optional ByVal Flags As Integer = 0) As Integer
        If (Flags And 2) <> 0 Then Length = TimeSpan.Zero
        If Text = "" Then Return 0
        Dim wavFile = Path.Combine(If(Environment.GetEnvironmentVariable("SAPI_WAV_DIR"), Path.GetTempPath()),
                                   "SpVoice-" & Now.ToString("yyyyMMdd-HHmmss-fffffff") & ".wav")
        Espeak(String.Format("-v {0} -s {1} -a {2} -w ""{3}"" --stdin", Voice.File, CInt(175 * 3 ^ (Rate / 10)), Volume, wavFile), Text)
        Dim wav = File.ReadAllBytes(wavFile)
        ' Data size over bytes per second, both from the header that espeak-ng wrote.
        Length = TimeSpan.FromSeconds(BitConverter.ToInt32(wav, 40) / BitConverter.ToInt32(wav, 28))
        Clock.Restart()
        If (Flags And 1) = 0 Then WaitUntilDone(-1)
        Return 1
    End Function

    ''' <summary>Waits up to msTimeout ms (-1: no limit) and says whether the speech has ended.</summary>
    Public Function WaitUntilDone(ByVal msTimeout As Integer) As Boolean
        Dim waited = Stopwatch.StartNew()
        Do
            If Clock.Elapsed >= Length Then Return True
            If msTimeout >= 0 AndAlso waited.ElapsedMilliseconds >= msTimeout Then Return False
            Threading.Thread.Sleep(1)
        Loop
    End Function

    Public Sub Pause()
        Clock.Stop()
    End Sub

    Public Sub [Resume]()
        Clock.Start()
    End Sub

    Private Shared Function Espeak(ByVal Arguments As String, ByVal Text As String) As String
        Dim info As New ProcessStartInfo("espeak-ng", Arguments) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True,
            .StandardOutputEncoding = Encoding.UTF8}
        Using p = Process.Start(info)
            Dim bytes = Encoding.UTF8.GetBytes(Text)
            p.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
            p.StandardInput.Close()
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function
End Class

''' <summary>The voice list: one token for each line after the header of "espeak-ng --voices".</summary>
Public Class SpObjectTokens
    Private ReadOnly Tokens As New List(Of SpObjectToken)

    Friend Sub New(ByVal VoiceList As String)
        For Each line In VoiceList.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(1)
            ' Pty, Language, Age/Gender, VoiceName, File, other languages.
            Dim fields = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Tokens.Add(New SpObjectToken With {.Description = fields(3), .File = fields(4)})
        Next
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Tokens.Count
        End Get
    End Property

    Public Function Item(ByVal Index As Integer) As SpObjectToken
        Return Tokens(Index)
    End Function
End Class

Public Class SpObjectToken
    Friend Description As String
    ''' <summary>The voice file that espeak-ng's -v takes, such as gmw/en-US.</summary>
    Friend File As String

    Public Function GetDescription() As String
        Return Description
    End Function
End Class
