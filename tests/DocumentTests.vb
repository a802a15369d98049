''' <summary>
''' Drives the main window through open, new, save, save-as and close, checking which dialogs each
''' step raises and what reaches disk. Start shows a window with the given arguments, and Doc writes
''' each document to a fresh temporary folder. Answer queues replies for the next modal dialogs,
''' clears Said, and records each answered dialog's message or title in order. Modified tells
''' whether the document is modified by cancelling an Open.
''' </summary>
Public Class DocumentTests
    Inherits ProgramTest

    <Fact>
    Public Sub FileArgumentIsOpenedAtStart()
        Dim view = Start(Doc())
        ' Sample nests A1a under A1 under A, with A2 after A1 and B at the top level.
        Assert.Equal("A(A1(A1a),A2),B", Titles(view.NoteList.Nodes))
    End Sub

    <Fact>
    Public Sub LaunchActionOpensLastFileOrNothingOrTheOpenDialog()
        Dim name As String = Doc()
        ' Each WritePrefs call rewrites the whole preferences file, so every Start below sees only
        ' the launch action and last file just written.
        WritePrefs("OnLaunchAction", "OpenLast", "LastFile", name)
        Assert.Equal("A(A1(A1a),A2),B", Titles(Start().NoteList.Nodes))
        WritePrefs("OnLaunchAction", "EmptyFile", "LastFile", name)
        ' EmptyFile ignores the stored last file and starts with no notes.
        Assert.Equal(0, Start().NoteList.Nodes.Count)
        WritePrefs("OnLaunchAction", "OpenFile", "LastFile", name)
        Answer(Choose(Doc("<NoterrificDocument version=""0.5""><NoteList><Note name=""C"" uid=""1"" /></NoteList></NoterrificDocument>")))
        Assert.Equal("C", Titles(Start().NoteList.Nodes))
        ' The open dialog is the only dialog shown, so Said holds just its title.
        Assert.Equal({"Open"}, Said)
    End Sub

    <Fact>
    Public Sub NewFileAsksToSaveAModifiedDocument()
        Dim view = Start(Doc())
        ' Toggling icons marks the opened document modified, so New asks to save first.
        view.Opt_ShowIcons.PerformClick()
        Answer(Press(DialogResult.Cancel))
        view.MMI_New.PerformClick()
        Assert.Equal({"Save changes to current document first?"}, Said)
        Assert.Equal(2, view.NoteList.Nodes.Count)
        ' No discards the change and clears the tree without any save dialog.
        Answer(Press(DialogResult.No))
        view.MMI_New.PerformClick()
        Assert.Equal(0, view.NoteList.Nodes.Count)
        ' Yes, then a cancelled Save As of a never-saved document, keeps it.
        Answer(Title("C"))
        Tool(view, 1)
        Answer(Press(DialogResult.Yes), Press(DialogResult.Cancel))
        view.MMI_New.PerformClick()
        Assert.Equal({"Save changes to current document first?", "Save As"}, Said)
        Assert.Equal(1, view.NoteList.Nodes.Count)
    End Sub

    <Fact>
    Public Sub OpenFileLoadsNotesWithTheirStateAndReportsBadFiles()
        Dim view = Start()
        Answer(Choose(Doc()))
        view.MMI_Open.PerformClick()
        Dim a As TreeNode = view.NoteList.Nodes(0)
        Assert.Equal("A(A1(A1a),A2),B", Titles(view.NoteList.Nodes))
        ' A carries icon 5 and is checked and expanded; A1 carries icon 0 and is unchecked and
        ' collapsed.
        Assert.Equal({5, 0}, {a.ImageIndex, a.Nodes(0).ImageIndex})
        Assert.Equal({True, False}, {a.Checked, a.Nodes(0).Checked})
        Assert.Equal({True, False}, {a.IsExpanded, a.Nodes(0).IsExpanded})
        ' Said(0) is the open dialog's title and Said(1) the error message dismissed by OK; a root
        ' element other than NoterrificDocument fails parsing.
        Answer(Choose(Doc("<Other />")), Press(DialogResult.OK))
        view.MMI_Open.PerformClick()
        Assert.Equal("There were problems parsing the file.", Said(1))
        ' Only the version attribute differs from Sample, yet the file is refused.
        Answer(Choose(Doc(Sample.Replace("0.5", "0.4"))), Press(DialogResult.OK))
        view.MMI_Open.PerformClick()
        Assert.Equal("The file was made with an incompatible version of Noterrific.", Said(1))
        ' The rejected file is not the document's: Save asks for a name.
        Answer(Press(DialogResult.Cancel))
        view.MMI_Save.PerformClick()
        Assert.Equal({"Save As"}, Said)
        ' A damaged file is reported too, and later changes mark the document modified again.
        Answer(Choose(Doc(Sample.Remove(100))), Press(DialogResult.OK))
        view.MMI_Open.PerformClick()
        Assert.Equal("There were problems parsing the file.", Said(1))
        view.Opt_ShowChecks.PerformClick()
        Assert.True(Modified(view))
        ' Yes, then a cancelled Save As, opens nothing.
        Answer(Press(DialogResult.Yes), Press(DialogResult.Cancel), Choose(Doc()))
        view.MMI_Open.PerformClick()
        Assert.Equal({"Save changes to current document first?", "Save As"}, Said)
    End Sub

    <Fact>
    Public Sub SaveKeepsUnchangedTextsAndWritesEditedOnes()
        Dim name As String = Doc()
        Dim view = Start(name)
        ' B has uid 4 and the text beta; Tool 0 saves to the file given at start.
        view.NoteList.SelectedNode = view.NoteList.Nodes(1)
        view.NotePreview.Text = "gamma"
        Tool(view, 0)
        Dim saved As String = File.ReadAllText(name)
        ' A's text alpha is written back though unedited, while B's beta is replaced by gamma.
        Assert.Contains("<Content uid=""1"">alpha</Content>", saved)
        Assert.Contains("<Content uid=""4"">gamma</Content>", saved)
        Assert.DoesNotContain("beta", saved)
        Assert.False(Modified(view))
    End Sub

    <Fact>
    Public Sub SaveOfANeverSavedDocumentAsksForAName()
        Dim view = Start()
        Dim name As String = Path.ChangeExtension(Doc(), ".new.ntn")
        ' Tool 1 opens Properties for a new note, answered by Title; the following Save shows Save
        ' As, answered by Choose, and Said collects both titles because Answer cleared it only
        ' once.
        Answer(Title("Fresh"), Choose(name))
        Tool(view, 1)
        view.MMI_Save.PerformClick()
        Assert.Equal({"Properties", "Save As"}, Said)
        ' Reopening the chosen file shows that the note was written there.
        Assert.Equal("Fresh", Titles(Start(name).NoteList.Nodes))
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheChosenFileAndLaterSavesGoThere()
        Dim view = Start(Doc())
        Dim name As String = Path.ChangeExtension(Doc(), ".copy.ntn")
        Answer(Choose(name))
        view.MMI_SaveAs.PerformClick()
        Assert.Contains("alpha", File.ReadAllText(name))
        view.NoteList.SelectedNode = view.NoteList.Nodes(0)
        view.NotePreview.Text = "delta"
        ' After Save As, Save writes to the copy rather than to the original file.
        view.MMI_Save.PerformClick()
        Assert.Contains(">delta<", File.ReadAllText(name))
    End Sub

    <Fact>
    Public Sub ClosingAsksToSaveAndStoresTheLastFile()
        ' Yes, then a cancelled Save As of a never-saved document, keeps the window open.
        Dim view = Start()
        view.Opt_ShowChecks.PerformClick()
        Answer(Press(DialogResult.Yes), Press(DialogResult.Cancel))
        ' Closing a modified document asks without the word first; Yes on a never-saved document
        ' opens Save As, and cancelling that keeps the window.
        view.MenuItem3.PerformClick()
        Assert.Equal({"Save changes to current document?", "Save As"}, Said)
        Assert.True(view.Visible)
        Dim name As String = Doc()
        view = Start(name)
        view.Opt_ShowChecks.PerformClick()
        Answer(Press(DialogResult.Cancel))
        view.MenuItem3.PerformClick()
        ' Cancel at the prompt also keeps the window open.
        Assert.Equal({"Save changes to current document?"}, Said)
        Assert.True(view.Visible)
        Answer(Press(DialogResult.No))
        view.MenuItem3.PerformClick()
        Assert.False(view.Visible)
        ' No closes without saving, and the opened path is stored under LastFile.
        Assert.Equal(name, New Prefs().GetVal("LastFile", ""))
    End Sub

    <Fact>
    Public Sub NewNotesAreNumberedOnFromTheSavedIndex()
        Dim name As String = Doc()
        Dim view = Start(name)
        Answer(Title("C"))
        Tool(view, 1)
        ' Sample's uidx is 7, so the first new note gets ID 8; after saving and reopening, the
        ' next gets 9, so the counter was saved with the document.
        Assert.Equal("8", CType(view.NoteList.SelectedNode, NoteTreeNode).ID)
        view.MMI_Save.PerformClick()
        view = Start(name)
        Answer(Title("D"))
        Tool(view, 1)
        Assert.Equal("9", CType(view.NoteList.SelectedNode, NoteTreeNode).ID)
    End Sub

End Class
