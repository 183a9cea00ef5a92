''' <summary>
''' Runs whole readings and the text functions of F_MAIN. Each reading test starts the program on
''' the UI thread and switches it to watching. It then puts text on the X clipboard as another
''' program would, and checks the WAV files that speech writes into the test's folder. Steps that
''' must happen during a reading, such as stop or pause, are queued with AsSoonAs before the copy,
''' because the reading holds the form's own loop.
''' </summary>
Public Class ReadingTests
    ''' <summary>
    ''' True in either icon view with no reading on; either icon may be the one shown, as the two
    ''' alternate while watching blinks.
    ''' </summary>
    Private Shared Function Watching(form As F_MAIN) As Boolean
        Return (form.MO.Visible Or form.MOSTART.Visible) And Not form.B_STOP.Visible
    End Function

    Private Shared Sub StartWatching(form As F_MAIN)
        Raise(form, "OnDoubleClick", EventArgs.Empty)
        Assert.True(Watching(form))
    End Sub

    <Fact>
    Sub CopiedEnglishThenJapaneseTextIsReadWithItsVoiceRateAndVolume()
        Const english = "Hello world."
        Const japanese = "これは日本語のテストです。"
        Dim shown As New List(Of String)
        OnUi(Sub()
                 ' Expected below as rate 4 and volume 60, mapped as 2 × 7 − 10 and 10 × 6; rate 4
                 ' has espeak-ng speak at 175 × 3^0.4, about 272 words per minute.
                 MOSpeech.My.Settings.English_Rate = 7
                 MOSpeech.My.Settings.Voice_Volume = 6
                 ' On the clipboard before the program starts, so it must not be read.
                 Copy("Copied before the start.")
                 RunProgram(
                    Sub(form)
                        StartWatching(form)
                        For Each sample In {english, japanese}
                            ' Queued before the copy so it runs during that sample's reading,
                            ' recording the language label and its colour; each pass queues behind
                            ' the last.
                            AsSoonAs(Function() form.B_STOP.Visible, Sub() shown.Add(form.L_LNG.Text & " " & form.L_LNG.ForeColor.Name))
                            Dim count = Wavs().Length
                            Copy(sample)
                            Assert.True(Pump(Function() Wavs().Length > count And Watching(form)))
                            Assert.Null(Clipboard.GetDataObject())
                        Next
                        ' Text that was on the clipboard when the program started is not read.
                        Copy("Copied before the start.")
                        ' Allows one second for a third WAV that must not appear.
                        Assert.False(Pump(Function() Wavs().Length > 2, 1))
                    End Sub)
                 ' Taken before Speech runs, since Speech writes and deletes its own file in this
                 ' folder; names sort by timestamp, so English is first.
                 Dim wav = Wavs()
                 Assert.Equal({"English Red", "Japanese Black"}, shown)
                 Assert.Equal(Speech("English_(America)", 4, 60, english), File.ReadAllBytes(wav(0)))
                 ' The Japanese rate setting, 8 after the reset, is expected as rate 6.
                 Assert.Equal(Speech("Japanese", 6, 60, japanese), File.ReadAllBytes(wav(1)))
             End Sub)
    End Sub

    <Fact>
    Sub StopEndsTheReadingAtOnce()
        StartProgram(Sub(form)
                         StartWatching(form)
                         AsSoonAs(Function() form.B_STOP.Visible, Sub() form.B_STOP.PerformClick())
                         Answer(DialogResult.OK)
                         Dim clock = Stopwatch.StartNew()
                         Copy("This sentence is long enough to be stopped well before its end. It goes on and on.")
                         Assert.True(Pump(Function() Wavs().Length = 1 And Watching(form)))
                         Assert.Equal({"読み上げ処理を中止します"}, Messages)
                         ' The clock started before the copy, so the whole reading and its stop
                         ' took less time than the audio lasts.
                         Assert.True(clock.Elapsed.TotalSeconds < Seconds(Wavs()(0)))
                     End Sub)
    End Sub

    <Fact>
    Sub PauseHoldsTheReadingAndResumeCarriesItOn()
        Dim held As New Stopwatch
        Dim whileHeld = ""
        StartProgram(Sub(form)
                         StartWatching(form)
                         AsSoonAs(Function() form.B_PAUSE.Visible,
                                  Sub()
                                      form.B_PAUSE.PerformClick()
                                      held.Start()
                                  End Sub)
                         ' Holds half a second past the audio's length, by which an unpaused
                         ' reading would have ended; the WAV exists by then, as Speak writes it
                         ' before playing.
                         AsSoonAs(Function() held.Elapsed.TotalSeconds > Seconds(Wavs()(0)) + 0.5,
                                  Sub()
                                      ' Recorded while still paused: stop and restart shown, pause
                                      ' hidden.
                                      whileHeld = $"{form.B_STOP.Visible} {form.B_PAUSE.Visible} {form.B_RESTART.Visible}"
                                      form.B_RESTART.PerformClick()
                                      held.Stop()
                                  End Sub)
                         Copy("Hold on, please.")
                         Assert.True(Pump(Function() whileHeld <> "" And Watching(form)))
                         Assert.Equal("True False True", whileHeld)
                     End Sub)
    End Sub

    <Fact>
    Sub EjanlTakesTextWithMoreThan65PercentAsciiSignsForEnglish()
        OnUi(Sub()
                 Using form As New F_MAIN
                     Assert.Equal(0, form.EJANL("Hello, world"))
                     Assert.Equal(1, form.EJANL("こんにちは、世界"))
                     ' 13 ASCII signs of 20 characters is exactly 65 percent, so Japanese (1); 14
                     ' of 20 is 70 percent, so English (0).
                     Assert.Equal(1, form.EJANL("abcdefghijklm" & "あいうえおかき"))
                     Assert.Equal(0, form.EJANL("abcdefghijklmn" & "あいうえおか"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Sub NichKeepsLinesAndEmptyLinesCutsHeadersAndReplacesUrls()
        OnUi(Sub()
                 Using form As New F_MAIN
                     For Each sample In {"ab" & vbCrLf & vbCrLf & "cd", vbCrLf & "ab" & vbCrLf, "http://example.com/one/line"}
                         Assert.Equal(sample, form.nich(sample))
                     Next
                     form.L_LNG.Text = "Japanese"
                     ' With the label reading Japanese, a header line of number, name, date and ID
                     ' is cut to its number, then a line holding one full-width space, and the
                     ' label becomes 2ch.
                     Assert.Equal("1" & vbCrLf & "　" & vbCrLf & "本文",
                                  form.nich("1 名前：名無しさん 投稿日：2010/01/01(金) 12:00:00 ID:abc" & vbCrLf & "本文"))
                     Assert.Equal("2ch", form.L_LNG.Text)
                     ' Both links, including the one starting ttp, become URL with a space on each
                     ' side, each on its own line.
                     Assert.Equal("見て" & vbCrLf & " URL " & vbCrLf & " URL " & vbCrLf & "以上",
                                  form.nich("見て" & vbCrLf & "http://example.com/a" & vbCrLf & "ttp://example.com/b" & vbCrLf & "以上"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Sub PdfJpnJoinsLinesAndDropsSpacesNextToDigitsHyphensAndCommas()
        OnUi(Sub()
                 Using form As New F_MAIN
                     Assert.Equal("日本語", form.PDF_JPN("日本 " & vbCrLf & "語"))
                     Assert.Equal("12", form.PDF_JPN("1 2"))
                     Assert.Equal("a  b", form.PDF_JPN("a    b"))
                     Assert.Equal("a-b，c", form.PDF_JPN("a- b， c"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Sub PdfEngJoinsHyphenatedWordsAndDropsSpacesAndDigitsAtLineEnds()
        OnUi(Sub()
                 Using form As New F_MAIN
                     Assert.Equal("hyphenated", form.PDF_ENG("hyphen-" & vbCrLf & "ated"))
                     Assert.Equal("end" & vbCrLf & "x", form.PDF_ENG("end " & vbCrLf & "x"))
                     Assert.Equal("end" & vbCrLf & "x", form.PDF_ENG("end　" & vbCrLf & "x"))
                     ' A digit right after a full stop is dropped, mid-line as well as before the
                     ' line break.
                     Assert.Equal("end. Next end." & vbCrLf, form.PDF_ENG("end.3 Next end.4" & vbCrLf))
                 End Using
             End Sub)
    End Sub
End Class
