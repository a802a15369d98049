''' <summary>
''' PictureBox that also carries an integer Index, which it stores but never reads itself.
''' </summary>
Public Class IconPictureBox
	Inherits PictureBox

	Private idx As Integer
	Public Property Index() As Integer
		Get
			Return idx
		End Get
		Set(ByVal Value As Integer)
			idx = value
		End Set
	End Property

End Class
