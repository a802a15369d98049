''' <summary>
''' Exercises note editing in the tree: new siblings and children titled through the Properties
''' dialog, confirmed deletion, the four moves, icon and date properties, preview text, and the icon
''' and checkbox options. Moves runs the context menu's popup handler to read which moves are
''' enabled, requires the toolbar buttons to agree, and returns the result as four digits.
''' </summary>
Public Class NoteTests
    Inherits ProgramTest

    <Fact>
    Public Sub NewSiblingFollowsTheSelectedNoteWithTheTypedTitle()
        Dim view = Start(Doc())
        ' With A1 selected, S lands between A1 and A2 under A.
        view.NoteList.SelectedNode = view.NoteList.Nodes(0).Nodes(0)
        Answer(Title("S"))
        view.CMI_NewSibling.PerformClick()
        Assert.Equal("A(A1(A1a),S,A2),B", Titles(view.NoteList.Nodes))
    End Sub

    <Fact>
    Public Sub NewChildGoesUnderTheSelectedNoteAndShowsIt()
        Dim view = Start(Doc())
        view.NoteList.SelectedNode = view.NoteList.Nodes(1)
        Answer(Title("K"))
        ' Tool 2 adds K as a child of the selected B and expands B.
        Tool(view, 2)
        Assert.Equal("A(A1(A1a),A2),B(K)", Titles(view.NoteList.Nodes))
        Assert.True(view.NoteList.Nodes(1).IsExpanded)
    End Sub

    <Fact>
    Public Sub DeleteNoteRemovesItsChildrenOnlyWhenConfirmed()
        Dim view = Start(Doc())
        view.NoteList.SelectedNode = view.NoteList.Nodes(0)
        ' No leaves the tree whole; Yes removes A together with A1, A1a and A2.
        Answer(Press(DialogResult.No))
        view.CMI_DeleteNode.PerformClick()
        Assert.Equal({"Are you sure? All child notes will also be deleted"}, Said)
        Assert.Equal("A(A1(A1a),A2),B", Titles(view.NoteList.Nodes))
        Answer(Press(DialogResult.Yes))
        view.CMI_DeleteNode.PerformClick()
        Assert.Equal("B", Titles(view.NoteList.Nodes))
    End Sub

    ' The moves the context menu offers on Popup, which the toolbar must match: "1001" is Up List
    ' and Down Level.
    Private Shared Function Moves(view As NoteView) As String
        ' OnPopup is protected, so reflection invokes it to run the handler that sets each item's
        ' Enabled state without showing the menu.
        GetType(Menu).Assembly.GetType("System.Windows.Forms.ContextMenu").GetMethod("OnPopup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view.NoteMenu, {EventArgs.Empty})
        ' The digits follow the order Up List, Down List, Up Level, Down Level.
        Dim menu = {view.CMI_UpList, view.CMI_DownList, view.CMI_UpLevel, view.CMI_DownLevel}.Select(Function(m) If(m.Enabled, "1", "0"))
        Dim tools = {view.TB_UpList, view.TB_DownList, view.TB_UpLevel, view.TB_DownLevel}.Select(Function(b) If(b.Enabled, "1", "0"))
        Assert.Equal(String.Concat(menu), String.Concat(tools))
        Return String.Concat(menu)
    End Function

    <Fact>
    Public Sub MovesAreOfferedWhereTheyApplyAndMoveTheNote()
        Assert.Equal("0000", Moves(Start()))
        Dim view = Start(Doc())
        view.NoteList.SelectedNode = view.NoteList.Nodes(0)
        ' A is first and at the top level, so it can only move down the list.
        Assert.Equal("0100", Moves(view))
        view.NoteList.SelectedNode = view.NoteList.Nodes(1)
        ' B can move up the list, or down a level beneath A, its previous sibling.
        Assert.Equal("1001", Moves(view))
        ' Tool 7 moves B down a level, making it the last child of A.
        Tool(view, 7)
        Assert.Equal("A(A1(A1a),A2,B)", Titles(view.NoteList.Nodes))
        ' As the last child, B can move up the list, up a level, or down a level under A2, but not
        ' down the list.
        Assert.Equal("1011", Moves(view))
        view.CMI_UpList.PerformClick()
        Assert.Equal("A(A1(A1a),B,A2)", Titles(view.NoteList.Nodes))
        Assert.Equal("1111", Moves(view))
        ' Tool 5 moves B down the list, past A2 again.
        Tool(view, 5)
        Assert.Equal("A(A1(A1a),A2,B)", Titles(view.NoteList.Nodes))
        view.CMI_UpLevel.PerformClick()
        Assert.Equal("A(A1(A1a),A2),B", Titles(view.NoteList.Nodes))
    End Sub

    <Fact>
    Public Sub PropertiesSetDateTitleAndTheClickedIcon()
        Dim view = Start(Doc(Sample.Replace("icon=""0""", "icon=""30""")))
        view.NoteList.SelectedNode = view.NoteList.Nodes(0)
        ' The dialog is shown first for A, so a highlight exists before the second showing.
        Answer(Title("A"))
        view.CMI_Properties.PerformClick()
        ' The same dialog again, for a note whose icon is out of view: the old highlight is gone.
        Dim note As TreeNode = view.NoteList.Nodes(0).Nodes(0)
        view.NoteList.SelectedNode = note
        Dim highlighted As Boolean
        Dim stale As Boolean
        Answer(Sub(f)
                   Dim props As Properties = f
                   stale = props.Hilighter.Visible
                   props.Btn_Date.PerformClick()
                   ' Scrolled to 20, the third picture box stands for icon 20 plus 3, which gives
                   ' ImageIndex 23.
                   props.Scroll_Icons.Value = 20
                   ' Picture boxes have no PerformClick, so reflection invokes the protected
                   ' OnClick.
                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(props.PB_Icon3, {EventArgs.Empty})
                   highlighted = props.Hilighter.Visible AndAlso props.Hilighter.Left = props.PB_Icon3.Left - 2
                   props.Btn_Okay.PerformClick()
               End Sub)
        view.CMI_Properties.PerformClick()
        Assert.False(stale)
        Assert.True(highlighted)
        ' Btn_Date titled the note with the current date and time, which is parsed back here.
        Assert.InRange(Date.Parse(note.Text), Now.AddMinutes(-1), Now)
        Assert.Equal(23, note.ImageIndex)
    End Sub

    <Fact>
    Public Sub SelectingANoteShowsItsTextAndEditsAreKept()
        Dim view = Start(Doc())
        view.NoteList.SelectedNode = view.NoteList.Nodes(1)
        ' The preview shows the content whose uid matches the selected note: 4 for B, 1 for A.
        Assert.Equal("beta", view.NotePreview.Text)
        view.NoteList.SelectedNode = view.NoteList.Nodes(0)
        Assert.Equal("alpha", view.NotePreview.Text)
        Assert.False(Modified(view))
        view.NotePreview.AppendText(" one")
        view.NotePreview.AppendText(" two")
        view.NoteList.SelectedNode = view.NoteList.Nodes(1)
        view.NoteList.SelectedNode = view.NoteList.Nodes(0)
        ' Edits survive moving the selection away and back, and they mark the document modified,
        ' while selecting alone does not.
        Assert.Equal("alpha one two", view.NotePreview.Text)
        Assert.True(Modified(view))
    End Sub

    <Fact>
    Public Sub IconsAndCheckboxesAreShownAsSetAndSavedInTheDocument()
        ' The file turns icons on and checkboxes off, so clicking each option inverts it.
        Dim name As String = Doc(Sample.Replace("checkboxes=""Yes""", "checkboxes=""No"""))
        Dim view = Start(name)
        Assert.False(view.NoteList.CheckBoxes)
        view.Opt_ShowIcons.PerformClick()
        view.Opt_ShowChecks.PerformClick()
        Assert.Null(view.NoteList.ImageList)
        Assert.True(view.NoteList.CheckBoxes)
        view.MMI_Save.PerformClick()
        view = Start(name)
        Assert.Null(view.NoteList.ImageList)
        Assert.True(view.NoteList.CheckBoxes AndAlso view.Opt_ShowChecks.Checked)
        Assert.False(Modified(view))
        ' Checking a note marks the freshly opened document modified.
        view.NoteList.Nodes(1).Checked = True
        Assert.True(Modified(view))
    End Sub

End Class
