''' <summary>
''' Watches the system clipboard. After doStartClipBoard, each change of the text on it raises
''' getClipBoardData on the window's thread; content that isn't text raises nothing.
''' </summary>
Public Class ClipBoardClass
    Implements IDisposable

    Public Event getClipBoardData(ByVal sender As Object, ByVal str As String)

    Private WithEvents gTimer As New Timer
    Private gLastText As String = ""

    ''' <summary>Text already on the clipboard is not raised; only a change is.</summary>
    Public Sub doStartClipBoard()
        If Clipboard.ContainsText() Then gLastText = Clipboard.GetText()
        gTimer.Interval = 300
        gTimer.Start()
    End Sub

    Private Sub gTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles gTimer.Tick
        If Not Clipboard.ContainsText() Then Exit Sub
        Dim str As String = Clipboard.GetText()
        If str = gLastText Then Exit Sub
        gLastText = str
        RaiseEvent getClipBoardData(Me, str)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        gTimer.Dispose()
    End Sub
End Class
