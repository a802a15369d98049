''' <summary>
''' Builds two ImageList objects from images embedded in the assembly: one of 66 small GIF icons and
''' one of eight toolbar icons. Each method loads resources by exact manifest name in a fixed order,
''' so an image's position in the list is its index for any control that uses the list. Nothing is
''' cached, so each call creates new bitmaps or icons and a new ImageList for the caller to hold. A
''' missing or renamed resource makes the constructor throw, and no list is returned.
''' </summary>
Public Class IconImageList
	''' <summary>
	''' The order of the Add calls sets each icon's index: blank is 0, the alert pair is 1 and 2,
	''' the pie series is 39 to 47, and world2 is last at 65. Inserting or removing a line shifts
	''' the index of every image after it.
	''' </summary>
	Public Function GetIconImageList() As ImageList
		Dim imgs As New ImageList

		' Index 0 is the image named blank. GetManifestResourceStream returns Nothing when no
		' resource has this exact name, including the Noterrific prefix, and the Bitmap
		' constructor then throws.
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.blank.gif")))

		' Each following Add takes the next index, so alert.black is 1 and alert.red is 2.
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.alert.black.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.alert.red.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.back.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.forward.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.left.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.right.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.ball.gray.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.ball.red.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.binary.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.binhex.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.bomb.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.box1.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.box2.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.broken.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.burst.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.c.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.comp.blue.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.comp.gray.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.compressed.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.continued.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.dvi.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.f.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.folder.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.folder.open.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.folder.sec.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.generic.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.generic.sec.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.generic.red.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.hand.right.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.hand.up.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.image1.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.image2.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.image3.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.index.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.layout.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.link.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.movie.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.p.gif")))
		' pie0 through pie8 take indexes 39 to 47 in order, so a step n from 0 to 8 maps to index
		' 39 + n; for example, pie4 is 43.
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie0.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie1.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie2.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie3.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie4.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie5.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie6.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie7.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.pie8.gif")))
		' patch follows pie8, at index 48.
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.patch.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.portal.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.ps.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.quill.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.screw1.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.screw2.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.script.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.sound1.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.sound2.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.sphere1.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.sphere2.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.tex.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.text.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.transfer.gif")))
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.unknown.gif")))
		' uuencoded is index 63; world1 and world2 below take 64 and 65.
		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.uuencoded.gif")))

		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.world1.gif")))

		imgs.Images.Add(New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Noterrific.world2.gif")))

		' 16 by 16 is also the ImageList default, so this states the size rather than changing it;
		' every image added above is drawn at this size and scaled if its own size differs.
		imgs.ImageSize = New Size(16, 16)

		' Each call builds and returns a separate list, so results from two calls share no image
		' objects.
		Return imgs
	End Function

	''' <summary>
	''' Toolbar images sit at fixed indexes: disk 0, sibling 1, child 2, properties 3, uplist 4,
	''' downlist 5, uplevel 6 and downlevel 7. A button that uses this list picks its image by these
	''' numbers.
	''' </summary>
	Public Function GetToolbarImageList() As ImageList
		Dim imgs As New ImageList
		' Resources are found through the assembly of the run-time type rather than the executing
		' assembly; the two are the same unless a subclass in another assembly makes the call.
		' These files are loaded as Icon objects, and a missing name makes the Icon constructor
		' throw.
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.disk.ico")))
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.sibling.ico")))
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.child.ico")))
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.properties.ico")))
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.uplist.ico")))
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.downlist.ico")))
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.uplevel.ico")))
		imgs.Images.Add(New Icon(Me.GetType.Assembly.GetManifestResourceStream("Noterrific.downlevel.ico")))
		' The toolbar list uses the same 16 by 16 size as the icon list, so both give images of
		' one size.
		imgs.ImageSize = New Size(16, 16)
		Return imgs
	End Function

End Class
