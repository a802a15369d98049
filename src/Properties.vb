' Edits the name and icon of one NoteTreeNode in a dialog. Populate loads the node's text and
' image index and remembers the node, and the Closing handler copies the edited text and chosen
' index back onto that node. Eleven picture boxes form a fixed strip that the scroll bar pages
' through the shared ImageList. RedrawIcons keeps each box's Index equal to the list position it
' shows and moves the highlight frame onto the selected icon when it is on screen. Populate must
' run before the form closes, because Closing reads the stored node.
Partial Public Class Properties

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        IconList = New IconImageList().GetIconImageList()
        ' A scroll bar's Value stops at Maximum - LargeChange + 1. With 66 icons (Maximum 65), it
        ' stops at 55, so slots 0 to 10 show icons 55 to 65.
        Me.Scroll_Icons.Maximum = IconList.Images.Count - 1
        Me.Scroll_Icons.LargeChange = 11

        Me.PB_Icon10 = New IconPictureBox
        Me.PB_Icon9 = New IconPictureBox
        Me.PB_Icon8 = New IconPictureBox
        Me.PB_Icon7 = New IconPictureBox
        Me.PB_Icon6 = New IconPictureBox
        Me.PB_Icon5 = New IconPictureBox
        Me.PB_Icon4 = New IconPictureBox
        Me.PB_Icon3 = New IconPictureBox
        Me.PB_Icon2 = New IconPictureBox
        Me.PB_Icon1 = New IconPictureBox
        Me.PB_Icon0 = New IconPictureBox
        PB_IconArray(0) = Me.PB_Icon0
        PB_IconArray(1) = Me.PB_Icon1
        PB_IconArray(2) = Me.PB_Icon2
        PB_IconArray(3) = Me.PB_Icon3
        PB_IconArray(4) = Me.PB_Icon4
        PB_IconArray(5) = Me.PB_Icon5
        PB_IconArray(6) = Me.PB_Icon6
        PB_IconArray(7) = Me.PB_Icon7
        PB_IconArray(8) = Me.PB_Icon8
        PB_IconArray(9) = Me.PB_Icon9
        PB_IconArray(10) = Me.PB_Icon10
        Dim i As Integer
        For i = 0 To 10
            ' Boxes sit 18 pixels apart and are 16 pixels wide, leaving a 2-pixel gap; slot 3
            ' lands at x = 73.
            Me.PB_IconArray(i).Location = New Point(i * 18 + 19, 88)
            Me.PB_IconArray(i).Size = New Size(16, 16)
            Me.Controls.Add(PB_IconArray(i))
            Me.PB_IconArray(i).Image = IconList.Images(i)
            ' Index starts equal to the slot and is later shifted by the scroll value, so a click
            ' yields a list position rather than a slot number.
            Me.PB_IconArray(i).Index = i
            AddHandler PB_IconArray(i).Click, AddressOf Icon_Click
        Next

    End Sub

    Friend WithEvents PB_Icon1 As IconPictureBox
    Friend WithEvents PB_Icon2 As IconPictureBox
    Friend WithEvents PB_Icon3 As IconPictureBox
    Friend WithEvents PB_Icon4 As IconPictureBox
    Friend WithEvents PB_Icon5 As IconPictureBox
    Friend WithEvents PB_Icon6 As IconPictureBox
    Friend WithEvents PB_Icon7 As IconPictureBox
    Friend WithEvents PB_Icon8 As IconPictureBox
    Friend WithEvents PB_Icon9 As IconPictureBox
    Friend WithEvents PB_Icon0 As IconPictureBox
    Friend WithEvents PB_Icon10 As IconPictureBox

    Private PB_IconArray(11) As IconPictureBox
    Private IconList As ImageList
    ''' <summary>
    ''' Written to both ImageIndex and SelectedImageIndex on close, so the node shows the same icon
    ''' whether or not it is selected.
    ''' </summary>
    Private IconIndex As Integer
    Private ModNode As NoteTreeNode

    Public Sub Properties_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ModNode.Text = Text_Name.Text
        ModNode.ImageIndex = IconIndex
        ModNode.SelectedImageIndex = IconIndex
    End Sub

    Public Sub Populate(ByRef ntn As NoteTreeNode)
        ModNode = ntn
        Me.Text_Name.Text = ntn.Text
        Me.IconIndex = ntn.ImageIndex
        ' If Value is already 0, no ValueChanged fires and RedrawIcons does not run, so the old
        ' highlight is hidden and the new one placed by hand below.
        Me.Scroll_Icons.Value = 0
        Me.Hilighter.Visible = False
        ' At scroll 0 only list positions 0 to 10 are on screen, so an icon further along shows no
        ' highlight until the user scrolls to it.
        If IconIndex < 11 Then
            Me.Hilighter.SendToBack()
            Me.PB_IconArray(IconIndex).BringToFront()
            Me.Hilighter.Top = Me.PB_IconArray(IconIndex).Top - 2
            Me.Hilighter.Left = Me.PB_IconArray(IconIndex).Left - 2
            Me.Hilighter.Visible = True
        End If
    End Sub

    Private Sub RedrawIcons()
        Me.Hilighter.Visible = False
        Dim i As Integer
        For i = 0 To 10
            ' Slot i shows icon i plus the scroll value; at Value 5, slot 2 shows icon 7, and
            ' clicking it sets IconIndex to 7.
            Me.PB_IconArray(i).Image = IconList.Images(i + Me.Scroll_Icons.Value)
            Me.PB_IconArray(i).Index = i + Me.Scroll_Icons.Value
            If (i + Me.Scroll_Icons.Value) = IconIndex Then
                ' The icon is drawn over the frame, which sits 2 pixels up and left of it.
                Me.Hilighter.SendToBack()
                Me.PB_IconArray(i).BringToFront()
                Me.Hilighter.Top = Me.PB_IconArray(i).Top - 2
                Me.Hilighter.Left = Me.PB_IconArray(i).Left - 2
                Me.Hilighter.Visible = True
            End If
        Next
    End Sub

    Private Sub Scroll_Icons_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Scroll_Icons.ValueChanged
        RedrawIcons()
    End Sub

    Private Sub Btn_Date_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Date.Click
        Me.Text_Name.Text = Now.ToString
    End Sub

    Private Sub Icon_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Redrawing after the change moves the highlight to the clicked box.
        Me.IconIndex = DirectCast(sender, IconPictureBox).Index
        RedrawIcons()
    End Sub

    Private Sub Btn_Okay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Okay.Click
        ' Closing sets no Cancel, so closing here or any other way saves the edits to the node.
        Me.Close()
    End Sub
End Class
