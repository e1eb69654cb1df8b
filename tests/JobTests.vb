''' <summary>One test for each of the program's jobs.</summary>
Public Class JobTests
    Inherits ProgramTest

    ''' <summary>
    ''' StartProgram shows the default Form1, so settings changed before it are the ones the window
    ''' is expected to start from. The voice list holds only たかし because StartClean installs just
    ''' that voice, and the idle toolbar has Play on and Stop off.
    ''' </summary>
    <Test> Public Sub StartOpensTheWindowFromTheSettings()
        Settings.mVoiceRate = 4
        Settings.mFontColor = Color.Navy
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()

        Assert.That(f.Text, [Is].EqualTo("DTClipBoardReader"))
        Assert.That(f.ToolStripComboBox1.Items, [Is].EqualTo({"たかし"}))
        Assert.That(Speed(f).DomainUpDown.Text, [Is].EqualTo("速さ 4"))
        Assert.That(f.ClientSize.Height, [Is].EqualTo(200))
        Assert.That(f.RichTextBox1.ForeColor, [Is].EqualTo(Color.Navy))
        Assert.That(f.ToolStripButton_Play.Enabled And Not f.ToolStripButton_Stop.Enabled)
        Assert.That(f.ToolStripButton_Version.Text, [Is].EqualTo("Ver.1.0.0.0"))
    End Sub

    ''' <summary>
    ''' The minimized state is polled rather than asserted at once. End is then expected to store
    ''' the 500 by 300 size saved earlier, not the size of the minimized window.
    ''' </summary>
    <Test> Public Sub SavedMinimizeStartsMinimizedAndKeepsTheSavedSize()
        Settings.mMinimized = True
        Settings.mWindowSize = New Size(500, 300)
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        WaitUntil(Function() f.WindowState = FormWindowState.Minimized, "the window to be minimized")

        f.ToolStripButton_End.PerformClick()
        Assert.That(Settings.mWindowSize, [Is].EqualTo(New Size(500, 300)))
    End Sub

    ''' <summary>
    ''' A PNG is put on the clipboard before the start, so ClipBoardClass begins with Nothing as its
    ''' last text and raises the first text copied afterwards.
    ''' </summary>
    <Test> Public Sub CopiedTextIsShownAndRead()
        Dim png As New IO.MemoryStream
        Dim image As New Bitmap(4, 4)
        image.Save(png, Imaging.ImageFormat.Png)
        Copy(png.ToArray(), "image/png")
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Copy("今日は晴れ。明日は雨。", "UTF8_STRING")
        WaitUntil(Function() SpokenTexts().Length = 1, "the copied text to be read")
        Assert.That(f.RichTextBox1.Text, [Is].EqualTo("今日は晴れ。明日は雨。"))

        ' Copying an image makes getText return Nothing, so the tick leaves its last text
        ' untouched and raises nothing; 700 ms spans two 300 ms ticks, enough for a wrong raise to
        ' show.
        Copy(png.ToArray(), "image/png")
        RunFor(700)
        Assert.That(f.RichTextBox1.Text, [Is].EqualTo("今日は晴れ。明日は雨。"))

        ' "雪。" differs from the text kept before the image, so it is raised; copying "今日は晴れ。明日は雨。"
        ' again here would raise nothing, as the image did not clear the last text.
        Copy("雪。", "UTF8_STRING")
        WaitUntil(Function() f.RichTextBox1.Text = "雪。", "the new copy to replace the text")
        WaitUntil(Function() SpokenTexts().Last() = "雪。", "the new copy to be read")
    End Sub

    ''' <summary>
    ''' SpVoice writes its line when Speak is called, before the text's time runs, so the count of
    ''' lines tells which chunk is being spoken. The highlight should be start 0 length 6, then
    ''' start 6 length 5.
    ''' </summary>
    <Test> Public Sub PlayReadsChunkByChunkWithHighlight()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Play(f, "今日は晴れ。明日は雨。")
        Assert.That(f.ToolStripButton_Play.Text, [Is].EqualTo("Pause"))
        WaitUntil(Function() Spoken().Length = 1, "the first chunk")
        Assert.That({f.RichTextBox1.SelectionStart, f.RichTextBox1.SelectionLength}, [Is].EqualTo({0, 6}))
        WaitUntil(Function() Spoken().Length = 2, "the second chunk")
        Assert.That({f.RichTextBox1.SelectionStart, f.RichTextBox1.SelectionLength}, [Is].EqualTo({6, 5}))
        WaitForTheEnd(f)

        Assert.That(SpokenTexts(), [Is].EqualTo({"今日は晴れ。", "明日は雨。"}))
        Assert.That(f.RichTextBox1.SelectionLength, [Is].EqualTo(0))
        Assert.That(f.ToolStripButton_Play.Text, [Is].EqualTo("Play"))
        Assert.That(f.ToolStripButton_Version.Enabled And f.ToolStripButton_Font.Enabled And f.ToolStripButton_UserDict.Enabled)
    End Sub

    <Test> Public Sub PlayReadsOnlyTheSelection()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        f.RichTextBox1.Text = "今日は晴れ。明日は雨。"
        f.RichTextBox1.Select(6, 5)
        f.ToolStripButton_Play.PerformClick()
        WaitForTheEnd(f)

        Assert.That(SpokenTexts(), [Is].EqualTo({"明日は雨。"}))
        Assert.That({f.RichTextBox1.SelectionStart, f.RichTextBox1.SelectionLength}, [Is].EqualTo({6, 5}))
    End Sub

    ''' <summary>
    ''' After a pause, a second of running must add no line, and Stop stays on; resuming starts the
    ''' cut chunk over, so "今日は晴れ。" is spoken twice.
    ''' </summary>
    <Test> Public Sub PauseCutsAndResumeRepeatsTheChunk()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Play(f, "今日は晴れ。明日は雨。")
        WaitUntil(Function() Spoken().Length = 1, "the first chunk")
        f.ToolStripButton_Play.PerformClick()
        Assert.That(f.ToolStripButton_Play.Text, [Is].EqualTo("Play"))
        RunFor(1000)
        Assert.That(Spoken().Length, [Is].EqualTo(1))
        Assert.That(f.ToolStripButton_Stop.Enabled)

        f.ToolStripButton_Play.PerformClick()
        WaitForTheEnd(f)
        Assert.That(SpokenTexts(), [Is].EqualTo({"今日は晴れ。", "今日は晴れ。", "明日は雨。"}))
    End Sub

    <Test> Public Sub StopEndsTheReading()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Play(f, "今日は晴れ。明日は雨。")
        WaitUntil(Function() Spoken().Length = 1, "the first chunk")
        f.ToolStripButton_Stop.PerformClick()
        RunFor(1000)

        Assert.That(Spoken().Length, [Is].EqualTo(1))
        Assert.That(f.ToolStripButton_Play.Text, [Is].EqualTo("Play"))
        Assert.That(Not f.ToolStripButton_Stop.Enabled And f.ToolStripButton_Version.Enabled)
    End Sub

    ''' <summary>
    ''' Five voices are installed, but the list is expected to hold three, in neither install nor
    ''' name order: Anna, with Language 409, and ナナ are left out.
    ''' </summary>
    <Test> Public Sub VoicesAreListedInOrderAndTheChosenOneSpeaks()
        SpeechLib.SpVoice.UninstallVoices()
        SpeechLib.SpVoice.InstallVoice("Name=けいこ;Language=411")
        SpeechLib.SpVoice.InstallVoice("Name=ミク;Language=411;Vendor=Create System Development Co.")
        SpeechLib.SpVoice.InstallVoice("Name=Anna;Language=409;Vendor=Create System Development Co.")
        SpeechLib.SpVoice.InstallVoice("Name=ナナ;Language=411")
        SpeechLib.SpVoice.InstallVoice("Name=たかし;Language=411")
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Assert.That(f.ToolStripComboBox1.Items, [Is].EqualTo({"たかし", "けいこ", "ミク"}))

        Play(f, "今日は晴れ。明日は雨。")
        WaitUntil(Function() Spoken().Length = 1, "the first chunk")
        ' A voice picked mid-reading is expected to take effect at the next chunk; the voice=
        ' field is GetDescription, the token's Name attribute.
        f.ToolStripComboBox1.SelectedItem = "けいこ"
        WaitForTheEnd(f)

        Assert.That(Spoken()(0), [Does].StartWith("SpeechLib stand-in: voice=たかし "))
        Assert.That(Spoken()(1), [Does].StartWith("SpeechLib stand-in: voice=けいこ "))
    End Sub

    ''' <summary>
    ''' Index 0 gives rate 10 and index 9 rate -8. SpVoice times a text as length × 100 ms /
    ''' 3^(rate/10), so "晴れ。" takes 300/3 = 100 ms and "雨。" about 200 × 2.41 ≈ 482 ms.
    ''' </summary>
    <Test> Public Sub SpeedSetsTheRate()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Speed(f).SelectedIndex = 0
        ReadToEnd(f, "晴れ。")
        Speed(f).SelectedIndex = 9
        ReadToEnd(f, "雨。")

        Assert.That(Spoken()(0), [Does].Contain(" rate=10 "))
        Assert.That(Spoken()(1), [Does].Contain(" rate=-8 "))
    End Sub

    ''' <summary>
    ''' OnDialog is armed before each click because the font dialog is modal and the click returns
    ''' only once it closes; Cancel is expected to keep the default black.
    ''' </summary>
    <Test> Public Sub FontDialogSetsTheColourAndCancelKeepsIt()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Dim choose As Action(Of Form, String, String) =
            Sub(d, colour, button)
                Dim colours As ComboBox = AllControls(d).OfType(Of ComboBox)().Single(Function(c) c.GetType().Name = "ColorComboBox")
                colours.SelectedIndex = colours.FindStringExact(colour)
                AllControls(d).OfType(Of Button)().Single(Function(b) b.Text = button).PerformClick()
            End Sub
        OnDialog(Sub(d) choose(d, "Red", "Cancel"))
        f.ToolStripButton_Font.PerformClick()
        Assert.That(f.RichTextBox1.ForeColor, [Is].EqualTo(Color.Black))

        OnDialog(Sub(d) choose(d, "Olive", "OK"))
        f.ToolStripButton_Font.PerformClick()
        Assert.That(f.RichTextBox1.ForeColor, [Is].EqualTo(Color.Olive))
    End Sub

    ''' <summary>
    ''' IsUISupported holds only for EngineProperties with a voice set; DisplayUI writes its title,
    ''' type and data, and the whole line is compared.
    ''' </summary>
    <Test> Public Sub UserDictionaryOpensTheEngineProperties()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        f.ToolStripButton_UserDict.PerformClick()
        Assert.That(StandInLines().Last(), [Is].EqualTo("SpeechLib stand-in: DisplayUI title=ユーザー辞書登録 type=EngineProperties data=$$$CSD$$$:4,70,0:"))
    End Sub

    ''' <summary>
    ''' Headphones is added after the built-in output, so it is index 1 in GetAudioOutputs, the one
    ''' ComboBox1 index 1 is expected to pick.
    ''' </summary>
    <Test> Public Sub VersionDialogHandsItsSettingsToTheWindow()
        SpeechLib.SpVoice.InstallAudioOutput("Name=Headphones")
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Dim shown As String = Nothing
        OnDialog(Sub(d)
                     Dim about As DT_ClipBoardReader.AboutBox1 = CType(d, DT_ClipBoardReader.AboutBox1)
                     shown = about.LabelProductName.Text & "|" & about.LabelVersion.Text & "|" & about.LabelCopyright.Text & "|" & about.TextBoxDescription.Text & "|" & about.CheckBox_Kuten.Enabled
                     about.CheckBox_Kigou.Checked = True
                     about.CheckBox_Kuten.Checked = about.CheckBox_Kuten.Enabled
                     about.TrackBar_Tone.Value = 2
                     about.TrackBar_Vol.Value = 3
                     about.CheckBox_Minimize.Checked = True
                     about.ComboBox1.SelectedIndex = 1
                     about.Button_OK.PerformClick()
                 End Sub)
        f.ToolStripButton_Version.PerformClick()

        Assert.That(shown, [Is].EqualTo("DTClipBoardReader|バージョン 1.0.0.0|Copyright © 2026|クリップボードにコピーされた文章を表示し、音声で読み上げます。|False"))
        ' Applying the dialog is expected to make command-only Speak calls, whose lines end in "
        ' text=" and are left out of Spoken; tone 2 becomes <SET_TONE -5/>, as (2 − 3) × 5.
        Assert.That({f.gVoiceTone, f.gVoiceVol}, [Is].EqualTo({2, 3}))
        Assert.That(f.gSpeakPunc And f.gKuten And f.gMinimized)
        Assert.That(StandInLines().Any(Function(l) l.EndsWith("commands=<KUTOUTEN_ON> text=")))
        Assert.That(StandInLines().Last(), [Does].EndWith("commands=<SET_TONE -5/> text="))
        ReadToEnd(f, "雨。")
        Assert.That(Spoken().Last(), [Does].Contain(" volume=30 punctuation=True "))

        ' Reopened, the dialog shows the saved output, and OK keeps it.
        OnDialog(Sub(d)
                     shown = CType(d, DT_ClipBoardReader.AboutBox1).ComboBox1.Text
                     CType(d, DT_ClipBoardReader.AboutBox1).Button_OK.PerformClick()
                 End Sub)
        f.ToolStripButton_Version.PerformClick()
        ' gAudioOutput is expected to hold the index 1 chosen earlier, and the reopened dialog to
        ' show Headphones for it.
        Assert.That({shown, f.gAudioOutput.ToString()}, [Is].EqualTo({"Headphones", "1"}))
    End Sub

    ''' <summary>
    ''' Speak with SVSFIsXML strips tags into commands and throws FormatException when a "&lt;" is
    ''' left, as in "a&lt;b。"; the test expects such a chunk still to be read, word for word.
    ''' </summary>
    <Test> Public Sub XmlCommandsGoToTheEngineAndRejectedTextIsReadPlain()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        ReadToEnd(f, "<SET_TONE 5/>晴れ。<雨。a<b。")

        Assert.That(Spoken()(0), [Does].EndWith("commands=<SET_TONE 5/> text=晴れ。"))
        Assert.That(SpokenTexts(), [Is].EqualTo({"晴れ。", "雨。", "a<b。"}))

        f.gXmlMode = False
        ReadToEnd(f, "<SET_TONE 5/>晴れ。")
        Assert.That(SpokenTexts().Last(), [Is].EqualTo("<SET_TONE 5/>晴れ。"))
    End Sub

    ''' <summary>
    ''' With no voice installed a modal dialog is expected at start, so OnDialog is armed before
    ''' StartProgram to close it; the reading then highlights chunks while SpVoice is never asked to
    ''' speak.
    ''' </summary>
    <Test> Public Sub FreeModePlaysTheSoundInsteadOfSpeech()
        SpeechLib.SpVoice.UninstallVoices()
        OnDialog(Sub(d) d.Close())
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Assert.That(f.Text, [Is].EqualTo("DTClipBoardReader　（フリー版）"))

        Play(f, "今日は晴れ。明日は雨。")
        WaitUntil(Function() f.RichTextBox1.SelectionLength = 6, "the first chunk to be highlighted")
        Assert.That(Spoken(), [Is].Empty)
    End Sub

    ''' <summary>
    ''' End disposes the window, and the My.Forms default instance is made anew on next access, so
    ''' the second StartProgram gets a fresh Form1 built only from the saved settings.
    ''' </summary>
    <Test> Public Sub EndSavesTheSettingsForTheNextStart()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        f.ClientSize = New Size(500, 300)
        f.RichTextBox1.ForeColor = Color.Maroon
        Speed(f).SelectedIndex = 2
        f.gVoiceTone = 4
        f.gXmlMode = False
        f.ToolStripButton_End.PerformClick()
        Assert.That(f.IsDisposed)

        f = StartProgram()
        Assert.That(f.ClientSize, [Is].EqualTo(New Size(500, 300)))
        Assert.That(f.RichTextBox1.ForeColor, [Is].EqualTo(Color.Maroon))
        Assert.That(Speed(f).SelectedIndex, [Is].EqualTo(2))
        Assert.That({f.gVoiceTone, f.gXmlMode}, [Is].EqualTo({4, False}))
    End Sub
End Class
