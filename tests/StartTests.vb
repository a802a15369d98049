''' <summary>
''' Checks the main window's menus, toolbar and image lists at start. It also checks that the stored
''' place, size and splitter position are applied, and that after a move and a close they are stored
''' for the next start.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartTakesPlaceAndSizeFromPreferencesAndExitStoresThem()
        WritePrefs("WindowTop", "30", "WindowLeft", "40", "WindowWidth", "500", "WindowHeight", "400", "SplitPosition", "120")
        Dim view = Start()
        Assert.Equal({"File", "Options"}, view.MainMenu.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
        Assert.Equal(8, view.ToolBar.Buttons.Count)
        Assert.Equal(8, view.ToolBar.ImageList.Images.Count)
        Assert.Equal(Enumerable.Range(0, 8), view.ToolBar.Buttons.Cast(Of ToolBarButton)().Select(Function(b) b.ImageIndex))
        Assert.Equal(66, view.NoteList.ImageList.Images.Count)
        ' A Rectangle takes left, top, width and height, so WindowLeft 40 comes before WindowTop
        ' 30.
        Assert.Equal(New Rectangle(40, 30, 500, 400), view.Bounds)
        Assert.Equal(120, view.Splitter1.SplitPosition)
        ' Moved, resized and split anew, then closed: the next start takes the new values.
        view.Bounds = New Rectangle(60, 50, 520, 420)
        view.Splitter1.SplitPosition = 140
        view.Close()
        view = Start()
        Assert.Equal(New Rectangle(60, 50, 520, 420), view.Bounds)
        Assert.Equal(140, view.Splitter1.SplitPosition)
    End Sub

End Class
