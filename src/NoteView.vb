Public Class NoteView

#Region "Declarations"

    Private prefswin As PrefWin
    Private propswin As Properties


    ' Constant system variables, just for temp storage.
    Private Const Sys_ProgramVersion As Double = 0.53
    ''' <summary>
    ''' This is the version written into saved files and the only one LoadFile accepts. It is
    ''' separate from the program version shown in About.
    ''' </summary>
    Private Const Sys_DocumentCompatible As Double = 0.5

    ' Flag for if the document has been modified 
    Private Modified As Boolean

    ' ArrayList to store all valid UID's
    Private UIDs As ArrayList

    ' Index used to generate new UID's
    Private uidIndex As Integer = 0

    ' HashTable for storing modifications to note content and uid
    Private modNoteContent As Hashtable

    ' The Preferences Class, for abstracting preferences from here
    Private prefHandler As Prefs

    ' The current openfile name, null if there is none
    Private fileName As String

    ' A temporary variable that is set to true when the 
    ' checkboxes on nodes are changed automatically so
    ' that the document is not considered modified
    Private ignoreChange As Boolean

    Private checks As Boolean
    Private icons As Boolean

    ' The file arguments from Main, without the program path
    Public Property CommandLineArgs As String()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Create the preferences and properties windows
        prefswin = New PrefWin()
        prefswin.MainWindow = Me
        propswin = New Properties()

    End Sub

#End Region

