''' <summary>
''' Starts the program with the reset settings and checks the panel it opens: its title, one list
''' entry per espeak-ng voice, both saved voice names, and the rate and volume lists' starting
''' values.
''' </summary>
Public Class StartTests
    <Fact>
    Sub ProgramOpensTheSettingsPanelWithEspeakVoicesAndSavedSettings()
        Dim voices = New Sapi.SpVoice().GetVoices()
        StartProgram(Sub(form)
                         Assert.True(form.Visible)
                         Assert.Equal("MOSpeech107", form.Text)
                         Assert.Equal(voices.Count, form.C_V_LIST.Items.Count)
                         Assert.Contains("English_(America)", form.C_V_LIST.Items.Cast(Of String))
                         Assert.Equal("Japanese", form.T_V_JPN.Text)
                         Assert.Equal("English_(America)", form.T_V_ENG.Text)
                         Assert.Equal("8", form.C_V_JPN_RATE.Text)
                         Assert.Equal("5", form.C_V_ENG_RATE.Text)
                         Assert.Equal("10", form.C_V_VOL.Text)
                     End Sub)
    End Sub
End Class
