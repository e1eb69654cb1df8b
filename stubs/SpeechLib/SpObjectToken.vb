' Stand-in for the Windows speech API (SAPI 5, namespace SpeechLib): object tokens, the audio
' formats and the enums, with the values that SAPI documents.

Public Interface ISpeechObjectToken
    Function MatchesAttributes(ByVal Attributes As String) As Boolean
    Function GetAttribute(ByVal AttributeName As String) As String
    Function GetDescription(Optional ByVal Locale As Integer = 0) As String
End Interface

''' <summary>A voice or an audio output, described by "Name=Value" attributes.</summary>
Public Class SpObjectToken
    Implements ISpeechObjectToken

    Private ReadOnly gAttributes As Dictionary(Of String, String)

    Public Sub New(ByVal attributes As String)
        gAttributes = ParseAttributes(attributes)
    End Sub

    ''' <summary>
    ''' "Name=Value" pairs separated by ";", names in any case. A part with no "=" is one more value
    ''' of the attribute before it, as in "Language=411;409".
    ''' </summary>
    Private Shared Function ParseAttributes(ByVal attributes As String) As Dictionary(Of String, String)
        Dim pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim name As String = Nothing
        For Each part As String In attributes.Split(";"c)
            Dim eq As Integer = part.IndexOf("="c)
            If eq >= 0 Then
                name = part.Substring(0, eq).Trim()
                pairs(name) = part.Substring(eq + 1)
            ElseIf name IsNot Nothing Then
                pairs(name) &= ";" & part
            End If
        Next
        Return pairs
    End Function

    ''' <summary>All the pairs must hold; Language matches one of the token's ";"-separated values. "" matches every token.</summary>
    Public Function MatchesAttributes(ByVal Attributes As String) As Boolean Implements ISpeechObjectToken.MatchesAttributes
        For Each pair As KeyValuePair(Of String, String) In ParseAttributes(Attributes)
            Dim value As String = Nothing
            If Not gAttributes.TryGetValue(pair.Key, value) Then Return False
            Dim values As String() = If(pair.Key.Equals("Language", StringComparison.OrdinalIgnoreCase), value.Split(";"c), {value})
            If Not values.Contains(pair.Value, StringComparer.OrdinalIgnoreCase) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Throws KeyNotFoundException for an attribute the token lacks.</summary>
    Public Function GetAttribute(ByVal AttributeName As String) As String Implements ISpeechObjectToken.GetAttribute
        Return gAttributes(AttributeName)
    End Function

    Public Function GetDescription(Optional ByVal Locale As Integer = 0) As String Implements ISpeechObjectToken.GetDescription
        Return GetAttribute("Name")
    End Function
End Class

Public Class SpObjectTokens
    Implements IEnumerable

    Private ReadOnly gTokens As List(Of ISpeechObjectToken)

    Friend Sub New(ByVal tokens As IEnumerable(Of ISpeechObjectToken))
        gTokens = tokens.ToList()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return gTokens.Count
        End Get
    End Property

    ''' <summary>Throws ArgumentOutOfRangeException past the end.</summary>
    Public Function Item(ByVal Index As Integer) As ISpeechObjectToken
        Return gTokens(Index)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return gTokens.GetEnumerator()
    End Function
End Class

Public Class SpAudioFormat
    Public Property Type As SpeechAudioFormatType
End Class

Public Class SpMemoryStream
    Public Property Format As SpAudioFormat = New SpAudioFormat()
End Class

Public Enum SpeechAudioFormatType
    SAFT22kHz16BitMono = 22
End Enum

<Flags()> Public Enum SpeechVoiceSpeakFlags
    SVSFDefault = 0
    SVSFlagsAsync = 1
    SVSFPurgeBeforeSpeak = 2
    SVSFIsXML = 8
    SVSFNLPSpeakPunc = 64
End Enum

<Flags()> Public Enum SpeechVoiceEvents
    SVEEndInputStream = 4
End Enum

Public Enum SpeechVoicePriority
    SVPNormal = 0
End Enum