#Region "File: Load, Save, Open, New"

    Private Sub NoteView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the preferences handler
        prefHandler = New Prefs()

        ' Set the position sizes of the window from prefrence settings
        Me.Top = Convert.ToInt32(prefHandler.GetVal("WindowTop", "100"))
        ' A stored value that is not numeric makes Convert.ToInt32 throw during Load.
        Me.Left = Convert.ToInt32(prefHandler.GetVal("WindowLeft", "100"))
        Me.Width = Convert.ToInt32(prefHandler.GetVal("WindowWidth", "608"))
        Me.Height = Convert.ToInt32(prefHandler.GetVal("WindowHeight", "484"))

        ' Set the Splitters Split position
        Splitter1.SplitPosition = Convert.ToInt32(prefHandler.GetVal("SplitPosition", "168"))

        ' Get stuff from preferences used here that in instance data of objects
        ActOnPrefSettings()

        ' Setup the toolbar image list and images
        ToolBar.ImageList = (New IconImageList()).GetToolbarImageList()
        ' These are indices into the toolbar image list, one per button in AddRange order.
        TB_Save.ImageIndex = 0
        TB_NewSibling.ImageIndex = 1
        TB_NewChild.ImageIndex = 2
        TB_Prop.ImageIndex = 3
        TB_UpList.ImageIndex = 4
        TB_DownList.ImageIndex = 5
        TB_UpLevel.ImageIndex = 6
        TB_DownLevel.ImageIndex = 7
    
        ' Initialize the system variables
        Modified = False
        UIDs = New ArrayList()
        modNoteContent = New Hashtable()
        fileName = ""
        ' ignoreChange is not yet False-initialised here, and these setters mark the document
        ' modified. That is why Modified is reset at the end of Load.
        Me.DocCheckboxes = False
        Me.DocIcons = True
        ignoreChange = False
        ' Start as an empty document does, with the note buttons of the toolbar disabled
        NewFile()

        ' Handle the command line arguments, if any
        Dim args As String() = CommandLineArgs
        ' args holds no program path, so a length of 1 means exactly one file argument. Any other
        ' count falls back to the launch preference.
        If args.Length = 1 Then
            ' Load that file, but check that it's ok first
            Dim tname As String = args(0)
            If System.IO.File.Exists(tname) Then
                fileName = tname
                OpenFile(fileName)
            Else
                fileName = ""
            End If
        Else

            ' Check for what to do on start - open the file last opened automatically, 
            ' or bring up the open file dialog
            If prefHandler.GetVal("OnLaunchAction", "OpenLast") = "OpenLast" Then

                ' Start with a new file, and open it iff it exists, otherwise start new
                fileName = prefHandler.GetVal("LastFile", "")
                If Not (fileName = "") And System.IO.File.Exists(fileName) Then
                    OpenFile(fileName)
                Else
                    fileName = ""
                End If

            ElseIf prefHandler.GetVal("OnLaunchAction", "OpenLast") = "OpenFile" Then

                ' Any OnLaunchAction value other than "OpenLast" or "OpenFile" starts with an
                ' empty document.
                OpenFile()

            End If

        End If

        ' Reset the modifed flag
        Modified = False

    End Sub

    Public Sub NoteView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim result As MsgBoxResult
        Dim keepGoingFlag As Boolean = True ' If false, don't exit!

        ' Hook into the closing event
        If Modified Then
            result = MsgBox("Save changes to current document?", MsgBoxStyle.YesNoCancel)
            If result = MsgBoxResult.Yes Then
                SaveFile()
                ' A cancelled Save As leaves the document modified, and the window open
                keepGoingFlag = Not Modified
            ElseIf result = MsgBoxResult.Cancel Then
                keepGoingFlag = False
            End If
        End If

        If Not keepGoingFlag Then
            ' Raise the cancel flag
            e.Cancel = True

        Else

            ' Write the file name to the preferences
            prefHandler.SetVal("LastFile", fileName)
            prefHandler.SetVal("WindowTop", Me.Top.ToString())
            prefHandler.SetVal("WindowLeft", Me.Left.ToString())
            prefHandler.SetVal("WindowWidth", Me.Width.ToString())
            prefHandler.SetVal("WindowHeight", Me.Height.ToString())
            prefHandler.SetVal("SplitPosition", Splitter1.SplitPosition.ToString())

            ' Write the prefs file
            prefHandler.WritePrefs()
        End If

    End Sub

    ' Write a node in a NoteList with its attributes, and recursive
    Private Sub WriteRecursiveNode(ByRef xw As System.Xml.XmlWriter, ByRef ntn As NoteTreeNode)

        Dim curnode As NoteTreeNode

        ' Write the node
        xw.WriteStartElement("Note")

        ' Write its attributes - icon, name, uid, checked, expanded
        xw.WriteAttributeString("icon", ntn.ImageIndex.ToString())
        xw.WriteAttributeString("name", ntn.Text)
        xw.WriteAttributeString("uid", ntn.ID)
        If ntn.Checked Then
            xw.WriteAttributeString("checked", "Yes")
        Else
            xw.WriteAttributeString("checked", "No")
        End If
        If ntn.IsExpanded Then
            xw.WriteAttributeString("expanded", "Yes")
        Else
            xw.WriteAttributeString("expanded", "No")
        End If

        ' Recursive impelentation
        Dim e As System.Collections.IEnumerator = ntn.Nodes.GetEnumerator()
        While e.MoveNext()
            curnode = e.Current
            ' Children are written inside their parent's element, depth first. LoadFile rebuilds
            ' the nesting purely from element depth.
            WriteRecursiveNode(xw, curnode)
        End While

        ' Complete the node
        xw.WriteEndElement()

    End Sub

    ' Given a filename, save that file
    Private Sub SaveFile(ByVal saveName As String)

        Dim e As System.Collections.IEnumerator
        ' Write to a separate file first. The old file at fileName is still read below to copy
        ' unchanged note content, so it must not be overwritten until the new one is complete.
        Dim tempName As String = saveName + ".tmp"

        ' Create and set formatting properties for the xmlwriter
        Dim xw As New System.Xml.XmlTextWriter(tempName, Nothing)
        xw.Formatting = System.Xml.Formatting.Indented
        xw.IndentChar = ChrW(9)
        xw.Indentation = 1

        ' Write the noterrific tags, and meta-information
        xw.WriteStartElement("NoterrificDocument")
        xw.WriteAttributeString("version", Sys_DocumentCompatible.ToString())
        If checks Then
            xw.WriteAttributeString("checkboxes", "Yes")
        Else
            xw.WriteAttributeString("checkboxes", "No")
        End If
        If icons Then
            xw.WriteAttributeString("icons", "Yes")
        Else
            xw.WriteAttributeString("icons", "No")
        End If
        xw.WriteAttributeString("uidx", uidIndex.ToString())

        ' Write the note tree
        xw.WriteStartElement("NoteList")
        e = NoteList.Nodes.GetEnumerator()
        While e.MoveNext()
            WriteRecursiveNode(xw, e.Current)
        End While
        xw.WriteEndElement()

        ' Write the notes
        xw.WriteStartElement("NoteContent")

        ' First, read in the notes in the orignal file and write them out again if not modified
        If Not IsNothing(fileName) AndAlso Not fileName = "" AndAlso System.IO.File.Exists(fileName) Then
            ' This reads the previous file, not saveName; fileName is switched only after the
            ' move. Content whose uid is not in UIDs is not copied.
            Dim reader As New System.Xml.XmlTextReader(fileName)
            reader.XmlResolver = Nothing
            Dim uid As String
            While reader.Read
                If reader.NodeType = Xml.XmlNodeType.Element Then
                    If reader.LocalName = "Content" Then
                        uid = reader.GetAttribute("uid")
                        If UIDs.Contains(uid) Then
                            xw.WriteStartElement("Content")
                            xw.WriteAttributeString("uid", uid)
                            ' An edited note takes its pending text instead of the file's. The
                            ' entry is removed so the loop below writes only notes that never
                            ' appeared in the old file.
                            If Not modNoteContent.ContainsKey(uid) Then
                                xw.WriteString(reader.ReadString())
                            Else
                                xw.WriteString(CStr(modNoteContent(uid)))
                                modNoteContent.Remove(uid)
                            End If
                            xw.WriteEndElement()
                        End If
                    End If
                End If
            End While
            reader.Close()
        End If

        ' Write all modified and new (i.e. ones not in the file) notes to the file
        Dim newnote As String
        For Each newnote In modNoteContent.Keys
            xw.WriteStartElement("Content")
            xw.WriteAttributeString("uid", newnote)
            xw.WriteString(CStr(modNoteContent(newnote)))
            xw.WriteEndElement()
        Next

        ' Complete the xmlwriting of notecontent and doc
        xw.WriteEndElement()
        xw.WriteEndElement()

        ' Flush and flose 
        xw.Flush()
        xw.Close()

        ' Delete the target file now if it exists, because a Move will fail if it is already there
        If System.IO.File.Exists(saveName) Then
            System.IO.File.Delete(saveName)
        End If

        ' Set the current filename name, and move the tmp file on top of the save file
        fileName = saveName
        ' Delete-then-move leaves a short gap in which only the .tmp file exists. From here on
        ' fileName points at the new file.
        System.IO.File.Move(tempName, fileName)

        ' Reset the content modification data holder
        modNoteContent = New Hashtable()

        ' Reset the modified flag
        Modified = False

    End Sub

    ' The filename is given when called from a SaveAs operation, and just save a file
    ' Otherwise, the current filename is used to perform a save
    Private Sub SaveFile()
        ' An empty fileName means the document has never been saved. If the Save As dialog is
        ' cancelled, nothing is written and Modified stays set.
        If fileName <> "" Then
            ' just save
            SaveFile(fileName)
        Else
            ' do a save as
            SaveAs()
        End If
    End Sub

    ' Show the SaveAs dialog, and personally do everything except save the file
    ' Which is all then handled in SaveFile(filename)
    Private Sub SaveAs()

        Dim result As System.Windows.Forms.DialogResult
        D_SaveFile.FileName = fileName
        result = D_SaveFile.ShowDialog()
        If result = DialogResult.OK Then
            SaveFile(D_SaveFile.FileName)
        End If

    End Sub

    ' Open a file and check for errors before loading
    Private Sub OpenFile(ByVal fname As String)

        ' Load the file
        Dim result As Integer = LoadFile(fname)

        If result > 0 Then

            ' The rejected file is not the document's, so the next Save asks for a name
            fileName = ""
            If result = 1 Then
                MsgBox("There were problems parsing the file.")
            ElseIf result = 2 Then
                MsgBox("The file was made with an incompatible version of Noterrific.")
            End If

        End If

    End Sub

    Private Sub OpenFile()

        Dim result As MsgBoxResult
        Dim keepGoingFlag As Boolean = True

        If Modified Then
            result = MsgBox("Save changes to current document first?", MsgBoxStyle.YesNoCancel)
            If result = MsgBoxResult.Yes Then
                SaveFile()
                ' A cancelled Save As leaves the document modified, and it is kept
                keepGoingFlag = Not Modified
            ElseIf result = MsgBoxResult.Cancel Then
                keepGoingFlag = False
            End If
        End If

        ' AndAlso keeps the open dialog from appearing after Cancel.
        If keepGoingFlag AndAlso D_OpenFile.ShowDialog() = DialogResult.OK Then

            ' fileName is set before loading. NewFile inside LoadFile does not clear it, and
            ' ReadNoteFromFile reads content from it.
            fileName = D_OpenFile.FileName

            ' Load the file
            OpenFile(fileName)

        End If

    End Sub

    Private Sub MMI_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMI_Open.Click
        OpenFile()
    End Sub

    ' Given an XMLTextReader positioned at a note object, extract the
    ' data into a note and return it
    Private Function ExtractNoteTreeNode(ByRef xr As System.Xml.XmlTextReader) As NoteTreeNode

        ' Returns Nothing when uid or name is missing, and in that case the UID is not added to UIDs.
        Dim idAttr, nameAttr, iconAttr, checkedAttr, expandedAttr As String
        Dim newnote As NoteTreeNode

        ' Extract the attributes
        idAttr = xr.GetAttribute("uid")
        nameAttr = xr.GetAttribute("name")
        iconAttr = xr.GetAttribute("icon")
        checkedAttr = xr.GetAttribute("checked")
        expandedAttr = xr.GetAttribute("expanded")

        ' Set the data for each property that is obtained
        If Not IsNothing(idAttr) And Not IsNothing(nameAttr) Then
            newnote = New NoteTreeNode(nameAttr, idAttr, Me)
            If Not IsNothing(iconAttr) Then
                ' A non-numeric icon attribute makes Convert.ToInt16 throw instead of returning
                ' Nothing.
                newnote.ImageIndex = Convert.ToInt16(iconAttr)
                newnote.SelectedImageIndex = newnote.ImageIndex
            End If
            If Not IsNothing(checkedAttr) Then
                If (checkedAttr = "Yes") Then
                    newnote.CheckMe = True
                Else
                    newnote.CheckMe = False
                End If
            End If
            If Not IsNothing(expandedAttr) Then
                If (expandedAttr = "Yes") Then
                    newnote.ExpandMe = True
                Else
                    newnote.ExpandMe = False
                End If
            End If
        Else
            ' Quit extraction; the file is corrupt
            GoTo Quit
        End If

        ' Add this UID to the list of UIDs
        UIDs.Add(idAttr)

        ' Return the note, or Nothing if the file is corrupt
