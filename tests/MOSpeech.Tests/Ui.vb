' Every test runs on one STA thread, as the program runs on its one UI thread: My.Application and
' My.Forms belong to the thread that uses them. The clipboard is shared, so tests run one by one.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly Pending As New Queue(Of (Condition As Func(Of Boolean), Action As Action))
    Private WithEvents Stepper As Timer

    ''' <summary>The text of each message box answered in this test.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The folder of this test's WAV files, which SAPI_WAV_DIR names.</summary>
    Public WavDir As String

    Sub New()
        ' Keeps the test run's saved settings away from the user's own.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath(), "MOSpeech.Tests", Guid.NewGuid().ToString()))
        Dim ui As New Threading.Thread(
            Sub()
                ' The program's users run Japanese Windows: Asc() follows code page 932.
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
                Stepper = New Timer With {.Interval = 20, .Enabled = True}
                For Each job In Work.GetConsumingEnumerable()
                    job()
                Next
            End Sub)
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
    End Sub

    ''' <summary>Runs body on the UI thread, with a fresh WAV folder and the given saved voices.</summary>
    Sub OnUi(body As Action, Optional japanese As String = "Japanese", Optional english As String = "English_(America)")
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             Pending.Clear()
                             Messages.Clear()
                             WavDir = Path.Combine(Path.GetTempPath(), "MOSpeech.Tests", Guid.NewGuid().ToString())
                             Directory.CreateDirectory(WavDir)
                             Environment.SetEnvironmentVariable("SAPI_WAV_DIR", WavDir)
                             Clipboard.Clear()
                             Application.DoEvents() ' Mono ends its own hold on the clipboard here.
                             MOSpeech.My.Settings.Reset()
                             MOSpeech.My.Settings.Japanese_Voice = japanese
                             MOSpeech.My.Settings.English_Voice = english
                             body()
                             Assert.Empty(Pending)
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Starts the program as its Sub Main does and runs body once F_MAIN is shown. The program ends
    ''' when body closes the form, or after body.
    ''' </summary>
    Sub RunProgram(body As Action(Of F_MAIN))
        Dim failure As Exception = Nothing
        Dim shown As EventHandler = Nothing
        shown = Sub()
                    RemoveHandler Application.Idle, shown
                    Dim form = Application.OpenForms.OfType(Of F_MAIN).Single()
                    Try
                        body(form)
                    Catch ex As Exception
                        failure = ex
                    End Try
                    If Not form.IsDisposed Then form.Close()
                End Sub
        AddHandler Application.Idle, shown
        MOSpeech.My.MyApplication.Main(New String() {})
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Sub StartProgram(body As Action(Of F_MAIN), Optional japanese As String = "Japanese", Optional english As String = "English_(America)")
        OnUi(Sub() RunProgram(body), japanese, english)
    End Sub

    ''' <summary>
    ''' Queues action to run once condition holds, after the actions queued before it. A timer runs
    ''' it, so it runs inside the form's own loops too: a reading, a message box.
    ''' </summary>
    Sub AsSoonAs(condition As Func(Of Boolean), action As Action)
        Pending.Enqueue((condition, action))
    End Sub

    Private Sub Stepper_Tick(sender As Object, e As EventArgs) Handles Stepper.Tick
        ' Posted, not called: a timer's Tick does not run again while one is open, and the action
        ' may open a message box whose answer is the next step.
        If Pending.Count > 0 AndAlso Pending.Peek().Condition() Then Application.OpenForms(0).BeginInvoke(Pending.Dequeue().Action)
    End Sub

    ''' <summary>Queues the answer to the next message box, and keeps its text in Messages.</summary>
    Sub Answer(reply As DialogResult)
        Dim box As Form = Nothing
        AsSoonAs(Function()
                 box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                 Return box IsNot Nothing
             End Function,
             Sub()
                 Messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                 box.DialogResult = reply
             End Sub)
    End Sub

    ''' <summary>Copies text from another program, as a user does.</summary>
    Sub Copy(text As String)
        ' Its output is not read: xclip stays in the background with it until it loses the clipboard.
        Dim info As New ProcessStartInfo("xclip", "-selection clipboard") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using xclip = Process.Start(info)
            Dim bytes = System.Text.Encoding.UTF8.GetBytes(text)
            xclip.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
            xclip.StandardInput.Close()
            xclip.WaitForExit()
        End Using
        ' Its background part takes the clipboard after the first part has ended.
        Assert.True(Pump(Function() Run("xclip", "-o -selection clipboard") = text, 10))
    End Sub

    ''' <summary>Runs a program to its end and returns what it printed.</summary>
    Function Run(program As String, arguments As String) As String
        Dim info As New ProcessStartInfo(program, arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .StandardOutputEncoding = System.Text.Encoding.UTF8}
        Using p = Process.Start(info)
            Run = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Function

    ''' <summary>Pumps messages until condition holds; False after the timeout.</summary>
    Function Pump(condition As Func(Of Boolean), Optional seconds As Double = 30) As Boolean
        Dim clock = Stopwatch.StartNew()
        Do Until condition()
            If clock.Elapsed.TotalSeconds > seconds Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    ''' <summary>Raises an event of target as Windows would, through its protected On... method.</summary>
    Sub Raise(target As Object, method As String, e As Object)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>Lets the form's own timer tick n times.</summary>
    Sub Tick(form As F_MAIN, n As Integer)
        For i = 1 To n
            Raise(form.Timer1, "OnTick", EventArgs.Empty)
        Next
    End Sub

    ''' <summary>Starts watching from the panel as a user does, copies text, and returns its WAV.</summary>
    Function ReadAloud(form As F_MAIN, text As String) As Byte()
        Raise(form, "OnDoubleClick", EventArgs.Empty)
        Copy(text)
        Assert.True(Pump(Function() Wavs().Length = 1))
        Return File.ReadAllBytes(Wavs()(0))
    End Function

    ''' <summary>What the speech stand-in writes for text with that voice, rate and volume.</summary>
    Function Speech(voice As String, rate As Integer, volume As Integer, text As String) As Byte()
        Dim speaker As New Sapi.SpVoice With {.Rate = rate, .Volume = volume}
        Dim voices = speaker.GetVoices()
        speaker.Voice = Enumerable.Range(0, voices.Count).Select(Function(i) voices.Item(i)).First(Function(v) v.GetDescription() = voice)
        speaker.Speak(text, 1)
        Dim file = Wavs().Last()
        Speech = IO.File.ReadAllBytes(file)
        IO.File.Delete(file)
    End Function

    ''' <summary>Seconds of audio in a WAV file that espeak-ng wrote.</summary>
    Function Seconds(wav As String) As Double
        Dim bytes = File.ReadAllBytes(wav)
        Return BitConverter.ToInt32(bytes, 40) / BitConverter.ToInt32(bytes, 28)
    End Function

    ''' <summary>The WAV files written so far in this test, oldest first.</summary>
    Function Wavs() As String()
        Return Directory.GetFiles(WavDir, "*.wav").OrderBy(Function(f) f).ToArray()
    End Function
End Module
