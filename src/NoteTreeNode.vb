''' <summary>
''' Tree node that holds a note ID, two flags and a NoteView reference, and fetches the note text
''' from that view on each read of Note instead of storing it.
''' </summary>
Public Class NoteTreeNode
	Inherits TreeNode

	Private m_ID As String

	Private m_Parent As NoteView
	Private m_CheckMe As Boolean
	Private m_ExpandMe As Boolean

	Public Property CheckMe() As Boolean
		Get
			Return m_CheckMe
		End Get
		Set(ByVal Value As Boolean)
			m_CheckMe = value
		End Set
	End Property

	Public Property ExpandMe() As Boolean
		Get
			Return m_ExpandMe
		End Get
		Set(ByVal Value As Boolean)
			m_ExpandMe = value
		End Set
	End Property

	Public Property ID() As String
		Get
			Return m_ID
		End Get
		Set(ByVal Value As String)
			m_ID = Value
		End Set
	End Property

	Public Sub New(ByVal name As String, ByVal idstr As String, ByRef parent As NoteView)
		MyBase.New(name)
		m_ID = idstr
		ImageIndex = 0
		SelectedImageIndex = 0
		m_Parent = parent
	End Sub

	Public ReadOnly Property Note() As String
		Get
			' Read fresh on every access; a node built with no view throws NullReferenceException
			' here.
			Return m_Parent.GetNoteContent(m_ID)
		End Get
	End Property

End Class