Quit:   Return newnote

    End Function

    ' Open a file for viewing/editing
    Private Function LoadFile(ByVal fname As String) As Integer

        ' Must be set before NewFile and the DocCheckboxes/DocIcons setters below; otherwise those
        ' setters and the check/expand handlers would mark the freshly loaded document as
        ' modified.
        ignoreChange = True ' Meaning ignore document modification due to this change
        Dim result As Integer = 0

        Dim foundRoot As Boolean = False ' Whether a noterrific document element has been found
        ' LoadFile builds only the tree. Note text stays in the file at fileName and is read on
        ' demand by ReadNoteFromFile and copied forward by SaveFile, so that file must remain in
        ' place while the document is open.
        Dim trace As Integer = 0 ' Depth of the notes beneath the NoteList, 0 = NoteList not found yet
        Dim tracedepth As Integer = 0 ' Tracing depth in document
        Dim newnote, lastnote As NoteTreeNode
        Dim depth As Integer

        ' Start with a new file
        Me.NewFile()

        ' Load fname
        If System.IO.File.Exists(fname) Then

            ' Create a new XmlTextReader that will read the file as xml
            Dim xr As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(fname)
            xr.XmlResolver = Nothing

            Dim flagRead As Boolean = True
            Try
                While xr.Read() And flagRead
                    If Not foundRoot Then ' Opening - has not found a noterrific document element yet
                        ' Look for the root node
                        If xr.NodeType = Xml.XmlNodeType.Element Then
                            If xr.LocalName = "NoterrificDocument" Then

                                ' Version check - is the version ok, or backwards compatible?
                                Dim verstring As String = xr.GetAttribute("version")
                                If Not IsNothing(verstring) Then
                                    ' Only an exact match with Sys_DocumentCompatible is accepted. A
                                    ' root without a version attribute is not accepted, and the load
                                    ' ends with result 1.
                                    If Convert.ToDouble(verstring) = Sys_DocumentCompatible Then
                                        foundRoot = True
                                    Else
                                        flagRead = False
                                        result = 2
                                    End If
                                End If

                                ' Toggle the checkboxes setting
                                Dim testdata As String
                                testdata = xr.GetAttribute("checkboxes")
                                If Not IsNothing(testdata) Then
                                    If testdata = "Yes" Then
                                        DocCheckboxes = True
                                    Else
                                        DocCheckboxes = False
                                    End If
                                End If

                                ' Toggle the icons setting
                                testdata = xr.GetAttribute("icons")
                                If Not IsNothing(testdata) Then
                                    If testdata = "Yes" Then
                                        DocIcons = True
                                    Else
                                        DocIcons = False
                                    End If
                                End If

                                ' Set the UID index which counts the note creations
                                testdata = xr.GetAttribute("uidx")
                                If Not IsNothing(testdata) Then
                                    uidIndex = Convert.ToInt32(testdata)
                                End If

                            End If
                        End If
                    ElseIf trace = 0 Then
                        ' In the DocumentRoot element - looking for NoteList
                        If xr.NodeType = Xml.XmlNodeType.Element Then
                            If xr.LocalName = "NoteList" Then
                                ' trace is the depth of top-level notes. With NoterrificDocument at
                                ' depth 0 and NoteList at depth 1, trace is 2. Anything read later at
                                ' a smaller depth, such as the NoteList end tag, stops the loop, so
                                ' NoteContent is never parsed here.
                                trace = xr.Depth + 1 ' trace will remain this fixed number
                            End If
                        End If
                    ElseIf xr.Depth < trace Then
                        ' Don't continue reading if invalid depth
                        flagRead = False
                    Else
                        ' In the NoteList element at depth trace - reading each note now
                        NoteList.BeginUpdate() ' We are in NoteList, so do the treeview update
                        ' hack of adding the node directly is telling the treeview to redraw
                        ' each node in the treeview, which causes overhead, when that is not 
                        ' needed for every single node - the node structure needs to be set
                        ' first, and then the treeview updated

                        If xr.NodeType = Xml.XmlNodeType.Element Then ' We are in an element
                            If xr.LocalName = "Note" Then ' only accept note nodes

                                ' handle root node specially - it has nothing to add to
                                If xr.Depth = trace Then
                                    ' A note at depth trace is top level and has no parent to attach
                                    ' to. tracedepth records the depth of lastnote for the parent walk
                                    ' below.
                                    lastnote = ExtractNoteTreeNode(xr)
                                    If Not IsNothing(lastnote) Then
                                        NoteList.Nodes.Add(lastnote)
                                        ' Checked is applied only after the node is in the tree. The
                                        ' AfterCheck this raises is ignored because ignoreChange is
                                        ' set.
                                        lastnote.Checked = lastnote.CheckMe
                                        tracedepth = xr.Depth
                                    Else
                                        ' The document is bogus
                                        flagRead = False
                                        result = 1
                                    End If
                                Else

                                    ' New note - get the appropriate parent for it
                                    Dim parentnote As NoteTreeNode = lastnote
                                    ' Walk up from the previous note to find the new note's parent. If
                                    ' the new note is one level deeper (a child), the loop runs zero
                                    ' times and the parent is lastnote. At the same depth it runs
                                    ' once. For example, with lastnote at depth 4 and the new note at
                                    ' depth 3, it runs twice and reaches lastnote's grandparent.
                                    For depth = tracedepth To xr.Depth Step -1
                                        parentnote = parentnote.Parent
                                    Next
                                    newnote = ExtractNoteTreeNode(xr)
                                    If Not IsNothing(newnote) Then
                                        parentnote.Nodes.Add(newnote)
                                        newnote.Checked = newnote.CheckMe
                                        ' A saved expanded state is applied only when a child is
                                        ' attached, so a note without children is never expanded here.
                                        If parentnote.ExpandMe And Not parentnote.IsExpanded Then
                                            parentnote.Expand()
                                        End If
                                        lastnote = newnote
                                        tracedepth = xr.Depth
                                    Else
                                        ' The document is bogus
                                        flagRead = False
                                        result = 1

                                    End If
                                End If

                            Else
                                ' The document is bogus
                                flagRead = False
                                result = 1
                            End If

                        End If
                        NoteList.EndUpdate()
                    End If
                End While
            Catch ex As System.Xml.XmlException
                ' A damaged or non-XML file is a parse problem
                result = 1
            End Try

            ' If the root was never found, and no other version was, there were problems reading the document
            If Not foundRoot AndAlso result = 0 Then
                result = 1
            End If

            ' Close'r up
            xr.Close()

        Else
            ' The file just doesn't exist...
            result = 1
        End If

        ' No longer ignoring changes
        ignoreChange = False

        ' 0 means loaded, 1 means unreadable or missing, and 2 means an incompatible version;
        ' OpenFile(fname) maps these to messages.
        Return result

    End Function

    Private Sub ShowProperties(ByVal node As NoteTreeNode)
        ' The document is marked modified whenever the dialog is opened, whether or not anything
        ' is changed in it.
        Me.Modified = True
        propswin.Populate(node)
        propswin.ShowDialog()
    End Sub

    Private Sub CMI_Properties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_Properties.Click

        ' Show the properties dialog for the selected node
        Dim ntnode As NoteTreeNode = CType(NoteList.SelectedNode, NoteTreeNode)
        If Not (IsNothing(ntnode)) Then
            ' Yes, there is a selected node
            ShowProperties(ntnode)
        End If

    End Sub

    Private Sub NoteMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoteMenu.Popup

        ' Handle showing/hiding context menu items that don't apply
        ' For example disable NewSibling if there are no notes
        Dim ntn As NoteTreeNode
        ntn = CType(NoteList.SelectedNode, NoteTreeNode)
        If Not IsNothing(ntn) And NoteList.Nodes.Count > 0 Then

            CMI_NewChild.Enabled = True
            CMI_Properties.Enabled = True
            CMI_DeleteNode.Enabled = True
            CMI_MoveNode.Enabled = True

            ' Set enabled status of move menu items
            CMI_UpList.Enabled = False
            CMI_DownList.Enabled = False
            CMI_UpLevel.Enabled = False
            CMI_DownLevel.Enabled = False
            ' These rules must match what the Move methods assume. Up List and Down Level need a
            ' previous sibling, Down List needs a next one, and Up Level needs a parent.
            If IsNothing(ntn.Parent) Then
                ' At root level
                If ntn.Index < NoteList.Nodes.Count - 1 Then
                    CMI_DownList.Enabled = True
                End If
                If ntn.Index > 0 Then
                    CMI_UpList.Enabled = True
                    CMI_DownLevel.Enabled = True
                End If
            Else
                ' Not at root level
                If ntn.Index < ntn.Parent.Nodes.Count - 1 Then
                    CMI_DownList.Enabled = True
                End If
                If ntn.Index > 0 Then
                    CMI_UpList.Enabled = True
                    CMI_DownLevel.Enabled = True
                End If
                CMI_UpLevel.Enabled = True
            End If

        Else
            ' Disable all menu items
            CMI_NewChild.Enabled = False
            CMI_Properties.Enabled = False
            CMI_DeleteNode.Enabled = False
            CMI_MoveNode.Enabled = False
            CMI_UpList.Enabled = False
            CMI_DownList.Enabled = False
            CMI_UpLevel.Enabled = False
            CMI_DownLevel.Enabled = False
        End If

    End Sub

    ' Handle changes to the NoteList
    Private Sub NoteList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NoteList.AfterSelect

        Dim ntn As NoteTreeNode
        ntn = CType(NoteList.SelectedNode, NoteTreeNode)

        ' If there is a selected node, enable the toolbar buttons, 
        ' show the note preview, and show stuff
        
        ' Handle showing/hiding menu items that don't apply
        If Not IsNothing(ntn) And NoteList.Nodes.Count > 0 Then

            ' Enable the note preview textbox and set the text
            NotePreview.ReadOnly = False
            ' ignoreChange keeps this programmatic text load from being recorded as an edit by
            ' NotePreview_TextChanged.
            ignoreChange = True
            NotePreview.Text = ntn.Note
            ignoreChange = False

            ' Enable the toolbar
            TB_NewChild.Enabled = True
            TB_Prop.Enabled = True

            TB_UpList.Enabled = False
            TB_DownList.Enabled = False
            TB_UpLevel.Enabled = False
            TB_DownLevel.Enabled = False
            If IsNothing(ntn.Parent) Then
                ' At root level
                If ntn.Index < NoteList.Nodes.Count - 1 Then
                    TB_DownList.Enabled = True
                End If
                If ntn.Index > 0 Then
                    TB_UpList.Enabled = True
                    TB_DownLevel.Enabled = True
                End If
            Else
                ' Not at root level
                If ntn.Index < ntn.Parent.Nodes.Count - 1 Then
                    TB_DownList.Enabled = True
                End If
                If ntn.Index > 0 Then
                    TB_UpList.Enabled = True
                    TB_DownLevel.Enabled = True
                End If
                TB_UpLevel.Enabled = True
            End If

        Else
            ' Reset and disable the Preview textbox
            NotePreview.Text = ""
            NotePreview.ReadOnly = True

            ' Disable the toolbar
            TB_NewChild.Enabled = False
            TB_Prop.Enabled = False
            TB_UpList.Enabled = False
            TB_DownList.Enabled = False
            TB_UpLevel.Enabled = False
            TB_DownLevel.Enabled = False
        End If

    End Sub

    Private Sub NotePreview_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotePreview.TextChanged

        ' Set the modificaitons to the note and the modified flag iff this 
        ' change was not inflicted by code when changing the selected change
        If Not ignoreChange Then
            Dim ntn As NoteTreeNode = CType(NoteList.SelectedNode, NoteTreeNode)
            If Not IsNothing(ntn) Then
                ' Record the modification
                Dim uid As String = ntn.ID
                ' Pending edits are keyed by uid and replace the file's text at the next save.
                ' GetNoteContent prefers them over the file.
                If Not modNoteContent.ContainsKey(uid) Then
                    modNoteContent.Add(uid, NotePreview.Text)
                Else
                    modNoteContent.Item(uid) = NotePreview.Text
                End If

                Modified = True
            End If
        End If

    End Sub

