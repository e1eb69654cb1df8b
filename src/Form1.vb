''' <summary>
''' Reads clipboard text aloud through a SAPI voice, showing it in RichTextBox1 and optionally
''' highlighting each chunk as it is spoken. New clipboard text or the Play button hands the text to
''' doSpeakStringSet and starts Timer1 through doSpeak. Each tick then advances a small state
''' machine in gTtsSw: it asks getStringRange for the next sentence-like chunk, speaks it
''' asynchronously, and polls until the EndStream event sets gSpeakDone. Pause and Stop purge the
''' voice queue and steer the machine into its halted or finishing state. Form1_Load restores voice,
''' window and toolbar settings, and OnClosed writes them back.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Toolbar icon sizes for the three choices in gToolStripSize: 0 is big, 1 is mid, 2 is small.
    ''' </summary>
    Private Const TOOLSTRIPSIZE_BIG_X As Integer = 64
    Private Const TOOLSTRIPSIZE_BIG_Y As Integer = 64
    Private Const TOOLSTRIPSIZE_MID_X As Integer = 40
    Private Const TOOLSTRIPSIZE_MID_Y As Integer = 40
    Private Const TOOLSTRIPSIZE_SML_X As Integer = 24
    Private Const TOOLSTRIPSIZE_SML_Y As Integer = 24

    ''' <summary>
    ''' Span inside gSpeakString with a 0-based start and a character count, as produced by
    ''' getStringRange and cut out in Timer1_Tick.
    ''' </summary>
    Public Structure RANGE
        Dim Location As Integer
        Dim Length As Integer
    End Structure
    ''' <summary>
    ''' WithEvents lets the EndStream event reach gVoice_EndStream, which is how the timer learns
    ''' that a chunk has finished.
    ''' </summary>
    Private WithEvents gVoice As New SpeechLib.SpVoice
    ''' <summary>
    ''' Raises getClipBoardData with each new clipboard text. It is started at the end of Form1_Load
    ''' and disposed in OnClosed.
    ''' </summary>
    Private WithEvents gClipBoard As New ClipBoardClass
    Private gtoolStripSpeed As ToolStripDomainUpDown
    Private gVoiceName As String = "たかし"
    ''' <summary>
    ''' Speed from 1 to 10. It maps to spinner index 10 - gRate and to an engine rate of (gRate - 5)
    ''' * 2.
    ''' </summary>
    Private gRate As Integer = 7
    ''' <summary>
    ''' Tone from 1 to 5, which SetTTS_mode turns into -10, -5, 0, 5 or 10.
    ''' </summary>
    Public gVoiceTone As Integer = 3
    ''' <summary>
    ''' Volume from 0 to 10, multiplied by 10 for the engine, so 7 gives 70.
    ''' </summary>
    Public gVoiceVol As Integer = 7
    Public gCrlfMode As Boolean = False
    Public gXmlMode As Boolean = True
    Public gSpeakPunc As Boolean = False
    Public gKuten As Boolean = False
    Public gMinimized As Boolean = False
    ''' <summary>
    ''' Index into the list returned by GetAudioOutputs, applied on every setSpeakParameter call.
    ''' </summary>
    Public gAudioOutput As Integer = 0
    ''' <summary>
    ''' Set while reading is paused. Timer1_Tick uses it to move from waiting (state 1) to halted
    ''' (state 3).
    ''' </summary>
    Private gPauseNow As Boolean = False
    Private gSpeakNow As Boolean = False
    ''' <summary>
    ''' True once the current chunk has finished or had nothing to speak. Speak clears it and the
    ''' EndStream handler sets it.
    ''' </summary>
    Private gSpeakDone As Boolean = False
    ''' <summary>
    ''' 0 while a reading run is in progress, 1 after state 9 has finished it.
    ''' </summary>
    Private gSpeakComplete As Integer = 1
    ''' <summary>
    ''' Timer state: 0 takes and speaks the next chunk, 1 waits for it to end, 3 is halted for
    ''' pause, 9 ends the run.
    ''' </summary>
    Private gTtsSw As Integer = 0
    ''' <summary>
    ''' Start of the next chunk in gSpeakString. gPrevSpeakingOffset keeps the start of the chunk
    ''' just sent, which the highlight uses.
    ''' </summary>
    Private gNowSpeakingOffset As Integer = 0
    Private gPrevSpeakingOffset As Integer = 0
    Private gSpeakString As String = ""
    ''' <summary>
    ''' When True, a half-width space also ends a chunk in getStringRange. It stays False here.
    ''' </summary>
    Private gSpaceMode As Boolean = False
    ''' <summary>
    ''' Whether each spoken chunk is selected in RichTextBox1. It is set by doSpeakStringSet: True
    ''' for whole-text reading, False for a selection.
    ''' </summary>
    Private gInvertMode As Boolean
    ''' <summary>
    ''' Default 1 gives 40 x 40 toolbar icons in Form1_Load.
    ''' </summary>
    Private gToolStripSize As Integer = 1
    Private gVistaToolStripRenderer As Boolean = True
    Private player As System.Media.SoundPlayer
    ''' <summary>
    ''' Reentrancy guard so a clipboard event arriving during the handler's own work is dropped.
    ''' </summary>
    Private gDoing As Boolean = False
    ''' <summary>
    ''' Last clipboard text loaded. An identical text arriving next is skipped once and this field
    ''' is cleared, so a third identical copy is read again.
    ''' </summary>
    Private NowClipData As String = ""
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim appName As String
        Dim c() As String
        Dim param As String
        Dim startMinimized As Boolean = False
        Dim TsSize As Size
        Me.Text = "ドキュメントトーカ　クリップボードリーダー"

        ' Any failure reading the saved settings shows a message and End terminates the
        ' application at once.
        Try
            Me.Location = My.Settings.mWindowPos
            ' A zero width or height means no size was ever saved, so a default client area of 390
            ' x 200 is used.
            If My.Settings.mWindowSize.Width = 0 Or My.Settings.mWindowSize.Height = 0 Then
                Me.ClientSize = New Size(390, 200)
            Else
                Me.ClientSize = My.Settings.mWindowSize
            End If
            Me.RichTextBox1.Font = My.Settings.mFont
            Me.RichTextBox1.ForeColor = My.Settings.mFontColor
            Me.RichTextBox1.BackColor = My.Settings.mFontBackColor

            gVoiceName = My.Settings.mVoiceName
            gRate = My.Settings.mVoiceRate
            gVoiceTone = My.Settings.mVoiceTone
            gVoiceVol = My.Settings.mVoiceVol
            gCrlfMode = My.Settings.mCrlfMode
            gXmlMode = My.Settings.mXmlMode
            gSpeakPunc = My.Settings.mSpeakPunc
            gKuten = My.Settings.mKuten
            gMinimized = My.Settings.mMinimized
        Catch ex As Exception
            Dim msg As String
            msg = "設定ファイルが壊れている可能性があります。" & vbCrLf _
                  & "設定ファイルを削除しないと回復しない可能性があります。"
            MsgBox(msg, MsgBoxStyle.Critical, "初期設定ファイルエラー")
            End
        End Try


        ' The voice combo box must be filled before the free-version check and the voice selection
        ' below use it.
        initTTS()
        gtoolStripSpeed = New ToolStripDomainUpDown()
        ToolStrip1.Items.Insert(3, gtoolStripSpeed)
        gtoolStripSpeed.ToolTipText = "音声の速さ"
        ' Items are added in descending order, so index i means speed 10 - i. For example gRate 7
        ' selects index 3, "速さ 7".
        gtoolStripSpeed.add("速さ10")
        gtoolStripSpeed.add("速さ 9")
        gtoolStripSpeed.add("速さ 8")
        gtoolStripSpeed.add("速さ 7")
        gtoolStripSpeed.add("速さ 6")
        gtoolStripSpeed.add("速さ 5")
        gtoolStripSpeed.add("速さ 4")
        gtoolStripSpeed.add("速さ 3")
        gtoolStripSpeed.add("速さ 2")
        gtoolStripSpeed.add("速さ 1")
        gtoolStripSpeed.SelectedIndex = 10 - gRate

        'ToolStrip DropDown Restore
        ToolStripManager.LoadSettings(Me)

        ' The width is seeded from the current scaling size. The Select Case overrides both
        ' dimensions for values 0 to 2, and any other value leaves the height at 0.
        TsSize.Width = Me.ToolStrip1.ImageScalingSize.Width
        Select Case gToolStripSize
            Case 0
                TsSize.Height = TOOLSTRIPSIZE_BIG_Y
                TsSize.Width = TOOLSTRIPSIZE_BIG_X
            Case 1
                TsSize.Height = TOOLSTRIPSIZE_MID_Y
                TsSize.Width = TOOLSTRIPSIZE_MID_X
            Case 2
                TsSize.Height = TOOLSTRIPSIZE_SML_Y
                TsSize.Width = TOOLSTRIPSIZE_SML_X
        End Select
        ' AutoSize is turned off so the toolbar keeps the MinimumSize set below instead of
        ' shrinking to its contents.
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = TsSize
        Me.ToolStrip1.MinimumSize = TsSize
        Me.ToolStripButton_Version.Text = String.Format("Ver.{0}", My.Application.Info.Version.ToString)

        If My.Application.Info.Title <> "" Then
            appName = My.Application.Info.Title
        Else
            appName = IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        ' An empty combo box means none of the accepted voices is installed. The title gets a
        ' suffix and gVoiceName is cleared, which makes Speak play the bundled sound instead of
        ' speaking.
        If Me.ToolStripComboBox1.Items.Count = 0 Then
            Me.Text = appName & "　（フリー版）"
            gVoiceName = ""
        Else
            Me.Text = appName
        End If
        Try
            ' Throws when the list is empty. The exception is ignored, leaving nothing selected.
            Me.ToolStripComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try
        If gVoiceName <> "" Then
            Me.ToolStripComboBox1.SelectedItem = gVoiceName
        End If

        Me.ToolStripButton_Play.Enabled = True
        Me.ToolStripButton_Stop.Enabled = False
        gPauseNow = False
        startMinimized = False

        ' Any argument starting with "-s", in any letter case, forces a minimized start, as does
        ' the saved gMinimized flag.
        c = System.Environment.GetCommandLineArgs()
        For Each param In c
            If param.StartsWith("-s", StringComparison.CurrentCultureIgnoreCase) Then
                ' パラメータが見つかった場合の処理
                startMinimized = True
            End If

        Next

        If (gMinimized = True) Or (startMinimized = True) Then
            Me.WindowState = FormWindowState.Minimized
        End If

        Try
            ' With no audio output device, speech is directed into a 22 kHz 16-bit mono memory
            ' stream so later Speak calls still have a target.
            If IsNothing(gVoice.AudioOutput) Then
                Dim s2 As SpeechLib.SpMemoryStream = New SpeechLib.SpMemoryStream()
                Try
                    Dim af As SpeechLib.SpAudioFormat = New SpeechLib.SpAudioFormat()
                    af.Type = SpeechLib.SpeechAudioFormatType.SAFT22kHz16BitMono
                    s2.Format = af
                    gVoice.AudioOutputStream = s2
                Catch ex As System.Exception
                    MsgBox("MemoryStream Error", 0, "Error")
                End Try
            End If
            ' Picks the voice by name attribute. If no voice matches, Item(0) fails and the catch
            ' reports Voice Error(0).
            gVoice.Voice = gVoice.GetVoices("name=" & gVoiceName, "").Item(0)
            ' setSpeakParameter reads the speed spinner, so it must run after gtoolStripSpeed has
            ' been created and selected above.
            Call setSpeakParameter(False)
            Call SetTTS_mode()
        Catch ex As Exception
            MsgBox("Voice Error(0):" & ex.ToString)
        End Try
        ' Clipboard monitoring starts last, so no text arrives before the voice and the toolbar
        ' are ready.
        gClipBoard.doStartClipBoard()

    End Sub


    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Queued speech is purged and the timer stopped before gVoice is released, so no tick
        ' touches the voice afterwards.
        Call SpeakReset()
        Me.Timer1.Enabled = False


        gVoice = Nothing

        gClipBoard.Dispose()

        ' Bounds are saved only for a non-minimized window, so the restored position and size stay
        ' usable.
        If Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.mWindowPos = Me.Location
            My.Settings.mWindowSize = Me.ClientSize
        End If

        My.Settings.mFont = Me.RichTextBox1.Font
        My.Settings.mFontColor = Me.RichTextBox1.ForeColor
        My.Settings.mFontBackColor = Me.RichTextBox1.BackColor

        ' An empty name, as in the free version, is not stored, so the previously saved voice
        ' survives.
        If gVoiceName <> "" Then
            My.Settings.mVoiceName = gVoiceName
        End If
        ' Inverse of the mapping in Form1_Load: index 3 gives rate 7.
        gRate = 10 - gtoolStripSpeed.SelectedIndex
        My.Settings.mVoiceRate = gRate
        My.Settings.mVoiceTone = gVoiceTone
        My.Settings.mVoiceVol = gVoiceVol
        My.Settings.mCrlfMode = gCrlfMode
        My.Settings.mXmlMode = gXmlMode
        My.Settings.mSpeakPunc = gSpeakPunc
        My.Settings.mKuten = gKuten
        My.Settings.mMinimized = gMinimized
        ' Pairs with ToolStripManager.LoadSettings in Form1_Load to keep the toolbar layout
        ' between runs.
        ToolStripManager.SaveSettings(Me)
        My.Settings.Save()
        MyBase.OnClosed(e)
    End Sub

    Private Sub ToolStripButton_Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_Play.Click
        Dim str As String
        ToolStripButton_Stop.Enabled = True
        ToolStripButton_Version.Enabled = False
        ToolStripButton_Font.Enabled = False
        ToolStripButton_UserDict.Enabled = False
        ' The button text is the play/pause state: "Play" starts or resumes reading, anything else
        ' pauses.
        If ToolStripButton_Play.Text = "Play" Then
            ToolStripButton_Play.Text = "Pause"
            ToolStripButton_Play.Image = My.Resources.PauseHS
            ' A selection is read alone and without highlighting, unless reading is resuming after
            ' a pause. In highlight mode the selection is the interrupted chunk, so resuming reads
            ' the whole text from that chunk's start.
            If Not gPauseNow And Me.RichTextBox1.SelectionLength > 0 Then
                str = Me.RichTextBox1.SelectedText
                If str.Length > 0 Then
                    doSpeakStringSet(str, 0, False)
                    doSpeak()
                Else
                    ' Nothing to read, so the stop handler resets the buttons.
                    ToolStripButton_Stop_Click(Me, EventArgs.Empty)
                End If
            Else
                str = Me.RichTextBox1.Text
                If str.Length > 0 Then
                    doSpeakStringSet(str, Me.RichTextBox1.SelectionStart, True)
                    doSpeak()
                Else
                    ToolStripButton_Stop_Click(Me, EventArgs.Empty)
                End If
            End If
        Else
            ToolStripButton_Play.Text = "Play"
            ToolStripButton_Play.Image = My.Resources.PlayHS
            ' doPause already sets gPauseNow. Setting it again here keeps the flag true even if
            ' the wait inside doPause throws.
            doPause()
            gPauseNow = True
        End If
        ' Moves focus back to the toolbar's Play button after each click.
        ToolStrip1.Select()
        ToolStripButton_Play.Select()
    End Sub

    ''' <summary>
    ''' Restores the idle toolbar. doStop then sets gTtsSw to 9 so a running timer finishes the run
    ''' on its next tick.
    ''' </summary>
    Private Sub ToolStripButton_Stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_Stop.Click
        ToolStripButton_Stop.Enabled = False
        ToolStripButton_Version.Enabled = True
        ToolStripButton_Font.Enabled = True
        ToolStripButton_UserDict.Enabled = True
        ToolStripButton_Play.Text = "Play"
        ToolStripButton_Play.Image = My.Resources.PlayHS
        gPauseNow = False
        Call doStop()
    End Sub

    ''' <summary>
    ''' Idle-toolbar restore used by timer state 9 when reading reaches the end. It also returns
    ''' focus to the Play button.
    ''' </summary>
    Private Sub SpeakDone()
        ToolStripButton_Stop.Enabled = False
        ToolStripButton_Version.Enabled = True
        ToolStripButton_Font.Enabled = True
        ToolStripButton_UserDict.Enabled = True

        ToolStripButton_Play.Text = "Play"
        ToolStripButton_Play.Image = My.Resources.PlayHS
        gPauseNow = False
        ToolStrip1.Select()
        ToolStripButton_Play.Select()
    End Sub

    Private timerProcessing As Boolean = False
    Private Sub gClipBoard_getClipBoardData(ByVal sender As Object, ByVal str As String) Handles gClipBoard.getClipBoardData
        ' Clipboard text is ignored while this handler or a timer tick is already running.
        If gDoing = True Then Exit Sub
        If timerProcessing = True Then Exit Sub
        gDoing = True

        ' The same text twice in a row is skipped once, and NowClipData is cleared so the next
        ' identical copy is read.
        If str = NowClipData Then
            gDoing = False
            NowClipData = ""
            Exit Sub
        End If

        ToolStripButton_Play.Text = "Play"
        ToolStripButton_Play.Image = My.Resources.PlayHS
        gPauseNow = False
        ' The timer is stopped and speech purged before replacing the text, so a running chunk
        ' does not keep playing over the new one.
        Timer1.Stop()
        Call SpeakReset()
        Me.RichTextBox1.Text = str
        NowClipData = str
        ' The button was just reset to "Play" with gPauseNow False, so the click handler starts
        ' reading the new text rather than pausing.
        ToolStripButton_Play_Click(sender, EventArgs.Empty)
        gDoing = False
    End Sub

    ''' <summary>
    ''' Starts from the current font and color, so cancelling the dialog reassigns the unchanged
    ''' values.
    ''' </summary>
    Private Sub ToolStripButton_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_Font.Click
        Dim curFont As Font = Me.RichTextBox1.Font
        Dim curFColor As Color = Me.RichTextBox1.ForeColor

        FontDialog1.AllowVerticalFonts = False
        FontDialog1.ShowColor = True
        FontDialog1.FontMustExist = True
        FontDialog1.Font = curFont
        FontDialog1.Color = curFColor

        If FontDialog1.ShowDialog() = DialogResult.OK Then
            curFont = FontDialog1.Font
            curFColor = FontDialog1.Color
        End If
        Me.RichTextBox1.Font = curFont
        Me.RichTextBox1.ForeColor = curFColor
    End Sub

    Private Sub ToolStripButton_UserDict_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_UserDict.Click
        ' Opens the engine's dictionary dialog with an empty word.
        TTS_UserDict(Me.Handle, "")
    End Sub

    Private Sub ToolStripButton_Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_Version.Click
        Dim hr As DialogResult
        hr = AboutBox1.ShowDialog()
        ' On OK the punctuation and tone commands are sent again, so the current values of the
        ' public mode fields take effect.
        If hr = System.Windows.Forms.DialogResult.OK Then
            Call SetTTS_mode()
        End If
    End Sub

    Private Sub ToolStripButton_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_End.Click
        ' Purges speech and waits up to one second before closing, so the voice is quiet when
        ' OnClosed runs.
        SpeakReset()
        WaitUntilDone()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the next chunk starting at gNowSpeakingOffset, ending just after the first break
    ''' character. Example: for "今日は。明日" at offset 0 the scan stops at index 3 ("。") and returns (0,
    ''' 4). At offset 4 it runs to the end and returns (4, 2). At offset 6 it returns length 0,
    ''' which Timer1_Tick treats as the end of the text.
    ''' </summary>
    Public Function getStringRange() As RANGE
        Dim strPos As Integer
        Dim pChar As Integer
        Dim sLen As Integer
        Dim sPos As Integer
        Dim nPos As Integer
        Dim tChar As Char
        pChar = 0
        strPos = gNowSpeakingOffset
        ' Skips leading CR, LF and half- or full-width spaces one character at a time, since
        ' vbLf.Length is 1. The returned Location still starts at gNowSpeakingOffset, so the
        ' skipped characters stay inside the range.
        Do While (gSpeakString.Substring(strPos).StartsWith(vbCr) Or gSpeakString.Substring(strPos).StartsWith(vbLf) Or gSpeakString.Substring(strPos).StartsWith(" ") Or gSpeakString.Substring(strPos).StartsWith("　"))
            strPos += vbLf.Length
        Loop
        sLen = gSpeakString.Length
        If (sLen < strPos) Then
            getStringRange.Location = strPos
            getStringRange.Length = 0
            Exit Function
        End If
        ' sPos stays 1, so the full-width and half-width commas always end a chunk, just like the
        ' full stops.
        sPos = 1
        Do While (sLen > strPos)
            If (gSpeakString.Substring(strPos).StartsWith("。")) Then
                Exit Do
            End If
            If (gSpeakString.Substring(strPos).StartsWith("、") And sPos = 1) Then
                Exit Do
            End If
            If gSpeakString.Substring(strPos).StartsWith("｡") Then
                Exit Do
            End If
            If (gSpeakString.Substring(strPos).StartsWith("､") And sPos = 1) Then
                Exit Do
            End If
            If (gSpeakString.Substring(strPos).StartsWith("？")) Then
                Exit Do
            End If
            If gSpeakString.Substring(strPos).StartsWith("?") Then
                Exit Do
            End If
            If (gSpeakString.Substring(strPos).StartsWith("！")) Then
                Exit Do
            End If
            If gSpeakString.Substring(strPos).StartsWith("!") Then
                Exit Do
            End If
            If (gSpeakString.Substring(strPos).StartsWith(vbTab)) Then
                Exit Do
            End If
            If (gSpeakString.Substring(strPos).StartsWith("　")) Then
                Exit Do
            End If
            If (gSpeakString.Substring(strPos).StartsWith(" ") And gSpaceMode) Then
                Exit Do
            End If
            ' In line-break mode every LF ends a chunk. Since the LF of a CRLF comes after the CR,
            ' the CR stays inside the chunk.
            If (gSpeakString.Substring(strPos).StartsWith(vbLf) And gCrlfMode) Then
                Exit Do
            End If
            ' Without line-break mode a single LF joins the lines. The chunk ends only when the
            ' next line starts a new paragraph: a second LF, a space, a listed symbol, any
            ' character below 0x80, a full-width digit, or a katakana character (U+30A0 to
            ' U+30FF).
            If (gSpeakString.Substring(strPos).StartsWith(vbLf) And gCrlfMode = False) Then
                nPos = strPos + vbLf.Length
                If (gSpeakString.Length > nPos) Then
                    If gSpeakString.Substring(nPos).StartsWith(vbLf) Then
                        ' For a blank line, strPos moves onto the second LF, so both line feeds
                        ' fall inside this chunk.
                        strPos = nPos
                        Exit Do
                    End If
                    If (gSpeakString.Substring(nPos).StartsWith(" ") Or gSpeakString.Substring(nPos).StartsWith("　")) Then
                        Exit Do
                    End If
                    ' InStr is 1-based and returns 0 when the character is absent, so any positive
                    ' result means the next line starts with a listed symbol.
                    pChar = InStr("！""＃＄％＆’（）＝－～＾｜￥`@｛「＋；＊：｝」＜、＞。？・＿", (gSpeakString.Substring(nPos, 1)))
                    If pChar > 0 Then
                        Exit Do
                    End If
                    tChar = gSpeakString.Chars(nPos)
                    If AscW(tChar) < &H80 Then
                        Exit Do
                    End If
                    pChar = InStr("０１２３４５６７８９！""＃＄％＆’（）＝－～＾｜￥`@｛「＋；＊：｝」＜、＞。？・＿", (gSpeakString.Substring(nPos, 1)))
                    If pChar > 0 Then
                        Exit Do
                    End If
                    If (AscW(tChar) >= &H30A0 And AscW(tChar) <= &H30FF) Then
                        Exit Do
                    End If
                End If
            End If
            strPos += 1
        Loop
        ' Includes the break character itself in the chunk. At the end of the text there is none
        ' to include.
        If (gSpeakString.Length > strPos) Then
            strPos += 1
        End If
        getStringRange.Location = gNowSpeakingOffset
        getStringRange.Length = strPos - gNowSpeakingOffset
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Ticks arriving while a tick is still running are dropped. The timer is also disabled at
        ' the start and re-enabled per state, which keeps ticks from overlapping.
        If timerProcessing = True Then Exit Sub
        timerProcessing = True
        Dim r1 As RANGE
        Dim bStr As String
        Try
            Timer1.Enabled = False
            Select Case gTtsSw
                Case 0
                    gSpeakComplete = 0
                    r1 = getStringRange()
                    ' Nothing left to read, so the next tick runs state 9 to finish.
                    If r1.Length = 0 Then
                        gTtsSw = 9
                        Timer1.Enabled = True
                    Else
                        bStr = gSpeakString.Substring(r1.Location, r1.Length)
                        ' The current offset moves past the whole chunk before speaking, so a
                        ' later pause and resume starts from gPrevSpeakingOffset.
                        gPrevSpeakingOffset = gNowSpeakingOffset
                        gNowSpeakingOffset = r1.Location + r1.Length
                        ' Set True first, so a chunk that is only whitespace is not spoken and
                        ' state 1 moves straight on to the next chunk.
                        gSpeakDone = True
                        If bStr.Length > 0 Then
                            Dim isp As Integer = 0
                            ' Strips leading CR, LF, spaces and tabs, including the whitespace
                            ' getStringRange left at the start of the range.
                            Do While (bStr.Substring(isp).StartsWith(vbCr) Or bStr.Substring(isp).StartsWith(vbLf) Or bStr.Substring(isp).StartsWith(" ") Or bStr.Substring(isp).StartsWith("　") Or bStr.Substring(isp).StartsWith(vbTab))
                                isp += 1
                            Loop
                            If bStr.Length > isp Then
                                gSpeakDone = False
                                Call Speak(bStr.Substring(isp))
                            End If
                            ' The highlight covers the raw range, including its leading whitespace
                            ' and break character.
                            If gInvertMode = True Then
                                Me.RichTextBox1.SelectionStart = gPrevSpeakingOffset
                                Me.RichTextBox1.SelectionLength = r1.Length
                            End If
                        End If

                        ToolStripButton_Play.Select()
                        gTtsSw = 1
                        Timer1.Enabled = True
                    End If
                Case 1
                    ' While the chunk is still playing, the timer keeps polling every 10 ms. Once
                    ' it is done, a pause moves to state 3 and otherwise the next chunk is
                    ' fetched.
                    If (gSpeakDone And gPauseNow = False) Then
                        gTtsSw = 0
                        Timer1.Enabled = True
                    Else
                        If (gSpeakDone = True) And gPauseNow = True Then
                            gTtsSw = 3
                        End If
                        Timer1.Enabled = True
                    End If
                Case 3
                    ' The timer was disabled at the top of this tick and is not re-enabled, so
                    ' reading halts until doSpeak restarts it.
                    ToolStripButton_Play.Select()
                    gTtsSw = 3
                Case 9
                    ' Resets the reading position and clears the highlight, then restores the idle
                    ' toolbar.
                    gNowSpeakingOffset = 0
                    gSpeakNow = False
                    If gInvertMode Then
                        'Bodyにフォーカスがあると反転できないので、RichTextBox１にフォーカスを移す
                        Me.RichTextBox1.Focus()
                        Me.RichTextBox1.SelectionStart = 0
                        Me.RichTextBox1.SelectionLength = 0
                    End If
                    Call SpeakDone()
                    gSpeakComplete = 1
                    Timer1.Enabled = False
            End Select
            timerProcessing = False
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Must be called before doSpeak. offset is where reading starts, and invert turns per-chunk
    ''' highlighting on.
    ''' </summary>
    Public Sub doSpeakStringSet(ByVal str As String, ByVal offset As Integer, ByVal invert As Boolean)
        gSpeakString = str
        gNowSpeakingOffset = offset
        gInvertMode = invert
    End Sub

    ''' <summary>
    ''' Restarts the state machine at state 0 with a 10 ms polling interval. An empty string returns
    ''' early with the timer stopped.
    ''' </summary>
    Public Sub doSpeak()
        Me.Timer1.Stop()
        Me.Timer1.Enabled = False
        If gSpeakString.Length = 0 Then Exit Sub
        gTtsSw = 0
        gSpeakNow = True
        gPauseNow = False
        gSpeakComplete = 0
        Me.Timer1.Interval = 10
        Me.Timer1.Enabled = True
        Me.Timer1.Start()

    End Sub
    Public Sub doStop()
        ' State 9 makes the next tick, if the timer is running, finish the run. The wait is capped
        ' at 1000 ms.
        gTtsSw = 9
        gPauseNow = False
        Call SpeakReset()
        gVoice.WaitUntilDone(1000)
    End Sub

    Public Sub doPause()
        ' gPauseNow is set before purging, so state 1 moves to state 3 once gSpeakDone becomes
        ' True.
        gPauseNow = True
        Call SpeakReset()
        gVoice.WaitUntilDone(1000)
    End Sub

    Private Sub gVoice_EndStream(ByVal StreamNumber As Integer, ByVal StreamPosition As Object) Handles gVoice.EndStream
        ' Fires only because Speak sets EventInterests to end-of-input-stream just before each
        ' call.
        gSpeakDone = True
    End Sub

    ''' <summary>
    ''' Sends tags that only a matching engine understands, synchronously since no async flag is
    ''' used. The punctuation tag is sent only when gSpeakPunc is set.
    ''' </summary>
    Private Sub SetTTS_mode()
        Dim setStr As String
        Dim tone As Integer
        Try
            If gSpeakPunc = True Then
                If gKuten = True Then
                    gVoice.Speak("<KUTOUTEN_ON>", SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML)
                Else
                    gVoice.Speak("<KUTOUTEN_OF>", SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML)
                End If

            End If

            ' For example, gVoiceTone 4 gives "<SET_TONE 5/>". A value outside 1 to 5 leaves tone
            ' at 0.
            Select Case gVoiceTone
                Case 1
                    tone = -10
                Case 2
                    tone = -5
                Case 3
                    tone = 0
                Case 4
                    tone = 5
                Case 5
                    tone = 10
            End Select
            setStr = "<SET_TONE " & tone & "/>"
            gVoice.Speak(setStr, SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML)
        Catch ex As Exception
            MsgBox("Voice error(1):" & ex.ToString)
        End Try

    End Sub
    Private Sub setSpeakParameter(ByVal purge As Boolean)

        Try
            ' Turns off all voice events here. Speak re-enables end-of-stream events after this
            ' call.
            gVoice.EventInterests = CType(0, SpeechLib.SpeechVoiceEvents)
            gVoice.Priority = SpeechLib.SpeechVoicePriority.SVPNormal
            gVoice.Voice = gVoice.GetVoices("name=" & gVoiceName, "").Item(0)
            ' Reads the spinner on every call, so a speed change takes effect at the next chunk.
            ' For example, gRate 7 gives engine rate 4, and the range 1 to 10 gives -8 to 10.
            gRate = 10 - gtoolStripSpeed.SelectedIndex
            gVoice.Rate = ((gRate - 5) * 2)
            gVoice.Volume = gVoiceVol * 10
            ' Format changes are disallowed before the current output stream is assigned back to
            ' the voice.
            gVoice.AllowAudioOutputFormatChangesOnNextSet = False
            gVoice.AudioOutputStream = gVoice.AudioOutputStream
            gVoice.AudioOutput = gVoice.GetAudioOutputs("", "").Item(gAudioOutput)
        Catch ex As Exception
            MsgBox("Voice Error(2):" & gVoice.AudioOutputStream.Format.Type.ToString & ":" + ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Speaks one chunk asynchronously and returns immediately. The end is signalled later through
    ''' EndStream.
    ''' </summary>
    Private Sub Speak(ByVal str As String)
        Dim flag As Integer = 0

        If str Is Nothing Then
            Exit Sub
        End If

        ' The voice name is read from the combo box on each call. An empty name plays the bundled
        ' sound resource and returns without speaking.
        gVoiceName = CType(Me.ToolStripComboBox1.SelectedItem, String)
        If gVoiceName = "" Then
            Dim ds As System.IO.Stream = My.Resources.DTalkerSales
            player = New System.Media.SoundPlayer(ds)
            player.Load()
            player.Play()
            player.Dispose()
            Exit Sub
        End If
        ' Always asynchronous. The XML and spoken-punctuation flags are added according to the
        ' mode fields.
        flag = SpeechLib.SpeechVoiceSpeakFlags.SVSFlagsAsync
        Try
            Call setSpeakParameter(False)
            If gXmlMode = True Then
                flag = flag Or SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML
            End If
            If gSpeakPunc = True Then
                flag = flag Or SpeechLib.SpeechVoiceSpeakFlags.SVSFNLPSpeakPunc
            End If
            gVoice.EventInterests = SpeechLib.SpeechVoiceEvents.SVEEndInputStream
            gSpeakDone = False
            gVoice.Speak(str, CType(flag, SpeechLib.SpeechVoiceSpeakFlags))

        Catch ex As Exception
            ' If XML parsing fails, the text is retried as plain text. A leading "<" is dropped,
            ' since Mid is 1-based and returns the string from its second character. With XML mode
            ' off, the failure is ignored.
            If gXmlMode = True Then
                flag = flag And Not SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML
                Try
                    If str.StartsWith("<") Then
                        gVoice.Speak(Mid(str, 2), CType(flag, SpeechLib.SpeechVoiceSpeakFlags))
                    Else
                        gVoice.Speak(str, CType(flag, SpeechLib.SpeechVoiceSpeakFlags))
                    End If
                Catch ex2 As Exception
                    MsgBox("Voice Error(3):" & ex2.ToString & vbCrLf & str)
                End Try

            End If
        End Try

    End Sub

    Private Sub SpeakReset()
        Try
            ' Speaking an empty string with PurgeBeforeSpeak discards all queued speech. Errors
            ' are ignored, including once gVoice has been released.
            gVoice.Speak("", SpeechLib.SpeechVoiceSpeakFlags.SVSFDefault Or SpeechLib.SpeechVoiceSpeakFlags.SVSFlagsAsync Or SpeechLib.SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub WaitUntilDone()
        Try
            ' Blocks for at most 1000 ms. Any error is ignored.
            gVoice.WaitUntilDone(1000)
        Catch ex As Exception
        End Try
    End Sub


    Public Sub TTS_UserDict(ByVal hWnd As Integer, ByVal tango As String)
        Dim extraData As String
        Dim v1 As Object
        Dim r1 As Boolean
        Dim sp As Integer
        Dim bStr As String
        Dim iVol As Integer
        Dim iRate As Integer
        v1 = ""

        ' The dialog is opened only when the engine reports support for the "EngineProperties" UI.
        r1 = gVoice.IsUISupported("EngineProperties", v1)
        If r1 Then
            bStr = tango.Trim
            ' InStr is 1-based, so Substring(0, sp) keeps the separator. For example, "abc def"
            ' becomes "abc ".
            sp = InStr(bStr, " ")
            If sp > 0 Then
                bStr = bStr.Substring(0, sp)
            End If
            sp = InStr(bStr, vbCr)
            If sp > 0 Then
                bStr = bStr.Substring(0, sp)
            End If
            sp = InStr(bStr, vbLf)
            If sp > 0 Then
                bStr = bStr.Substring(0, sp)
            End If

            iRate = gVoice.Rate
            iVol = gVoice.Volume
            ' Packs the current rate, volume, a 0 and the word into the extra-data string passed
            ' to the dialog.
            extraData = "$$$CSD$$$:" & iRate.ToString & "," & iVol.ToString & ",0:" & bStr

            gVoice.DisplayUI(hWnd, "ユーザー辞書登録", "EngineProperties", extraData)
        End If

    End Sub


    ''' <summary>
    ''' Fills the voice combo box: eight named voices first, in fixed order and at most once each,
    ''' then any other Japanese voice from an accepted vendor.
    ''' </summary>
    Private Function initTTS() As Integer

        Dim oToken As SpeechLib.ISpeechObjectToken
        Dim m_SpVoice As New SpeechLib.SpVoiceClass
        ' Each For Each walks the full voice list and stops at the first token matching that name.
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=たかし") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=けいこ") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=太郎") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=花子") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=小太郎") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=花ちゃん") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=ロボ太郎") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=ロボ子") Then
                Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                Exit For
            End If
        Next
        ' The final pass skips the eight names already handled, so none of them is added twice.
        For Each oToken In m_SpVoice.GetVoices
            If oToken.MatchesAttributes("Name=たかし") Then
                Continue For
            End If

            If oToken.MatchesAttributes("Name=けいこ") Then
                Continue For
            End If
            If oToken.MatchesAttributes("Name=太郎") Then
                Continue For
            End If
            If oToken.MatchesAttributes("Name=花子") Then
                Continue For
            End If
            If oToken.MatchesAttributes("Name=小太郎") Then
                Continue For
            End If
            If oToken.MatchesAttributes("Name=花ちゃん") Then
                Continue For
            End If
            If oToken.MatchesAttributes("Name=ロボ太郎") Then
                Continue For
            End If
            If oToken.MatchesAttributes("Name=ロボ子") Then
                Continue For
            End If

            ' 411 is the hex LCID for Japanese. A token without a Vendor attribute throws, and the
            ' exception is ignored, so that voice is skipped.
            If oToken.MatchesAttributes("Language=411") Then
                Try
                    Dim st As String = oToken.GetAttribute("Vendor")
                    If st.Contains("Create System Development") Then
                        Me.ToolStripComboBox1.Items.Add(oToken.GetAttribute("Name"))
                    End If

                Catch ex As Exception
                End Try
            End If


        Next


    End Function

    ''' <summary>
    ''' Hosts a DomainUpDown in a ToolStrip and exposes its index, an item adder, and a ValueChanged
    ''' event raised from SelectedItemChanged. Form1 reads SelectedIndex directly rather than
    ''' handling the event.
    ''' </summary>
    Public Class ToolStripDomainUpDown
        Inherits ToolStripControlHost

        ' Call the base constructor passing in a DomainUpDown instance.
        Public Sub New()
            MyBase.New(New DomainUpDown)

        End Sub

        Public ReadOnly Property DomainUpDown() As DomainUpDown
            Get
                Return CType(Me.Control, DomainUpDown)
            End Get
        End Property

        Public Property SelectedIndex() As Integer
            Get
                Return DomainUpDown.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                DomainUpDown.SelectedIndex = value
            End Set
        End Property

        Public Sub add(ByVal value As String)
            DomainUpDown.Items.Add(value)
        End Sub

        ' Subscribe and unsubscribe control events you want to re-raise in 
        ' the containing ToolStripDropDown.
        Protected Overrides Sub OnSubscribeControlEvents( _
            ByVal control As Control)

            ' Call the base so the base events are connected.
            MyBase.OnSubscribeControlEvents(control)

            ' Add the event.
            AddHandler DomainUpDown.SelectedItemChanged, _
                AddressOf DomainUpDown_OnSelectedItemChanged
        End Sub

        ''' <summary>
        ''' Detaches the handler attached in OnSubscribeControlEvents, so the hosted control no
        ''' longer raises ValueChanged.
        ''' </summary>
        Protected Overrides Sub OnUnsubscribeControlEvents( _
            ByVal control As Control)

            ' Call the base method so the basic events are unsubscribed.
            MyBase.OnUnsubscribeControlEvents(control)

            ' Remove the event.
            RemoveHandler DomainUpDown.SelectedItemChanged, _
                AddressOf DomainUpDown_OnSelectedItemChanged
        End Sub

        ' Declare the ValueChanged event.
        Public Event ValueChanged As EventHandler

        ' Raise the ValueChanged event.
        Private Sub DomainUpDown_OnSelectedItemChanged(ByVal sender As Object, _
            ByVal e As EventArgs)
            ' Re-raises the change with the host as sender, so listeners see the toolbar item
            ' rather than the inner control.
            RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

End Class
