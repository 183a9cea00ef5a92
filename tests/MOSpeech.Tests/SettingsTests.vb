''' <summary>
''' Checks how the program picks, replaces and saves voices and reading settings, and how it ends.
''' Most tests start it on the UI thread with chosen saved voice names, queue answers to its message
''' boxes, and compare Messages and the settings. The last test runs it as a separate mono process
''' driven by xdotool, so its saved user.config can be read back.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Read once from espeak-ng's list; the program is expected to fall back to this voice.
    ''' </summary>
    Private Shared ReadOnly FirstVoice As String = New Sapi.SpVoice().GetVoices().Item(0).GetDescription()

    <Fact>
    Sub FirstLaunchNamesTheVoiceItSetAndSavesFirstLaunchAsFalse()
        OnUi(Sub()
                 RunProgram(Sub(form)
                                Answer(DialogResult.OK)
                                Assert.True(Pump(Function() Messages.Count = 1))
                            End Sub)
                 Assert.Equal({"初回起動のため、スピーチエンジンを" & FirstVoice & "に設定しています。"}, Messages)
                 ' Reload rereads the stored settings, so the checks below see what was saved
                 ' rather than values still in memory.
                 MOSpeech.My.Settings.Reload()
                 Assert.False(MOSpeech.My.Settings.First_Launch)
                 Assert.Equal(FirstVoice, MOSpeech.My.Settings.Japanese_Voice)
             End Sub, "NoDataExists", "NoDataExists")
    End Sub

    <Fact>
    Sub AVoiceThatIsGoneIsNamedAndTheFirstVoiceTakesItsPlace()
        ' Each tuple holds the word the message should name, then the saved Japanese and English
        ' voice; Gone is no listed voice.
        For Each missing In {("日本語", "Gone", "English_(America)"), ("英語", "Japanese", "Gone")}
            Dim shown = ""
            StartProgram(Sub(form)
                             Answer(DialogResult.OK)
                             Assert.True(Pump(Function() Messages.Count = 1))
                             shown = form.T_V_JPN.Text & " " & form.T_V_ENG.Text
                             Assert.Equal({"前回登録した" & missing.Item1 & "用エンジンが削除されています" & FirstVoice & "を登録します。"}, Messages)
                         End Sub, missing.Item2, missing.Item3)
            ' The gone side is expected to show the first listed voice, and the other keeps its
            ' saved name.
            Assert.Equal(If(missing.Item2 = "Gone", FirstVoice, "Japanese") & " " & If(missing.Item3 = "Gone", FirstVoice, "English_(America)"), shown)
        Next
    End Sub

    <Fact>
    Sub WithNoVoiceAtAllTheProgramSaysSoAndCloses()
        ' A new empty folder as espeak-ng's data path, so it lists no voices; child processes
        ' inherit this environment.
        Dim empty = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "MOSpeech.Tests", Guid.NewGuid().ToString())).FullName
        Environment.SetEnvironmentVariable("ESPEAK_DATA_PATH", empty)
        Try
            StartProgram(Sub(form)
                             Answer(DialogResult.OK)
                             Assert.True(Pump(Function() form.IsDisposed))
                             Assert.Equal({"スピーチエンジンがインストールされていません。MOSpeechを終了します"}, Messages)
                         End Sub)
        Finally
            ' Cleared even on failure, so later tests see the voices again.
            Environment.SetEnvironmentVariable("ESPEAK_DATA_PATH", Nothing)
        End Try
    End Sub

    <Fact>
    Sub ArrowButtonsMakeTheListedVoiceTheJapaneseOrEnglishVoice()
        Const japanese = "日本語です。"
        StartProgram(Sub(form)
                         form.C_V_LIST.SelectedItem = "English_(Great_Britain)"
                         form.B_ENG_SELECT.PerformClick()
                         form.C_V_LIST.SelectedItem = "Japanese"
                         form.B_JPN_SELECT.PerformClick()
                         Assert.Equal("Japanese English_(Great_Britain)", form.T_V_JPN.Text & " " & form.T_V_ENG.Text)
                         Assert.Equal("Japanese English_(Great_Britain)", MOSpeech.My.Settings.Japanese_Voice & " " & MOSpeech.My.Settings.English_Voice)
                         ' Read at the reset rate setting 8 and volume 10, expected as rate 6 and
                         ' volume 100.
                         Assert.Equal(Speech("Japanese", 6, 100, japanese), ReadAloud(form, japanese))
                     End Sub, "English_(America)", "English_(America)")
    End Sub

    <Fact>
    Sub RateAndVolumeListsSetTheSettingsThatAReadingUses()
        Const english = "Rate and volume."
        StartProgram(Sub(form)
                         form.C_V_JPN_RATE.SelectedItem = "3"
                         form.C_V_ENG_RATE.SelectedItem = "9"
                         form.C_V_VOL.SelectedItem = "4"
                         With MOSpeech.My.Settings
                             Assert.Equal({3, 9, 4}, { .Japanese_Rate, .English_Rate, .Voice_Volume})
                         End With
                         ' English rate 9 and volume 4 are expected as rate 2 × 9 − 10 = 8 and
                         ' volume 40.
                         Assert.Equal(Speech("English_(America)", 8, 40, english), ReadAloud(form, english))
                     End Sub)
    End Sub

    <Fact>
    Sub RightClickAsksToEndAndNoLeavesTheProgramRunning()
        StartProgram(Sub(form)
                         ' Queued first, since raising the click opens a modal box that returns
                         ' only once the timer answers it.
                         Answer(DialogResult.No)
                         Raise(form, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 3, 3, 0))
                         Assert.Equal({"MOSpeechを終了しますか？"}, Messages)
                         Assert.True(form.Visible)
                     End Sub)
    End Sub

    <Fact>
    Sub ClosingTheWindowSavesTheChoicesAndTheNextStartShowsThem()
        OnUi(Sub()
                 RunProgram(Sub(form)
                                form.C_V_LIST.SelectedItem = "English_(Great_Britain)"
                                form.B_JPN_SELECT.PerformClick()
                                form.C_V_ENG_RATE.SelectedItem = "2"
                                form.C_V_VOL.SelectedItem = "7"
                                ' Closing runs the program's own save; Reload then lets the second
                                ' start read the stored values.
                                form.Close()
                            End Sub)
                 MOSpeech.My.Settings.Reload()
                 RunProgram(Sub(form)
                                Assert.Equal("English_(Great_Britain) 2 7", form.T_V_JPN.Text & " " & form.C_V_ENG_RATE.Text & " " & form.C_V_VOL.Text)
                            End Sub)
             End Sub)
    End Sub

    ''' <summary>Runs xdotool against the program's windows on this display.</summary>
    Private Shared Function Xdotool(arguments As String) As String
        ' Run through timeout so a hung xdotool, such as a search that never matches, ends after
        ' 20 seconds.
        Return Run("timeout", "20 xdotool " & arguments).Trim()
    End Function

    ''' <summary>Clicks the middle of the first window whose name is name, waiting for it.</summary>
    Private Shared Sub Click(name As String, Optional button As Integer = 1)
        ' Waits for a visible window whose whole name matches, then takes the first of the IDs
        ' printed one per line.
        Dim window = Xdotool($"search --sync --onlyvisible --name ""^{name}$""").Split(CChar(vbLf)).First()
        Xdotool($"mousemove --window {window} 3 3 click {button}")
    End Sub

    <Fact>
    Sub RightClickYesSavesAndEndsAndTheNextStartKeepsTheTitle()
        Dim home = Path.Combine(Path.GetTempPath(), "MOSpeech.Tests", Guid.NewGuid().ToString())
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MOSpeech.exe")
        ' The built program as its own process with a fresh settings folder, so what it saves on
        ' exit can be read from disk.
        Dim info As New ProcessStartInfo("mono", $"""{exe}""") With {.UseShellExecute = False}
        info.EnvironmentVariables("XDG_DATA_HOME") = home
        info.EnvironmentVariables("LANG") = "ja_JP.UTF-8"
        Using program = Process.Start(info)
            ' The fresh folder makes this a first launch; then a right-click on the main window
            ' asks to end, and Yes ends it.
            Click("OK")
            Click("MOSpeech107", 3)
            Click("Yes")
            Assert.True(program.WaitForExit(20000))
        End Using
        Dim saved = File.ReadAllText(Directory.GetFiles(home, "user.config", SearchOption.AllDirectories).Single())
        Assert.Matches("First_Launch""[^<]*<value>False<", saved)
        Assert.Matches("Japanese_Voice""[^<]*<value>" & FirstVoice & "<", saved)
        Using program = Process.Start(info)
            Try
                Assert.NotEmpty(Xdotool("search --sync --onlyvisible --name ""^MOSpeech107$"""))
            Finally
                program.Kill()
            End Try
        End Using
    End Sub
End Class