#End Region

#Region "NoteTree Implementations"

    ' Generate a new UID
    Private Function GenerateUID() As String

        ' Keep looking for a uid until one is found that is not used
        Dim newUID As Integer = 1

        ' Skip those already looked at by looking at the index first
        If uidIndex > 0 Then
            ' With a known index, the next number is taken directly without checking UIDs. For
            ' example, uidIndex 7 gives "8" and uidIndex becomes 8.
            newUID = uidIndex + 1
            GoTo Found
        Else
            GoTo Validate
        End If

' Only reached when uidIndex is 0: count up from 1 past every UID already listed. For example,
' with "1" and "2" present, the result is "3".
Again:  newUID = newUID + 1

Validate:
        ' Keep looping until a newUID is found
        If UIDs.Contains(newUID.ToString) Then
            GoTo Again
        End If

Found:
        ' When the newUID is found, add it to the list of UIDs
        UIDs.Add(newUID.ToString)
        uidIndex = newUID

        ' The Integer is converted to String by the function's return type. uidIndex is saved as
        ' the "uidx" attribute so numbering continues after a reload.
        Return newUID

    End Function

    ' Create a new sibling note to the currently selected note
    Private Sub CreateNewSibling()

        ' Create a new default note with a new UID
        Dim newntn As NoteTreeNode
        newntn = New NoteTreeNode("Untitled note", GenerateUID(), Me)

        ' Add it to the list
        Dim currNode As NoteTreeNode
        currNode = CType(NoteList.SelectedNode, NoteTreeNode)

        ' First, if there is no current Note, just add it at the root
        If IsNothing(currNode) Then
            NoteList.Nodes.Add(newntn)
        Else
            If IsNothing(currNode.Parent) Then
                ' The selected note is at root level, just insert the node
                NoteList.Nodes.Insert(NoteList.Nodes.IndexOf(currNode) + 1, newntn)
            Else
                ' The selected note is a child node, so parent is available
                currNode.Parent.Nodes.Insert(currNode.Parent.Nodes.IndexOf(currNode) + 1, newntn)
            End If
        End If

        ' Select this node in the TreeView
        NoteList.SelectedNode = newntn

        ' Show the properties dialog
        Modified = True
        ShowProperties(newntn)

    End Sub

    Private Sub CMI_NewSibling_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_NewSibling.Click
        CreateNewSibling()
    End Sub

    ' Create a new child note to the currently selected note
    Private Sub CreateNewChild()

        ' Create a new default note with a new UID
        Dim newntn As NoteTreeNode = New NoteTreeNode("Untitled note", GenerateUID(), Me)

        ' Add it to the list of all selected note
        Dim currNode As NoteTreeNode = CType(NoteList.SelectedNode, NoteTreeNode)

        If Not IsNothing(currNode) Then
            currNode.Nodes.Add(newntn)
            currNode.Expand()

            ' Select this node in the TreeView
            NoteList.SelectedNode = newntn

            ' Show the properties dialog
            Modified = True
            ShowProperties(newntn)
        End If

    End Sub

    Private Sub CMI_NewChild_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_NewChild.Click
        CreateNewChild()
    End Sub

    Private Sub DeleteNode()

        Dim result As MsgBoxResult = MsgBox("Are you sure? All child notes will also be deleted", MsgBoxStyle.YesNo)

        If result = MsgBoxResult.Yes Then

            ' Delete the note
            Dim ntn As NoteTreeNode = CType(NoteList.SelectedNode, NoteTreeNode)
            If Not IsNothing(ntn) Then
                ntn.Remove()
            End If

            ' Purge the modifications
            If modNoteContent.ContainsKey(ntn.ID) Then
                modNoteContent.Remove(ntn.ID)
            End If

            ' Unselect and reset the note preview, and disable toolbar buttons
            NoteList.SelectedNode = Nothing
            ' The selection was cleared just above, so the TextChanged this raises finds no
            ' selected note and records nothing.
            NotePreview.Text = ""
            NotePreview.ReadOnly = True
            TB_NewChild.Enabled = False
            TB_Prop.Enabled = False
            TB_UpList.Enabled = False
            TB_DownList.Enabled = False
            TB_UpLevel.Enabled = False
            TB_DownLevel.Enabled = False

            ' Set the modified flag
            Modified = True
        End If

    End Sub

    Private Sub CMI_DeleteNode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_DeleteNode.Click
        DeleteNode()
    End Sub

