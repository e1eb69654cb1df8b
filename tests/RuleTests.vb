''' <summary>The rules that the jobs rest on.</summary>
Public Class RuleTests
    Inherits ProgramTest

    ''' <summary>The chunks getStringRange cuts text into, moving on as Timer1_Tick does.</summary>
    Private Shared Function Chunks(ByVal text As String, Optional ByVal crlfMode As Boolean = False) As String()
        ' A fresh Form1 is made and never shown; each pass hands the whole text and the end of the
        ' last chunk to doSpeakStringSet, and a zero-length range from getStringRange ends the
        ' loop.
        Dim chunk As New List(Of String)
        Using f As New DT_ClipBoardReader.Form1()
            f.gCrlfMode = crlfMode
            Dim offset As Integer = 0
            Do
                f.doSpeakStringSet(text, offset, False)
                Dim r As DT_ClipBoardReader.Form1.RANGE = f.getStringRange()
                If r.Length = 0 Then Exit Do
                chunk.Add(text.Substring(r.Location, r.Length))
                offset = r.Location + r.Length
            Loop
        End Using
        Return chunk.ToArray()
    End Function

    ''' <summary>
    ''' Full- and half-width 。、？！, a tab and a full-width space each end a chunk and stay in it,
    ''' while a half-width space does not, so "a b。" is one chunk.
    ''' </summary>
    <Test> Public Sub ChunksEndAtPunctuationTabAndFullWidthSpace()
        Assert.That(Chunks("あ。い、う｡え､お？か?き！く!け" & vbTab & "こ　さ"),
                    [Is].EqualTo({"あ。", "い、", "う｡", "え､", "お？", "か?", "き！", "く!", "け" & vbTab, "こ　", "さ"}))
        Assert.That(Chunks("a b。"), [Is].EqualTo({"a b。"}))
    End Sub

    ''' <summary>
    ''' A line break does not end a chunk when the next line goes on in kanji, but katakana, Latin
    ''' letters, a bracket, a full-width digit or space, or a blank line start a new one; crlfMode
    ''' splits at every break.
    ''' </summary>
    <Test> Public Sub WrappedLinesJoinUnlessTheNextLineStartsAnew()
        Assert.That(Chunks("今日は" & vbLf & "晴れ。"), [Is].EqualTo({"今日は" & vbLf & "晴れ。"}))
        Assert.That(Chunks("今日は" & vbLf & "カレー"), [Is].EqualTo({"今日は" & vbLf, "カレー"}))
        Assert.That(Chunks("今日は" & vbLf & "abc"), [Is].EqualTo({"今日は" & vbLf, "abc"}))
        Assert.That(Chunks("今日は" & vbLf & "「雨」"), [Is].EqualTo({"今日は" & vbLf, "「雨」"}))
        Assert.That(Chunks("今日は" & vbLf & "１日"), [Is].EqualTo({"今日は" & vbLf, "１日"}))
        Assert.That(Chunks("今日は" & vbLf & "　雨"), [Is].EqualTo({"今日は" & vbLf, "　雨"}))
        Assert.That(Chunks("晴れ" & vbLf & vbLf & "雨"), [Is].EqualTo({"晴れ" & vbLf & vbLf, "雨"}))
        Assert.That(Chunks("今日は" & vbLf & "晴れ。", crlfMode:=True), [Is].EqualTo({"今日は" & vbLf, "晴れ。"}))
    End Sub

    ''' <summary>
    ''' The CR LF and both spaces stay at the front of the first chunk, and the trailing LF becomes
    ''' a chunk of its own.
    ''' </summary>
    <Test> Public Sub LeadingWhitespaceIsSkippedButKeptInTheChunk()
        Assert.That(Chunks(vbCrLf & " 　晴れ。" & vbLf), [Is].EqualTo({vbCrLf & " 　晴れ。", vbLf}))
    End Sub

    ''' <summary>
    ''' Tones 1 to 5 are expected to map to SET_TONE -10, -5, 0, 5 and 10, as (tone − 3) × 5.
    ''' </summary>
    <Test> Public Sub ToneMapsToTheEngineTag()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        For Each tone As Integer In {1, 2, 3, 4, 5}
            OnDialog(Sub(d)
                         CType(d, DT_ClipBoardReader.AboutBox1).TrackBar_Tone.Value = tone
                         CType(d, DT_ClipBoardReader.AboutBox1).Button_OK.PerformClick()
                     End Sub)
            f.ToolStripButton_Version.PerformClick()
            Assert.That(StandInLines().Last(), [Does].EndWith("commands=<SET_TONE " & (tone - 3) * 5 & "/> text="))
        Next
    End Sub

    ''' <summary>
    ''' " ab cd " is expected to give "ab ": the leading space goes and the word ends after its
    ''' first space, which stays.
    ''' </summary>
    <Test> Public Sub UserDictionaryWordIsCutAfterItsFirstSpace()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        f.TTS_UserDict(0, " ab cd ")
        Assert.That(StandInLines().Last(), [Does].EndWith(",0:ab "))
    End Sub

    ''' <summary>
    ''' The handler is called by reflection with the same text three times; the second call is
    ''' expected to be skipped and the third read again, giving counts 1, 1, 2.
    ''' </summary>
    <Test> Public Sub RepeatedClipboardTextIsSkippedOnce()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        Dim handler As Reflection.MethodInfo = GetType(DT_ClipBoardReader.Form1).GetMethod("gClipBoard_getClipBoardData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each expected As Integer In {1, 1, 2}
            handler.Invoke(f, {Nothing, "雪。"})
            RunFor(300)
            WaitForTheEnd(f)
            Assert.That(Spoken().Length, [Is].EqualTo(expected))
        Next
    End Sub

    ''' <summary>
    ''' Play with an empty box is expected to leave the toolbar idle at once.
    ''' </summary>
    <Test> Public Sub PlayWithNoTextResetsTheToolbar()
        Dim f As DT_ClipBoardReader.Form1 = StartProgram()
        f.ToolStripButton_Play.PerformClick()
        Assert.That(f.ToolStripButton_Play.Text, [Is].EqualTo("Play"))
        Assert.That(Not f.ToolStripButton_Stop.Enabled And f.ToolStripButton_Version.Enabled)
    End Sub
End Class
