<Assembly: Apartment(System.Threading.ApartmentState.STA)>

''' <summary>
''' Drives the program as it joins its parts: the default instance of Form1, its toolbar buttons and
''' its own Timer1. Each test starts from the default settings with the voice たかし installed in the
''' SpeechLib stand-in, and reads what the stand-in writes to standard output.
''' </summary>
Public MustInherit Class ProgramTest
    Private gStdout As IO.TextWriter
    Protected Output As IO.StringWriter

    Friend ReadOnly Property Settings As DT_ClipBoardReader.My.MySettings
        Get
            Return DT_ClipBoardReader.My.MySettings.Default
        End Get
    End Property

    <SetUp> Public Sub StartClean()
        For Each p As Configuration.SettingsProperty In Settings.Properties
            Dim value As Object = Nothing
            If p.DefaultValue IsNot Nothing Then
                value = ComponentModel.TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(p.DefaultValue)
            ElseIf p.PropertyType.IsValueType Then
                value = Activator.CreateInstance(p.PropertyType)
            End If
            Settings(p.Name) = value
        Next
        SpeechLib.SpVoice.UninstallVoices()
        SpeechLib.SpVoice.UninstallAudioOutputs()
        SpeechLib.SpVoice.InstallVoice("Name=たかし;Language=411")
        gStdout = Console.Out
        Output = New IO.StringWriter()
        Console.SetOut(Output)
    End Sub

    <TearDown> Public Sub CloseWindows()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        Console.SetOut(gStdout)
    End Sub

    Protected Function StartProgram() As DT_ClipBoardReader.Form1
        Dim f As DT_ClipBoardReader.Form1 = DT_ClipBoardReader.My.MyProject.Forms.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Protected Sub WaitUntil(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim deadline As Date = Date.UtcNow.AddSeconds(10)
        Do Until condition()
            If Date.UtcNow > deadline Then Assert.Fail("Timed out waiting for " & what)
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Lets the window run for a while, for a check that nothing more happens.</summary>
    Protected Sub RunFor(ByVal milliseconds As Integer)
        Dim deadline As Date = Date.UtcNow.AddMilliseconds(milliseconds)
        Do While Date.UtcNow < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>The stand-in's lines for texts that were spoken.</summary>
    Protected Function Spoken() As String()
        Return StandInLines().Where(Function(l) l.StartsWith("SpeechLib stand-in: voice=") AndAlso Not l.EndsWith(" text=")).ToArray()
    End Function

    Protected Function SpokenTexts() As String()
        Return Spoken().Select(Function(l) l.Substring(l.IndexOf(" text=") + 6)).ToArray()
    End Function

    Protected Function StandInLines() As String()
        Return Output.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.StartsWith("SpeechLib stand-in:")).ToArray()
    End Function

    ''' <summary>Starts reading text from its start with the play button.</summary>
    Protected Sub Play(ByVal f As DT_ClipBoardReader.Form1, ByVal text As String)
        f.RichTextBox1.Text = text
        f.RichTextBox1.Select(0, 0)
        f.ToolStripButton_Play.PerformClick()
    End Sub

    Protected Sub ReadToEnd(ByVal f As DT_ClipBoardReader.Form1, ByVal text As String)
        Play(f, text)
        WaitForTheEnd(f)
    End Sub

    Protected Sub WaitForTheEnd(ByVal f As DT_ClipBoardReader.Form1)
        WaitUntil(Function() Not f.ToolStripButton_Stop.Enabled, "the end of the reading")
    End Sub

    Protected Function Speed(ByVal f As DT_ClipBoardReader.Form1) As DT_ClipBoardReader.Form1.ToolStripDomainUpDown
        Return f.ToolStrip1.Items.OfType(Of DT_ClipBoardReader.Form1.ToolStripDomainUpDown)().Single()
    End Function

    ''' <summary>Puts data on the X clipboard as another program would, through xclip.</summary>
    Protected Shared Sub Copy(ByVal data As String, ByVal target As String)
        Copy(Text.Encoding.UTF8.GetBytes(data), target)
    End Sub

    Protected Shared Sub Copy(ByVal data As Byte(), ByVal target As String)
        Dim xclip As Process = Process.Start(New ProcessStartInfo("xclip", "-selection clipboard -t " & target) With {.UseShellExecute = False, .RedirectStandardInput = True})
        xclip.StandardInput.BaseStream.Write(data, 0, data.Length)
        xclip.StandardInput.Close()
        xclip.WaitForExit()
    End Sub

    ''' <summary>Runs handler on the next modal dialog, once it is open.</summary>
    Protected Sub OnDialog(ByVal handler As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim d As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal)
                               If d Is Nothing Then Exit Sub
                               t.Dispose()
                               handler(d)
                           End Sub
        t.Start()
    End Sub

    Protected Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Class
