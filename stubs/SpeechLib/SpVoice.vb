' Stand-in for the Windows speech API (SAPI 5, namespace SpeechLib), which exists only on Windows
' through COM. It makes no sound: each text it is given is written as one line to standard output
' and takes a time that grows with its length and falls as Rate rises.

''' <summary>
''' A voice. The installed voices are shared by all voices; there are none until InstallVoice is
''' called.
''' </summary>
Public Class SpVoice
    Public Event EndStream(ByVal StreamNumber As Integer, ByVal StreamPosition As Object)

    Private Shared ReadOnly gVoices As New List(Of ISpeechObjectToken)
    ''' <summary>An XML tag, a command to the engine.</summary>
    Private Shared ReadOnly gTag As New Regex("<[^<>]*>")
    Private Shared ReadOnly gAudioOutputs As New List(Of ISpeechObjectToken) From {New SpObjectToken("Name=Stand-in audio output")}

    Public Property Voice As ISpeechObjectToken
    Public Property Rate As Integer
    Public Property Volume As Integer = 100
    Public Property Priority As SpeechVoicePriority
    Public Property EventInterests As SpeechVoiceEvents
    Public Property AllowAudioOutputFormatChangesOnNextSet As Boolean = True
    Public Property AudioOutput As ISpeechObjectToken = gAudioOutputs(0)
    Public Property AudioOutputStream As SpMemoryStream = New SpMemoryStream()

    Private Class Utterance
        Public Number As Integer
        Public Milliseconds As Double
        Public Notify As Boolean
        Public Ends As Date
    End Class

    ''' <summary>Texts not yet done, the one being spoken first. Also the lock for all of them.</summary>
    Private ReadOnly gQueue As New Queue(Of Utterance)
    Private ReadOnly gContext As SynchronizationContext = If(SynchronizationContext.Current, New SynchronizationContext())
    Private gStreamNumber As Integer
    Private gWorker As Thread

    ''' <summary>Installs a voice described by SAPI-style attributes, such as "Name=たかし;Language=411".</summary>
    Public Shared Sub InstallVoice(ByVal attributes As String)
        gVoices.Add(New SpObjectToken(attributes))
    End Sub

    Public Shared Sub UninstallVoices()
        gVoices.Clear()
    End Sub

    ''' <summary>Adds an audio output after the stand-in's own one, which always comes first.</summary>
    Public Shared Sub InstallAudioOutput(ByVal attributes As String)
        gAudioOutputs.Add(New SpObjectToken(attributes))
    End Sub

    Public Shared Sub UninstallAudioOutputs()
        gAudioOutputs.RemoveRange(1, gAudioOutputs.Count - 1)
    End Sub

    Public Function GetVoices(Optional ByVal RequiredAttributes As String = "", Optional ByVal OptionalAttributes As String = "") As SpObjectTokens
        Return New SpObjectTokens(gVoices.Where(Function(t) t.MatchesAttributes(RequiredAttributes)))
    End Function

    Public Function GetAudioOutputs(Optional ByVal RequiredAttributes As String = "", Optional ByVal OptionalAttributes As String = "") As SpObjectTokens
        Return New SpObjectTokens(gAudioOutputs.Where(Function(t) t.MatchesAttributes(RequiredAttributes)))
    End Function

    ''' <summary>
    ''' With SVSFIsXML, tags are commands and are not spoken; a "&lt;" with no closing "&gt;" is
    ''' rejected. SVSFPurgeBeforeSpeak cuts the current and the queued texts first.
    ''' </summary>
    Public Function Speak(ByVal Text As String, Optional ByVal Flags As SpeechVoiceSpeakFlags = SpeechVoiceSpeakFlags.SVSFDefault) As Integer
        Dim commands As String = ""
        Dim spoken As String = Text
        If (Flags And SpeechVoiceSpeakFlags.SVSFIsXML) <> 0 Then
            commands = String.Concat(gTag.Matches(Text).Cast(Of Match)().Select(Function(m) m.Value))
            spoken = gTag.Replace(Text, "")
            If spoken.Contains("<") Then Throw New FormatException("Malformed XML: " & Text)
        End If
        If (Flags And SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak) <> 0 Then Purge()
        If String.IsNullOrEmpty(Text) Then Return 0

        Console.WriteLine("SpeechLib stand-in: voice={0} rate={1} volume={2} punctuation={3} commands={4} text={5}",
                          If(Voice Is Nothing, "", Voice.GetDescription()), Rate, Volume,
                          (Flags And SpeechVoiceSpeakFlags.SVSFNLPSpeakPunc) <> 0, commands, spoken)
        Dim u As New Utterance With {
            .Milliseconds = spoken.Length * 100 / Math.Pow(3, Rate / 10),
            .Notify = (EventInterests And SpeechVoiceEvents.SVEEndInputStream) <> 0}
        SyncLock gQueue
            gStreamNumber += 1
            u.Number = gStreamNumber
            gQueue.Enqueue(u)
            Monitor.PulseAll(gQueue)
            If gWorker Is Nothing Then
                gWorker = New Thread(AddressOf Work) With {.IsBackground = True}
                gWorker.Start()
            End If
        End SyncLock
        If (Flags And SpeechVoiceSpeakFlags.SVSFlagsAsync) = 0 Then WaitUntilDone(Timeout.Infinite)
        Return u.Number
    End Function

    ''' <summary>Waits until nothing is left to speak or msTimeout runs out; returns whether it finished.</summary>
    Public Function WaitUntilDone(ByVal msTimeout As Integer) As Boolean
        Dim deadline As Date = Date.UtcNow.AddMilliseconds(msTimeout)
        SyncLock gQueue
            Do While gQueue.Count > 0
                If msTimeout = Timeout.Infinite Then
                    Monitor.Wait(gQueue)
                ElseIf deadline <= Date.UtcNow OrElse Not Monitor.Wait(gQueue, deadline - Date.UtcNow) Then
                    Return gQueue.Count = 0
                End If
            Loop
        End SyncLock
        Return True
    End Function

    Public Function IsUISupported(ByVal TypeOfUI As String, Optional ByRef ExtraData As Object = Nothing) As Boolean
        Return TypeOfUI = "EngineProperties" AndAlso Voice IsNot Nothing
    End Function

    Public Sub DisplayUI(ByVal hWndParent As Integer, ByVal Title As String, ByVal TypeOfUI As String, Optional ByRef ExtraData As Object = Nothing)
        Console.WriteLine("SpeechLib stand-in: DisplayUI title={0} type={1} data={2}", Title, TypeOfUI, ExtraData)
    End Sub

    Private Sub Purge()
        SyncLock gQueue
            For Each u As Utterance In gQueue
                Finish(u)
            Next
            gQueue.Clear()
            Monitor.PulseAll(gQueue)
        End SyncLock
    End Sub

    ''' <summary>Speaks the queue in order: each text ends when its time is up, unless a purge cuts it first.</summary>
    Private Sub Work()
        SyncLock gQueue
            Do
                If gQueue.Count = 0 Then
                    Monitor.Wait(gQueue)
                    Continue Do
                End If
                Dim u As Utterance = gQueue.Peek()
                If u.Ends = Date.MinValue Then u.Ends = Date.UtcNow.AddMilliseconds(u.Milliseconds)
                If u.Ends > Date.UtcNow Then
                    Monitor.Wait(gQueue, u.Ends - Date.UtcNow)
                Else
                    gQueue.Dequeue()
                    Finish(u)
                    Monitor.PulseAll(gQueue)
                End If
            Loop
        End SyncLock
    End Sub

    ''' <summary>Raises EndStream on the thread that made the voice.</summary>
    Private Sub Finish(ByVal u As Utterance)
        If u.Notify Then gContext.Post(Sub(number) RaiseEvent EndStream(CInt(number), 0), u.Number)
    End Sub
End Class

Public Class SpVoiceClass
    Inherits SpVoice
End Class