#End Region

#Region "Implementations: About/Settings"

    Private Sub MMI_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMI_Save.Click
        SaveFile()
    End Sub

    Private Sub MMI_About_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMI_About.Click
        MsgBox("Noterrific v" & Sys_ProgramVersion & vbCrLf & _
            "Copyright (C) 2004 Alex Sample", MsgBoxStyle.OkOnly, "About Noterrific")
    End Sub

#End Region

#Region "Document Level Implementations"

    ' Create a new file, clear out the NoteList and Preview
    Public Sub NewFile()

        ' Clear the NoteList
        NoteList.SelectedNode = Nothing
        ' The selection is cleared before the tree and preview are emptied, so TextChanged cannot
        ' record an empty text against a note that is being discarded.
        NoteList.Nodes.Clear()

        ' Clear the preview
        NotePreview.Text = ""
        NotePreview.ReadOnly = True

        ' Disable toolbar
        TB_NewChild.Enabled = False
        TB_Prop.Enabled = False
        TB_UpList.Enabled = False
        TB_DownList.Enabled = False
        TB_UpLevel.Enabled = False
        TB_DownLevel.Enabled = False

        ' Reset UID's
        UIDs = New ArrayList()

        ' Reset Modification Hashtable
        modNoteContent = New Hashtable()

        ' Reset checkbox and icon settings
        Me.DocCheckboxes = False
        Me.DocIcons = True

        ' Not modified anymore
        Modified = False

    End Sub

    Private Sub MMI_New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMI_New.Click
        Dim result As MsgBoxResult
        Dim keepGoingFlag As Boolean = True

        If Modified Then
            result = MsgBox("Save changes to current document first?", MsgBoxStyle.YesNoCancel)
            If result = MsgBoxResult.Yes Then
                SaveFile()
                ' A cancelled Save As leaves the document modified, and it is kept
                keepGoingFlag = Not Modified
            ElseIf result = MsgBoxResult.Cancel Then
                keepGoingFlag = False
            End If
        End If

        If keepGoingFlag Then
            ' Clearing fileName makes the next Save ask for a name and stops ReadNoteFromFile from
            ' returning the previous file's text.
            fileName = ""
            NewFile()
        End If

    End Sub

    Private Sub CMI_UpList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_UpList.Click
        MoveNodeUpList()
    End Sub

    Private Sub CMI_DownList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_DownList.Click
        MoveNodeDownList()
    End Sub

    Private Sub CMI_UpLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_UpLevel.Click
        MoveNodeUpLevel()
    End Sub

    Private Sub CMI_DownLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMI_DownLevel.Click
        MoveNodeDownLevel()
    End Sub

    Private Sub MoveNodeUpList()
        Dim ntn As NoteTreeNode
        ntn = CType(NoteList.SelectedNode, NoteTreeNode)
        ' Check if selected node is at the lowest level, if so shift indexes instead
        If Not IsNothing(ntn) Then
            Dim oldIndex As Integer
            oldIndex = ntn.Index
            If IsNothing(ntn.Parent) Then
                ntn.Remove()
                ' The index is captured before Remove. For example, a note at index 2 is removed
                ' and reinserted at 1, just before its former previous sibling.
                NoteList.Nodes.Insert(oldIndex - 1, ntn)
            Else
                Dim parent As NoteTreeNode
                parent = CType(ntn.Parent, NoteTreeNode)
                ntn.Remove()
                parent.Nodes.Insert(oldIndex - 1, ntn)
            End If
            ' Reselecting raises AfterSelect, which recomputes which move buttons apply at the new
            ' position.
            NoteList.SelectedNode = ntn
        End If
        Modified = True
    End Sub

    Private Sub MoveNodeDownList()
        Dim ntn As NoteTreeNode
        ntn = CType(NoteList.SelectedNode, NoteTreeNode)
        ' Check if selected node is at the lowest level, if so shift indexes instead

        If Not IsNothing(ntn) Then
            Dim oldIndex As Integer
            oldIndex = ntn.Index
            If IsNothing(ntn.Parent) Then
                ntn.Remove()
                ' After Remove, the next sibling shifts down into the old index. For example, a
                ' note at 1 is removed, its next sibling moves to 1, and inserting at 2 places the
                ' note after it.
                NoteList.Nodes.Insert(oldIndex + 1, ntn)
            Else
                Dim parent As NoteTreeNode
                parent = CType(ntn.Parent, NoteTreeNode)
                ntn.Remove()
                parent.Nodes.Insert(oldIndex + 1, ntn)
            End If
            NoteList.SelectedNode = ntn
        End If
        Modified = True
    End Sub

    Private Sub MoveNodeUpLevel()
        Dim ntn As NoteTreeNode
        ntn = CType(NoteList.SelectedNode, NoteTreeNode)
        ' Check if selected node is at the lowest level, if so shift indexes instead
        If Not IsNothing(ntn) Then
            Dim parent As NoteTreeNode
            ' The parent must be read before Remove, because Parent is Nothing afterwards. It is
            ' assumed non-null; the menu and toolbar enable Up Level only for non-root notes.
            parent = CType(ntn.Parent, NoteTreeNode)
            ntn.Remove()
            If IsNothing(parent.Parent) Then
                ' Parent is at root level
                NoteList.Nodes.Insert(parent.Index + 1, ntn)
            Else
                ' Parent is not at root level
                parent.Parent.Nodes.Insert(parent.Index + 1, ntn)
            End If
            NoteList.SelectedNode = ntn
        End If
        Modified = True
    End Sub

    Private Sub MoveNodeDownLevel()
        Dim ntn As NoteTreeNode
        ntn = CType(NoteList.SelectedNode, NoteTreeNode)
        ' Check if selected node is at the lowest level, if so shift indexes instead
        If Not IsNothing(ntn) Then
            If IsNothing(ntn.Parent) Then
                Dim oldIndex As Integer
                oldIndex = ntn.Index
                ntn.Remove()
                ' The note becomes the last child of its previous sibling. oldIndex - 1 stays valid
                ' after Remove because earlier siblings do not shift, and Down Level is enabled
                ' only when the index is above 0.
                NoteList.Nodes.Item(oldIndex - 1).Nodes.Add(ntn)
            Else
                Dim oldIndex As Integer
                oldIndex = ntn.Index
                Dim parent As NoteTreeNode
                parent = CType(ntn.Parent, NoteTreeNode)
                ntn.Remove()
                parent.Nodes.Item(oldIndex - 1).Nodes.Add(ntn)
            End If
            NoteList.SelectedNode = ntn
        End If
        Modified = True
    End Sub

    Private Sub ToolBar_ButtonClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
        Handles ToolBar.ButtonClick

        ' The case numbers are positions in the Buttons collection, which follow the AddRange
        ' order in the designer. Reordering the buttons means renumbering these cases.
        Select Case ToolBar.Buttons.IndexOf(e.Button)
            Case 0 ' Save
                SaveFile()
                ' Open is not on toolbar - CTRL+O
            Case 1 ' New Sibling
                CreateNewSibling()
            Case 2 ' New Child
                CreateNewChild()
            Case 3 ' Properties
                Dim node As NoteTreeNode
                node = CType(NoteList.SelectedNode, NoteTreeNode)
                ' The Properties button is enabled only while a note is selected, so node is
                ' expected to be set here.
                ShowProperties(node)
            Case 4 ' Up List
                MoveNodeUpList()
            Case 5 ' Down List
                MoveNodeDownList()
            Case 6 ' Up Level 
                MoveNodeUpLevel()
            Case 7 ' Down Level
                MoveNodeDownLevel()
        End Select

    End Sub

