''' <summary>
''' Checks that a fresh Clipboard starts empty with null Content, and that each assignment to
''' Content stores the text, replacing any earlier text.
''' </summary>
Public Class ClipboardTests

    <Fact>
    Public Sub TextPutOnTheClipboardIsReadBackAndReplaced()
        Dim board As New Noterrific.Clipboard()
        Assert.False(board.HasContent)
        Assert.Null(board.Content)
        board.Content = "several words of text"
        Assert.True(board.HasContent)
        Assert.Equal("several words of text", board.Content)
        board.Content = "another"
        Assert.Equal("another", board.Content)
    End Sub

End Class
