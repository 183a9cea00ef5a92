''' <summary>
''' Watches the clipboard from a small always-on-top window and reads new text aloud through the
''' SAPI SpVoice COM object. It picks the Japanese or English voice and rate from My.Settings by the
''' share of ASCII characters in the text. F_MAIN_Load lists the installed voices, repairs missing
''' voice settings and fills the settings panel. Timer1 then shows the startup message once and, on
''' every tick, fades or shrinks the window, blinks the watch icon and polls the clipboard.
''' F_VIEW_MODE is the state shared by all handlers: 1 is the settings panel, 2 the idle icon, 3
''' watching and 4 speaking, each drawn by F_VIEW. Text is spoken only in mode 3, after nich and
''' PDF_JPN or PDF_ENG, and the clipboard is cleared afterwards.
''' </summary>
Public Class F_MAIN
    Public helpStatus As Integer = 0
    ''' <summary>
    ''' Last text taken from the clipboard: a snapshot when watching starts, then the text being
    ''' spoken, reset to "" after speech; Timer1_Tick speaks only clipboard text that differs from
    ''' it.
    ''' </summary>
    Private sp_Str As String = Nothing
    Private temp_Str As String = Nothing
    Private s_Data As IDataObject = If(Clipboard.GetDataObject(), New DataObject)
    Private spStr_old As String = Nothing
    ''' <summary>
    ''' Clipboard text when the form is created; Timer1_Tick never speaks text equal to it, so
    ''' content copied before launch is not read. The If on s_Data falls back to an empty DataObject
    ''' when the clipboard gives Nothing.
    ''' </summary>
    Private start_Str As String = s_Data.GetData(DataFormats.Text)
    Private Flag_Stop As Integer
    Private t_Str As String
    Private f_Str As String
    Private Now_Reading As Integer = 0
    ''' <summary>
    ''' Lowest opacity the fade in modes 2 and 3 goes down to; FORM_OP_MIN_TIME below is the length
    ''' of that fade in minutes.
    ''' </summary>
    Private FORM_OP_MIN As Double = 0.3
    Private FORM_OP_MIN_TIME = 1   '最低時間(分)
    ''' <summary>
    ''' Idle minutes before the settings layout shrinks to mode 2. COUNT_FORM_SIZE_MIN_TIME counts
    ''' down from this value by elapsed minutes per tick, and any use of the panel resets it to the
    ''' full value.
    ''' </summary>
    Private FORM_SIZE_MIN_TIME As Integer = 1
    Private COUNT_FORM_SIZE_MIN_TIME As Double = FORM_SIZE_MIN_TIME
    ''' <summary>
    ''' Current layout passed to F_VIEW; the form starts in 1, the settings panel.
    ''' </summary>
    Private F_VIEW_MODE As Integer = 1
    Private V_ERR_MSG As String = " "
    Dim pause_flag As Boolean = False
    Dim Sam_VoiceID As Integer = -1
    ''' <summary>
    ''' Filled by CheckVoices with the description of the first installed voice, and used to replace
    ''' saved voices that no longer exist.
    ''' </summary>
    Dim Sam_VoiceText As String = "NoDataExists"
    ''' <summary>
    ''' Set after the first tick so that OpeningCheck runs only once.
    ''' </summary>
    Dim SpeechEngine_Check As Boolean = False
    Dim AnyVoice_Exists As Boolean = False
    Private M_Pos As Point
    Private F_Pos As Point
    Private MPos_New As Point
    ''' <summary>
    ''' 1 while the mouse is held down on the form for dragging; cleared by click and double-click.
    ''' </summary>
    Private MD_FLAG As Integer = 0
    ''' <summary>
    ''' MO_TICK flips every MOTICK_INTERVAL milliseconds in mode 3 so that MO and MOSTART blink;
    ''' MOTICK_TIMER holds the milliseconds left until the next flip.
    ''' </summary>
    Private MO_TICK As Boolean
    Private MOTICK_INTERVAL As Integer = 1000
    Private MOTICK_TIMER As Integer = MOTICK_INTERVAL
    ''' <summary>
    ''' One late-bound voice object shared by speaking, CheckVoices and the stop, pause and restart
    ''' buttons.
    ''' </summary>
    Dim Spv_Obj = CreateObject("Sapi.SpVoice")                        '読み上げオブジェクトの作成
    Dim Required_Speech_Engines As New Collection
    Dim Voices_In_PC As New Collection
    ''' <summary>
    ''' Code from CheckVoices: 0 no voice installed, 2 neither saved voice found, 3 only the English
    ''' one found, 4 only the Japanese one found, 5 both found.
    ''' </summary>
    Dim Check_Voices_Result As Integer
    Dim Check_DoubleLaunch As Integer
    ''' <summary>
    ''' Placeholder for line breaks inside nich; it is six characters long, and the offsets 5 and 6
    ''' in nich depend on that length.
    ''' </summary>
    Dim strKaigyou As String = "[\改行\]"

    ''' <summary>
    ''' Catches &amp;HA3, the non-client left double-click (a double-click on the title bar). In
    ''' mode 1 it starts watching, as F_MAIN_DoubleClick does; in any other mode it only redraws the
    ''' layout. This message never reaches MyBase.WndProc, so the default maximize on a title-bar
    ''' double-click does not happen.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case &HA3   'ダブルクリック
                Select Case F_VIEW_MODE
                    Case 1
                        F_VIEW_MODE = 3
                        ' Snapshot of the current clipboard into sp_Str, so text already there
                        ' when watching starts is not spoken.
                        Dim rdata As IDataObject = If(Clipboard.GetDataObject(), New DataObject)
                        temp_Str = rdata.GetData(DataFormats.Text)
                        sp_Str = temp_Str
                    Case Else

                End Select
                F_VIEW(F_VIEW_MODE)
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' Applies one layout by setting the size, the title bar and the visibility of every control.
    ''' Modes 2 to 4 share the 123 x 34 size and hide the settings controls. Any value outside 1 to
    ''' 4 leaves the form unchanged.
    ''' </summary>
    Private Sub F_VIEW(ByVal FMODE As Integer)
        Select Case FMODE
            Case 1
                Me.ControlBox = True
                Me.Text = My.Settings.Main_Title
                Me.Size = New Size(360, 180)
                Me.B_STOP.Visible = False
                Me.B_PAUSE.Visible = False
                Me.B_RESTART.Visible = False

                Me.B_JPN_SELECT.Visible = True
                Me.B_ENG_SELECT.Visible = True
                Me.C_V_LIST.Visible = True
                Me.C_V_VOL.Visible = True
                Me.C_V_JPN_RATE.Visible = True
                Me.C_V_ENG_RATE.Visible = True

                Me.Label1.Visible = True
                Me.Label2.Visible = True
                Me.Label3.Visible = True
                Me.Label4.Visible = True
                Me.Label6.Visible = True
                Me.Label7.Visible = True
                Me.L_LNG.Visible = False
                Me.T_V_JPN.Visible = True
                Me.T_V_ENG.Visible = True

                Me.MO.Visible = False
                Me.MOSPEAK.Visible = False
                Me.MOSTART.Visible = False
            Case 2
                Me.Size = New Size(123, 34)
                Me.ControlBox = False
                Me.Text = ""
                Me.B_STOP.Visible = False
                Me.B_PAUSE.Visible = False
                Me.B_RESTART.Visible = False

                Me.B_JPN_SELECT.Visible = False
                Me.B_ENG_SELECT.Visible = False
                Me.C_V_LIST.Visible = False
                Me.C_V_VOL.Visible = False
                Me.C_V_JPN_RATE.Visible = False
                Me.C_V_ENG_RATE.Visible = False

                Me.Label1.Visible = False
                Me.Label2.Visible = False
                Me.Label3.Visible = False
                Me.Label4.Visible = False
                Me.Label6.Visible = False
                Me.Label7.Visible = False
                Me.L_LNG.Visible = False
                Me.T_V_JPN.Visible = False
                Me.T_V_ENG.Visible = False

                Me.MO.Visible = True
                Me.MOSPEAK.Visible = False
                Me.MOSTART.Visible = False
            Case 3
                Me.Size = New Size(123, 34)
                Me.Text = ""
                Me.ControlBox = False
                Me.B_STOP.Visible = False
                Me.B_PAUSE.Visible = False
                Me.B_RESTART.Visible = False

                Me.B_JPN_SELECT.Visible = False
                Me.B_ENG_SELECT.Visible = False
                Me.C_V_LIST.Visible = False
                Me.C_V_VOL.Visible = False
                Me.C_V_JPN_RATE.Visible = False
                Me.C_V_ENG_RATE.Visible = False

                Me.Label1.Visible = False
                Me.Label2.Visible = False
                Me.Label3.Visible = False
                Me.Label4.Visible = False
                Me.Label6.Visible = False
                Me.Label7.Visible = False
                Me.L_LNG.Visible = False
                Me.T_V_JPN.Visible = False
                Me.T_V_ENG.Visible = False

                ' Shows MO or MOSTART according to MO_TICK; Timer1_Tick calls this each second and
                ' then flips MO_TICK, which makes the icon blink.
                If MO_TICK = True Then
                    MOSTART.Visible = True
                    MO.Visible = False
                Else
                    MOSTART.Visible = False
                    MO.Visible = True
                End If

                MOSPEAK.Visible = False
            ' Speaking layout with the stop and pause buttons and the language label; B_RESTART
            ' appears only through B_PAUSE_Click.
            Case 4
                Me.Size = New Size(123, 34)
                Me.ControlBox = False
                Me.Text = ""
                Me.B_STOP.Visible = True
                Me.B_PAUSE.Visible = True
                Me.B_RESTART.Visible = False

                Me.B_JPN_SELECT.Visible = False
                Me.B_ENG_SELECT.Visible = False
                Me.C_V_LIST.Visible = False
                Me.C_V_VOL.Visible = False
                Me.C_V_JPN_RATE.Visible = False
                Me.C_V_ENG_RATE.Visible = False

                Me.Label1.Visible = False
                Me.Label2.Visible = False
                Me.Label3.Visible = False
                Me.Label4.Visible = False
                Me.Label6.Visible = False
                Me.Label7.Visible = False
                Me.L_LNG.Visible = True
                Me.T_V_JPN.Visible = False
                Me.T_V_ENG.Visible = False

                Me.MO.Visible = False
                Me.MOSPEAK.Visible = True
                Me.MOSTART.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Reports the CheckVoices code once, from the first Timer1 tick. Code 0 closes the form. Codes
    ''' 2 to 4 name Sam_VoiceText, which F_MAIN_Load has already written into the missing setting.
    ''' Code 5 shows nothing.
    ''' </summary>
    Private Sub OpeningCheck()
        Select Case Check_Voices_Result
            Case 0
                MsgBox("スピーチエンジンがインストールされていません。MOSpeechを終了します", vbOKOnly)
                Me.Close()
            Case 2
                ' Code 2 also covers the first launch, when no voice is saved yet; First_Launch is
                ' cleared here so that later launches show the deleted-engine message instead.
                If My.Settings.First_Launch = False Then

                    MsgBox("前回登録した英語用エンジンが削除されています" + Sam_VoiceText + "を登録します。")
                Else
                    MsgBox("初回起動のため、スピーチエンジンを" + Sam_VoiceText + "に設定しています。")
                    My.Settings.First_Launch = False
                End If
            Case 3
                MsgBox("前回登録した日本語用エンジンが削除されています" + Sam_VoiceText + "を登録します。")
            Case 4
                MsgBox("前回登録した英語用エンジンが削除されています" + Sam_VoiceText + "を登録します。")
        End Select
    End Sub

    ''' <summary>
    ''' Runs the startup check once and advances the fade, idle and blink counters for the current
    ''' mode. It then polls the clipboard and, in mode 3, speaks new text and waits for it to finish
    ''' before returning.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim SP_VOICE_ID, SP_Rate, b As Integer
        Dim rdata As IDataObject

        If SpeechEngine_Check = False Then
            ' The timer stays off while OpeningCheck's message box is open; otherwise ticks would
            ' keep arriving and show it again before SpeechEngine_Check is set.
            Timer1.Enabled = False
            OpeningCheck()
            SpeechEngine_Check = True
            Timer1.Enabled = True
        End If

        rdata = If(Clipboard.GetDataObject(), New DataObject)

        Flag_Stop = 1

        Select Case F_VIEW_MODE
            Case 3
                ' Step per tick = (1 - FORM_OP_MIN) / (minutes * 60) * interval in seconds. With
                ' the defaults and a 100 ms interval this is 0.7 / 60 * 0.1 ≈ 0.00117, so opacity
                ' falls from 1 to 0.3 in about 60 s. The >= test lets one last step go slightly
                ' below the minimum.
                If Me.Opacity >= FORM_OP_MIN Then
                    Me.Opacity = Me.Opacity - (((1 - FORM_OP_MIN) / (FORM_OP_MIN_TIME * 60)) / (1 / (Timer1.Interval / 1000)))
                End If
                ' Counts down in milliseconds; after 1000 ms the layout is redrawn with the
                ' current MO_TICK, and the flag is flipped for the next second.
                MOTICK_TIMER = MOTICK_TIMER - Timer1.Interval
                If MOTICK_TIMER <= 0 Then
                    F_VIEW(F_VIEW_MODE)
                    MO_TICK = Not (MO_TICK)
                    MOTICK_TIMER = MOTICK_INTERVAL
                End If
            Case 2
                If Me.Opacity >= FORM_OP_MIN Then
                    Me.Opacity = Me.Opacity - (((1 - FORM_OP_MIN) / (FORM_OP_MIN_TIME * 60)) / (1 / (Timer1.Interval / 1000)))
                End If
            Case 1
                ' Each tick subtracts interval / 1000 / 60 minutes. From the reset value 1, the
                ' counter drops below zero after about one minute without any use of the panel.
                COUNT_FORM_SIZE_MIN_TIME = COUNT_FORM_SIZE_MIN_TIME - (Timer1.Interval / 1000 / (FORM_SIZE_MIN_TIME * 60))
                If COUNT_FORM_SIZE_MIN_TIME < 0 Then
                    F_VIEW_MODE = 2
                    F_VIEW(F_VIEW_MODE)
                End If
        End Select

        If rdata.GetDataPresent(DataFormats.Text) = True Then
            ' Stays disabled for the whole read, because the DoEvents loop below keeps the message
            ' pump running and would otherwise deliver more ticks into this same handler.
            Me.Timer1.Enabled = False
            temp_Str = rdata.GetData(DataFormats.Text)

            ' Speaks only when all of these hold: the text differs from sp_Str; it is not empty,
            ' since VB treats Nothing as equal to ""; it differs from the launch clipboard; and
            ' the form is in mode 3.
            If temp_Str <> sp_Str And temp_Str <> Nothing And start_Str <> temp_Str And F_VIEW_MODE = 3 Then

                ' The speaking layout is set before the analysis, so L_LNG is already showing when
                ' nich tests its text.
                Me.Opacity = 1
                F_VIEW_MODE = 4
                F_VIEW(F_VIEW_MODE)
                sp_Str = temp_Str

                ' EJANL gives 0 for mostly-ASCII text. Rates map as setting * 2 - 10, so a setting
                ' of 5 gives SAPI rate 0 and 10 gives 10. spStr_old keeps the text before
                ' conversion.
                Select Case EJANL(sp_Str)
                    Case 0
                        SP_VOICE_ID = GetVoiceID(My.Settings.English_Voice)
                        SP_Rate = (My.Settings.English_Rate * 2) - 10
                        spStr_old = sp_Str
                        sp_Str = PDF_ENG(sp_Str)
                        Me.L_LNG.Text = "English"
                        Me.L_LNG.ForeColor = Color.Red
                        Me.L_LNG.Visible = True
                    Case Else
                        SP_VOICE_ID = GetVoiceID(My.Settings.Japanese_Voice)
                        SP_Rate = (My.Settings.Japanese_Rate * 2) - 10
                        spStr_old = sp_Str
                        ' L_LNG must read "Japanese" before nich runs, since nich changes it to
                        ' "2ch" only from that value. nich runs before PDF_JPN because it works on
                        ' CRLF-separated lines, and PDF_JPN removes those breaks.
                        Me.L_LNG.Text = "Japanese"
                        sp_Str = nich(sp_Str)
                        sp_Str = PDF_JPN(sp_Str)
                        Me.L_LNG.ForeColor = Color.Black
                        Me.L_LNG.Visible = True
                End Select

                For b = 1 To 1000000
                Next

                ' The voice index is looked up from the description saved in settings; volume is
                ' setting * 10, so a setting of 10 gives 100.
                Spv_Obj.Voice = Spv_Obj.GetVoices.Item(SP_VOICE_ID)
                Spv_Obj.Rate = SP_Rate
                Spv_Obj.Volume = My.Settings.Voice_Volume * 10
                ' Flag 1 makes Speak asynchronous, so the call returns at once and the loop below
                ' does the waiting.
                Spv_Obj.Speak(sp_Str, 1)
                ' Clearing the clipboard stops the same text from being seen on the next tick.
                ' Because sp_Str is also emptied, copying identical text again gets it spoken
                ' again.
                Clipboard.Clear()

                sp_Str = ""

                ' Pumps messages in 10 ms waits until SAPI reports the speech done, so the stop,
                ' pause and restart buttons keep working; a purge from B_STOP ends this loop.
                Do
                    System.Windows.Forms.Application.DoEvents()

                Loop Until Spv_Obj.WaitUntilDone(10)

                F_VIEW_MODE = 3
                F_VIEW(F_VIEW_MODE)
            End If
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 (English) when more than 65 % of the characters have an Asc code from 35 to 126,
    ''' otherwise 1. Space, '!', '"' and full-width characters are not counted. Example: "Hello
    ''' world" has 10 of 11, about 0.91, so 0. An empty string gives 0/0, which is NaN, so the test
    ''' fails and 1 is returned.
    ''' </summary>
    Function EJANL(ByVal Bstr As String) As Integer
        Dim C_Str As String
        Dim StrLen, i, EngCount As Integer
        Dim Result As Double

        EngCount = 0
        StrLen = Len(Bstr)
        For i = 1 To StrLen
            C_Str = Bstr.Substring(i - 1, 1)

            If Asc(C_Str) >= 35 And Asc(C_Str) <= 126 Then
                EngCount = EngCount + 1
            End If
        Next i

        Result = EngCount / StrLen

        If Result > 0.65 Then Return 0
        Return 1
    End Function

    ''' <summary>
    ''' A double-click on the client area in mode 1 starts watching, taking a clipboard snapshot as
    ''' WndProc does. In mode 2 or 3 it reopens the settings panel, and mode 4 keeps its layout.
    ''' Opacity returns to 1 in every case.
    ''' </summary>
    Private Sub F_MAIN_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        Dim rdata As IDataObject
        Select Case F_VIEW_MODE
            Case 1
                F_VIEW_MODE = 3
                rdata = If(Clipboard.GetDataObject(), New DataObject)
                temp_Str = rdata.GetData(DataFormats.Text)
                sp_Str = temp_Str
            Case 2, 3
                F_VIEW_MODE = 1
        End Select
        Me.Opacity = 1
        F_VIEW(F_VIEW_MODE)
    End Sub

    Private Function VoiceErrMsg() As String       '音声ファイルが存在しなかった場合のエラーメッセージを生成
        Dim i As Integer = 0
        Dim Err_Temp As String

        For i = 0 To Required_Speech_Engines.Count

            If i = 0 Then
                Err_Temp = "「" & Required_Speech_Engines.Item(i) & "」,"
            Else
                If 0 = (Required_Speech_Engines.Count) Then
                    Err_Temp = V_ERR_MSG + "「" & Required_Speech_Engines.Item(i) & "」"
                Else
                    Err_Temp = V_ERR_MSG + "「" & Required_Speech_Engines.Item(i) & "」,"
                End If
            End If
        Next

        Return Err_Temp
    End Function

    ''' <summary>
    ''' Binds the installed voices to C_V_LIST and shows the saved rates and volume, but only when
    ''' CheckVoices found at least one voice.
    ''' </summary>
    Private Sub FListAdd()
        Select Case Check_Voices_Result
            Case 0

            Case Else
                Me.C_V_LIST.DataSource = Voices_In_PC
                Me.C_V_JPN_RATE.Text = My.Settings.Japanese_Rate
                Me.C_V_ENG_RATE.Text = My.Settings.English_Rate
                Me.C_V_VOL.Text = My.Settings.Voice_Volume
        End Select
    End Sub

    ''' <summary>
    ''' Adds each installed voice's description to Voices_In_PC and keeps the first one in
    ''' Sam_VoiceText. It then compares the saved Japanese and English names with that list to build
    ''' the result code. Spv_Obj.Voice is left on the last voice listed; Timer1_Tick sets it again
    ''' before each Speak.
    ''' </summary>
    Private Function CheckVoices() As Integer   'スピーチエンジンの確認と確認結果の返し
        Dim n, i As Integer
        Dim Str As String
        Dim Jpn_Exists, Eng_Exists, Any_VoiceEngine, Any_VoiceEngine_Jpn As Boolean
        Dim Result As Integer = 0

        Any_VoiceEngine = False
        Any_VoiceEngine_Jpn = False
        Eng_Exists = False
        Jpn_Exists = False

        n = Spv_Obj.GetVoices.Count

        If n = 0 Then
            Any_VoiceEngine = False
        Else
            Any_VoiceEngine = True

            For i = 0 To n - 1
                Spv_Obj.Voice = Spv_Obj.GetVoices.Item(i)
                Str = Spv_Obj.Voice.GetDescription()
                Voices_In_PC.Add(Str)

                If i = 0 Then
                    Sam_VoiceText = Str
                End If
            Next

            For Each t_Str As String In Voices_In_PC
                If My.Settings.Japanese_Voice = t_Str Then Jpn_Exists = True
                If My.Settings.English_Voice = t_Str Then Eng_Exists = True
            Next
        End If

        If Any_VoiceEngine = False Then
            Result = 0
        Else
            If Eng_Exists = False And Jpn_Exists = False Then
                Result = 2
            ElseIf Eng_Exists = True And Jpn_Exists = False Then
                Result = 3
            ElseIf Eng_Exists = False And Jpn_Exists = True Then
                Result = 4
            Else
                Result = 5
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Uses a separate SpVoice, so Spv_Obj is not touched. If no description equals VNAME, the
    ''' return variable keeps its default 0, and the first installed voice is used.
    ''' </summary>
    Private Function GetVoiceID(ByVal VNAME As String) As Integer                 '現在設定されている声の番号を返します。
        Dim tempID, temp_counter As Integer
        Dim DataStr As String
        Dim Voice_Object = CreateObject("Sapi.SpVoice")    '声リストを取得するための読み上げオブジェクトの作成
        temp_counter = Voice_Object.GetVoices.count
        For tempID = 0 To temp_counter - 1
            Voice_Object.Voice = Voice_Object.GetVoices.Item(tempID)
            DataStr = Voice_Object.voice.getdescription
            If VNAME = DataStr Then
                GetVoiceID = tempID
                Exit For
            End If
        Next
        Voice_Object = Nothing
        Return GetVoiceID
    End Function

    ''' <summary>
    ''' Copies the saved voice names, rates and volume into the panel; F_MAIN_Load calls it after
    ''' missing voice names have been replaced.
    ''' </summary>
    Private Sub FTextAdd()
        Me.T_V_JPN.Text = My.Settings.Japanese_Voice
        Me.T_V_ENG.Text = My.Settings.English_Voice
        Me.C_V_JPN_RATE.Text = My.Settings.Japanese_Rate
        Me.C_V_VOL.Text = My.Settings.Voice_Volume
        Me.C_V_ENG_RATE.Text = My.Settings.English_Rate
        Me.C_V_JPN_RATE.Text = My.Settings.Japanese_Rate
    End Sub

    ''' <summary>
    ''' Draws layout 1 and checks the voices. It writes Sam_VoiceText into each missing saved voice,
    ''' or "Err" into both when no voice exists, and then fills the panel; the first tick reports
    ''' the same code through OpeningCheck.
    ''' </summary>
    Private Sub F_MAIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.Text = My.Settings.Main_Title
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Opacity = 1
        F_VIEW(F_VIEW_MODE)      '起動時の表示形式を設定
        Check_Voices_Result = CheckVoices() 'スピーチエンジンを確認

        Select Case Check_Voices_Result
            Case 0
                My.Settings.Japanese_Voice = "Err"
                My.Settings.English_Voice = "Err"
            Case 2
                My.Settings.Japanese_Voice = Sam_VoiceText
                My.Settings.English_Voice = Sam_VoiceText
            Case 3
                My.Settings.Japanese_Voice = Sam_VoiceText
            Case 4
                My.Settings.English_Voice = Sam_VoiceText
            Case 5
        End Select

        FListAdd()
        FTextAdd()
    End Sub  '設定を反映
    ''' <summary>
    ''' Saves the voice chosen in C_V_LIST as the Japanese voice, shows it, and restarts the idle
    ''' countdown; B_ENG_SELECT_Click does the same for English.
    ''' </summary>
    Private Sub B_JPN_SELECT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_JPN_SELECT.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
        Me.T_V_JPN.Text = Me.C_V_LIST.Text
        My.Settings.Japanese_Voice = Me.C_V_LIST.Text
    End Sub

    Private Sub B_ENG_SELECT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ENG_SELECT.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
        Me.T_V_ENG.Text = Me.C_V_LIST.Text
        My.Settings.English_Voice = Me.C_V_LIST.Text

    End Sub

    ''' <summary>
    ''' Cleans Japanese text: it collapses double spaces, removes every line break so the lines
    ''' join, and drops spaces next to digits and after '-' and '，'. Example: "第 1 2 章" becomes "第
    ''' 12 章", then "第 12章", then "第12章". Replace makes a single pass, so four spaces become two.
    ''' </summary>
    Function PDF_JPN(ByVal Istr As String)
        Dim Bstr As String
        Dim temp_Str As String
        Dim i As Integer

        Istr = Replace(Istr, "  ", " ")
        ' A space before CRLF is removed together with the break, and any CR or LF left over is
        ' then removed on its own.
        Istr = Replace(Istr, " " + vbCrLf, "")
        Istr = Replace(Istr, vbCr, "")
        Istr = Replace(Istr, vbLf, "")

        For i = 0 To 9
            Bstr = CStr(i) + " "
            temp_Str = CStr(i)
            Istr = Replace(Istr, Bstr, temp_Str)
        Next

        For i = 0 To 9
            Bstr = " " + CStr(i)
            temp_Str = CStr(i)
            Istr = Replace(Istr, Bstr, temp_Str)
        Next

        Bstr = "- "
        temp_Str = "-"
        Istr = Replace(Istr, Bstr, temp_Str)

        Bstr = "， "
        temp_Str = "，"
        Istr = Replace(Istr, Bstr, temp_Str)

        Return Istr
    End Function

    ''' <summary>
    ''' These GotFocus, SelectedIndexChanged and Click handlers all restart the idle countdown, so
    ''' the settings panel stays open while it is being used.
    ''' </summary>
    Private Sub C_V_JPN_RATE_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_JPN_RATE.GotFocus
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub C_V_JPN_RATE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_JPN_RATE.SelectedIndexChanged
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub C_V_ENG_RATE_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_ENG_RATE.GotFocus
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub C_V_ENG_RATE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_ENG_RATE.SelectedIndexChanged
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub C_V_VOL_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_VOL.GotFocus
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub C_V_VOL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_VOL.SelectedIndexChanged
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME

    End Sub

    ''' <summary>
    ''' Rejoins words split by a hyphen at a line end ("exam-" CRLF "ple" becomes "example"), and
    ''' strips a half- or full-width space before CR. It also drops one digit after a period when a
    ''' CR or space follows, so "end.3 Next" becomes "end. Next". Other line breaks are kept.
    ''' </summary>
    Function PDF_ENG(ByVal Istr As String)
        Dim Bstr As String
        Dim temp_Str As String
        Dim i As Integer

        Bstr = "-" & vbCrLf
        temp_Str = ""
        Istr = Replace(Istr, Bstr, temp_Str)

        Bstr = " " & vbCr
        temp_Str = vbCr
        Istr = Replace(Istr, Bstr, temp_Str)

        Bstr = "　" & vbCr
        temp_Str = vbCr
        Istr = Replace(Istr, Bstr, temp_Str)

        For i = 0 To 9
            Bstr = "." + CStr(i) & vbCr
            temp_Str = "." & vbCr
            Istr = Replace(Istr, Bstr, temp_Str)
        Next

        For i = 0 To 9
            Bstr = "." + CStr(i) & " "
            temp_Str = ". "
            Istr = Replace(Istr, Bstr, temp_Str)
        Next

        Return Istr
    End Function


    ''' <summary>
    ''' A completed click ends any drag, since MouseUp does not clear MD_FLAG, and restarts the idle
    ''' countdown.
    ''' </summary>
    Private Sub F_MAIN_MouseClick(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.MouseEventArgs) _
                                 Handles MyBase.MouseClick

        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
        MD_FLAG = 0

    End Sub

    ''' <summary>
    ''' Returns 1 when every character is a half-width space or a full-width '，', else 0; an empty
    ''' string also returns 1, because both counts are 0.
    ''' </summary>
    Function Str_Null_Chk(ByVal Str As String) As Integer
        Dim StrLen As Integer
        Dim Bin As Integer
        Bin = 0
        StrLen = Len(Str)
        For i = 1 To StrLen
            If Asc(Str.Substring(i - 1, 1)) = 32 Or Str.Substring(i - 1, 1) = "，" Then
                Bin = Bin + 1
            End If
        Next i

        If Bin = Len(Str) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Private Sub C_V_LIST_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_LIST.GotFocus
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub C_V_LIST_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_LIST.SelectedIndexChanged
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub T_V_ENG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_V_ENG.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub

    Private Sub T_V_JPN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_V_JPN.Click
        COUNT_FORM_SIZE_MIN_TIME = FORM_SIZE_MIN_TIME
    End Sub
    Private Sub F_MAIN_MouseDoubleClick(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.MouseEventArgs) _
                                 Handles MyBase.MouseDoubleClick

        MD_FLAG = 0
    End Sub
    ''' <summary>
    ''' Screen coordinates are stored rather than e.Location, so the offsets stay valid while the
    ''' form itself moves.
    ''' </summary>
    Private Sub F_MAIN_MouseDown(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.MouseEventArgs) _
                          Handles MyBase.MouseDown
        M_Pos = Cursor.Position     'マウスポインタの座標
        F_Pos = Me.Location         'フォームの位置
        MD_FLAG = 1     'クリックしている
    End Sub
    Private Sub F_MAIN_MouseMove(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.MouseEventArgs) _
                          Handles MyBase.MouseMove
        If MD_FLAG = 0 Then Exit Sub    'クリックされてない時は終了

        ' Moves the form by the cursor's change since the last event, then resets both stored
        ' points for the next one. Example: the cursor goes from (100,100) to (105,98), so a form
        ' at (300,200) moves to (305,198).
        MPos_New = Cursor.Position      'マウスの現在の位置
        'フォームの移動先座標を求める
        Me.Location = New Point( _
            MPos_New.X - M_Pos.X + F_Pos.X, _
            MPos_New.Y - M_Pos.Y + F_Pos.Y)
        M_Pos = MPos_New        'マウスの位置を更新
        F_Pos = Me.Location     'フォームの位置を更新
    End Sub
    Private Sub F_MAIN_MouseUp(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles MyBase.MouseUp
        ' Releasing the right button asks whether to quit. On yes the settings are saved and
        ' Environment.Exit ends the process at once, skipping the normal form close.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If MsgBox("MOSpeechを終了しますか？", MsgBoxStyle.YesNo, "MOSPeechの終了") = MsgBoxResult.Yes Then
                My.Settings.Save()
                System.Environment.Exit(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the blinking MOSTART icon stops watching and returns to the idle icon.
    ''' </summary>
    Private Sub MOSTART_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MOSTART.DoubleClick
        F_VIEW_MODE = 2
        F_VIEW(F_VIEW_MODE)
        Me.Opacity = 1
        sp_Str = ""
    End Sub

    ''' <summary>
    ''' Switches between idle and watching; entering watching takes a clipboard snapshot, so only
    ''' text copied afterwards is read.
    ''' </summary>
    Private Sub MO_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MO.DoubleClick
        Select Case F_VIEW_MODE
            Case 2
                F_VIEW_MODE = 3
                Dim rdata As IDataObject = If(Clipboard.GetDataObject(), New DataObject)
                temp_Str = rdata.GetData(DataFormats.Text)
                sp_Str = temp_Str
            Case 3
                F_VIEW_MODE = 2
        End Select
        F_VIEW(F_VIEW_MODE)
        Me.Opacity = 1
    End Sub

    ''' <summary>
    ''' Returns 1 if any open form's title equals FNAME, else 0.
    ''' </summary>
    Function CheckFormOpen(ByVal FNAME As String) As Integer
        For Each f As Form In My.Application.OpenForms
            If f.Text = FNAME Then
                Return 1
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Rate and volume boxes write their text straight to My.Settings, which Timer1_Tick reads on
    ''' each speech.
    ''' </summary>
    Private Sub C_V_JPN_RATE_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_JPN_RATE.SelectedValueChanged
        My.Settings.Japanese_Rate = C_V_JPN_RATE.Text
    End Sub

    Private Sub B_ENG_SELECT_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles B_ENG_SELECT.MouseUp

    End Sub

    Public Function nich(ByVal res As String) As String
        Dim mae_res As String = ""
        Dim passin As String
        Dim word(3000) As String
        Dim st_point(3000) As Integer

        Dim x, y, btm_point, StrLen, http_point As Integer

        ' The offsets below rely on the six-character marker. For a 1-based match at p, p + 6 is
        ' the 1-based position after the marker and p + 5 its 0-based index.
        res = Replace(res, vbCrLf, strKaigyou)

        StrLen = Len(res)

        x = 1
        ' Records the 1-based position of each marker in st_point(1..btm_point). The loop stops
        ' when no marker is left or when the last marker ends the text.
        For y = 1 To 2999
            st_point(y) = InStr(x, res, strKaigyou)
            If y = 1 And st_point(y) = 0 Then
                res = Replace(res, strKaigyou, vbCrLf)
                Return res
            End If
            If st_point(y) = 0 Then
                btm_point = y - 1
                Exit For
            End If
            x = st_point(y) + 6
            If x > StrLen Then
                btm_point = y
                Exit For
            End If
        Next

        ' word(0) is the text before the first marker, word(y) is the text between markers y and y
        ' + 1, and word(btm_point + 1) is the text after the last marker. Example: markers at 3
        ' and 12 give word(1) starting at 0-based index 8, with length 12 - 8 - 1 = 3.
        If st_point(1) = 1 Then
            word(0) = ""
        Else
            word(0) = res.Substring(0, st_point(1) - 1)
        End If

        If st_point(btm_point) + 5 = StrLen Then
            word(btm_point + 1) = ""
        Else
            word(btm_point + 1) = res.Substring(st_point(btm_point) + 5, StrLen - (st_point(btm_point) + 5))
        End If

        For y = 1 To btm_point - 1
            If st_point(y + 1) = st_point(y) + 6 Then
                word(y) = ""
            Else
                word(y) = res.Substring(st_point(y) + 5, st_point(y + 1) - (st_point(y) + 5) - 1)
            End If
        Next

        ' Rebuilds the text with a marker after each segment. Empty segments keep their break, and
        ' accepted header lines are shortened and switch L_LNG to "2ch".
        For y = 0 To btm_point - 1
            If word(y) = "" Then
                mae_res = mae_res & word(y) & strKaigyou
            Else
                If nich_restop_check(word(y)) = True Then
                    If L_LNG.Text = "Japanese" Then
                        L_LNG.Text = "2ch"
                    End If
                    mae_res = mae_res & nich_restop_conv(word(y)) & strKaigyou
                Else
                    mae_res = mae_res & word(y) & strKaigyou
                End If
            End If
        Next
        mae_res = mae_res & word(btm_point + 1)
        passin = mae_res
        StrLen = Len(passin)
        ' StrLen is updated after each replacement, so the exit test stops before Substring(y - 1,
        ' 7) would run past the end; the For bound itself stays at the old length.
        For y = 1 To StrLen
            If y > StrLen - 8 Then
                Exit For
            End If
            If passin.Substring(y - 1, 7) = "http://" Then
                http_point = InStr(y, passin, strKaigyou)
                If http_point = 0 Then
                    mae_res = passin.Substring(0, y - 1) & " URL "
                Else
                    mae_res = passin.Substring(0, y - 1) & " URL " & passin.Substring(http_point - 1, StrLen - (http_point - 1))
                End If
                passin = mae_res
                StrLen = Len(mae_res)
            Else
                If passin.Substring(y - 1, 6) = "ttp://" Then
                    http_point = InStr(y, passin, strKaigyou)
                    If http_point = 0 Then
                        mae_res = passin.Substring(0, y - 1) & " URL "
                    Else
                        mae_res = passin.Substring(0, y - 1) & " URL " & passin.Substring(http_point - 1, StrLen - (http_point - 1))
                    End If
                    passin = mae_res
                    StrLen = Len(mae_res)
                End If
            End If
        Next

        mae_res = Replace(mae_res, strKaigyou, vbCrLf)
        Return mae_res
    End Function

    ''' <summary>
    ''' Accepts a line only when all six features are present: a first character from 1 to 9, one of
    ''' the weekday characters 月 to 日, "ID", "/", a half- or full-width colon, and a year from 1998
    ''' to 2050 written as text. Missing any one of them, such as "ID", gives False.
    ''' </summary>
    Private Function nich_restop_check(ByVal restop As String) As Boolean
        Dim y As Integer = 0
        Dim day(10) As String

        day(1) = "月"
        day(2) = "火"
        day(3) = "水"
        day(4) = "木"
        day(5) = "金"
        day(6) = "土"
        day(7) = "日"

        ' Asc 49 to 57 are '1' to '9', so a leading '0' does not count.
        If Asc(restop.Substring(0, 1)) >= 49 And Asc(restop.Substring(0, 1)) <= 57 Then
            y = y + 1
        End If

        For i = 1 To 7
            If InStr(1, restop, day(i)) <> 0 Then
                y = y + 1
                Exit For
            End If
        Next

        If InStr(1, restop, "ID") <> 0 Then
            y = y + 1
        End If

        If InStr(1, restop, "/") <> 0 Then
            y = y + 1
        End If

        If InStr(1, restop, ":") <> 0 Or InStr(1, restop, "：") <> 0 Then
            y = y + 1
        End If

        For i = 1998 To 2050
            If InStr(1, restop, CStr(i)) <> 0 Then
                y = y + 1
                Exit For
            End If
        Next

        If y = 6 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function nich_restop_conv(ByVal restop As String) As String
        Dim i As Integer = 1

        For i = 1 To 4
            If restop.Substring(i, 1) = " " Then
                Exit For
            End If
        Next
        Return restop.Substring(0, i) & strKaigyou & "　"
    End Function

    Private Sub C_V_ENG_RATE_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_ENG_RATE.SelectedValueChanged
        My.Settings.English_Rate = C_V_ENG_RATE.Text
    End Sub

    Private Sub C_V_VOL_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_V_VOL.SelectedValueChanged
        My.Settings.Voice_Volume = C_V_VOL.Text
    End Sub

    ''' <summary>
    ''' Speak with flag 2 purges the queued speech, which also ends the wait loop in Timer1_Tick.
    ''' When the voice is paused, it is resumed first and pause_flag is cleared.
    ''' </summary>
    Private Sub B_STOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_STOP.Click
        If pause_flag = False Then
            Spv_Obj.speak("", 2)
        Else
            Spv_Obj.Resume()
            Spv_Obj.speak("", 2)
            pause_flag = False
        End If
        MsgBox("読み上げ処理を中止します")
    End Sub

    ''' <summary>
    ''' Pauses the shared voice and swaps the pause button for B_RESTART; pause_flag tells
    ''' B_STOP_Click to resume the voice before purging.
    ''' </summary>
    Private Sub B_PAUSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_PAUSE.Click
        Spv_Obj.Pause()
        B_RESTART.Visible = True
        B_PAUSE.Visible = False
        pause_flag = True
    End Sub

    ''' <summary>
    ''' Resumes the voice and swaps the buttons back, clearing the pause state.
    ''' </summary>
    Private Sub B_RESTART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_RESTART.Click
        Spv_Obj.Resume()
        B_RESTART.Visible = False
        B_PAUSE.Visible = True
        pause_flag = False
    End Sub
End Class