#End Region

#Region "Preferences Implementations"

    Private Sub MMI_Settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMI_Settings.Click
        prefswin.populate(prefHandler)
        prefswin.ShowDialog()
    End Sub

    ' All the stuff that does something with a preference
    Public Sub ActOnPrefSettings()

        ' Toggle the TreeView Lines
        If prefHandler.GetVal("TreeLines", "Yes") = "Yes" Then
            NoteList.ShowLines = True
        Else
            NoteList.ShowLines = False
        End If

        ' Set the font of the notelist
        If prefHandler.GetVal("SmallListFont", "No") = "Yes" Then
            NoteList.Font = New Font("Tahoma", 8, FontStyle.Regular)
        Else
            NoteList.Font = New Font("Tahoma", 9, FontStyle.Regular)
        End If

        ' Set the font of the note preview
        If prefHandler.GetVal("SmallNoteFont", "No") = "Yes" Then
            NotePreview.Font = New Font("Tahoma", 8, FontStyle.Regular)
        Else
            NotePreview.Font = New Font("Tahoma", 9, FontStyle.Regular)
        End If

        ' Refresh the visuals - the notelist and the note preview
        NoteList.Refresh()
        NotePreview.Refresh()

    End Sub

#End Region

#Region "NoteContent for NoteList elements"

    ' Read a note with a given UID from the file; return "" if not found
    Private Function ReadNoteFromFile(ByVal uid As String) As String

        Dim searching As Boolean
        Dim idAttr As String
        Dim retValue As String = ""

        ' If the file doesn't exist, then return ""
        If IsNothing(fileName) OrElse fileName = "" OrElse Not System.IO.File.Exists(fileName) Then
            Return retValue
        End If

        ' Do the read
        Dim reader As New System.Xml.XmlTextReader(fileName)
        ' XmlResolver is Nothing, so external DTDs or entities referenced by the file are not
        ' resolved.
        reader.XmlResolver = Nothing
        ' searching turns false at the first matching uid, which ends the loop, so the first
        ' Content with that uid wins.
        searching = True
        While reader.Read() And searching
            If reader.NodeType = Xml.XmlNodeType.Element Then
                If reader.LocalName = "Content" Then
                    idAttr = reader.GetAttribute("uid")
                    If Not IsNothing(idAttr) Then
                        If idAttr = uid Then
                            retValue = reader.ReadString()
                            searching = False
                        End If
                    End If
                End If
            End If
        End While
        reader.Close()

        Return retValue

    End Function

    ' Get the note content for the currently selected note
    Public Function GetNoteContent(ByVal uid As String) As String

        ' Unsaved text takes precedence. Otherwise the current file is parsed again on every call.
        If modNoteContent.ContainsKey(uid) Then
            Return CType(modNoteContent(uid), String)
        Else
            Return ReadNoteFromFile(uid)
        End If

    End Function

