''' <summary>
''' Watches the system clipboard. After doStartClipBoard, each change of the text on it raises
''' getClipBoardData on the window's thread; content that isn't text raises nothing.
''' </summary>
Public Class ClipBoardClass
    Implements IDisposable

    Public Event getClipBoardData(ByVal sender As Object, ByVal str As String)

    Private WithEvents gTimer As New Timer
    Private gLastText As String

    ''' <summary>Text already on the clipboard is not raised; only a change is.</summary>
    Public Sub doStartClipBoard()
        gLastText = getText()
        gTimer.Interval = 300
        gTimer.Start()
    End Sub

    Private Sub gTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles gTimer.Tick
        Dim str As String = getText()
        If str Is Nothing OrElse str = gLastText Then Exit Sub
        gLastText = str
        RaiseEvent getClipBoardData(Me, str)
    End Sub

    ''' <summary>The clipboard's text; Nothing where it holds none or can't be read (Mono throws on some images).</summary>
    Private Function getText() As String
        Try
            If Clipboard.ContainsText() Then Return Clipboard.GetText()
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        gTimer.Dispose()
    End Sub
End Class