#End Region

#Region "Treeview modification marker by node checked/expand/collapse"

    Private Sub node_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NoteList.AfterCheck
        ' Checked and expanded states are saved per note, so user changes to them count as
        ' modifications.
        If Not ignoreChange Then Modified = True
    End Sub

    Private Sub node_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NoteList.AfterExpand
        If Not ignoreChange Then Modified = True
    End Sub

    Private Sub node_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NoteList.AfterCollapse
        If Not ignoreChange Then Modified = True
    End Sub

#End Region

#Region "More Document Level Implementations"

    Private Sub MMI_SaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMI_SaveAs.Click
        SaveAs()
    End Sub

    Public Property DocCheckboxes() As Boolean

        Get
            Return checks
        End Get

        Set(ByVal flag As Boolean)
            ' Set the checkbox toggle
            Opt_ShowChecks.Checked = flag
            checks = flag
            If checks Then
                NoteList.CheckBoxes = True
            Else
                NoteList.CheckBoxes = False
            End If
            ' Toggling from the menu marks the document modified because the setting is saved in
            ' the file. During LoadFile and NewFile, ignoreChange suppresses this.
            If Not ignoreChange Then Modified = True
        End Set

    End Property

    Public Property DocIcons() As Boolean

        Get
            Return icons
        End Get

        Set(ByVal flag As Boolean)
            ' Set the icon toggle
            Opt_ShowIcons.Checked = flag
            icons = flag
            If icons Then
                Dim imglist As New IconImageList()
                ' Each time icons are turned on, a new image list is created.
                NoteList.ImageList = imglist.GetIconImageList()
            Else
                NoteList.ImageList = Nothing
            End If
            If Not ignoreChange Then Modified = True
        End Set

    End Property

#End Region

#Region "Options Menu Handlers and File Exit Implementation"

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    Private Sub Opt_ShowIcons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Opt_ShowIcons.Click
        ' The menu's Checked state is flipped first, and the setter then writes the same value
        ' back.
        Opt_ShowIcons.Checked = Not Opt_ShowIcons.Checked
        DocIcons = Opt_ShowIcons.Checked
    End Sub

    Private Sub Opt_ShowChecks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Opt_ShowChecks.Click
        Opt_ShowChecks.Checked = Not Opt_ShowChecks.Checked
        DocCheckboxes = Opt_ShowChecks.Checked
    End Sub

#End Region

End Class
