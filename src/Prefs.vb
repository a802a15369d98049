Imports Microsoft.Win32
Imports System.Xml
Imports System.IO

Public Class Prefs

    Private prefsHash As Hashtable

    'RegisterType registers the application with Windows Explorer so that .ntn files are properly associated with Noterrific.
    Private Sub RegisterType()

        ' Runs on every Prefs construction, so the association is rewritten each time, before any
        ' preferences are loaded.
        Dim rootKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(".ntn", True)
        If rootKey Is Nothing Then rootKey = Registry.ClassesRoot.CreateSubKey(".ntn")
        ' The default value points .ntn at the ntnfile type, whose keys are written next.
        rootKey.SetValue(Nothing, "ntnfile")
        rootKey.Close()

        rootKey = Registry.ClassesRoot.OpenSubKey("ntnfile\\DefaultIcon", True)
        If rootKey Is Nothing Then rootKey = Registry.ClassesRoot.CreateSubKey("ntnfile\\DefaultIcon")
        rootKey.SetValue(Nothing, Application.ExecutablePath)
        rootKey.Close()

        rootKey = Registry.ClassesRoot.OpenSubKey("ntnfile\\shell\\open\\command", True)
        If rootKey Is Nothing Then rootKey = Registry.ClassesRoot.CreateSubKey("ntnfile\\shell\\open\\command")
        ' Quoting the executable path and %1 keeps paths with spaces as single arguments; the
        ' shell replaces %1 with the opened file.
        rootKey.SetValue(Nothing, """" & Application.ExecutablePath & """" & " " & """%1""")
        rootKey.Close()

    End Sub

    'Constructor
    Sub New()
        ' A user without rights to the class registry still gets the preferences
        Try
            RegisterType()
        Catch ex As UnauthorizedAccessException
        Catch ex As Security.SecurityException
        End Try
        ReadPrefs()
    End Sub

    'Returns the path of the config file.
    Public ReadOnly Property FileName() As String
        Get
            Return Path.Combine(Application.StartupPath, "Noterrific Prefs.xml")
        End Get
    End Property


    'ReadPrefs loads the current stored preference values to the Has table. If the target does not exist,
    'the default values are stored as the new preferences.
    Public Sub ReadPrefs()

        ' A fresh table discards any unsaved SetVal changes. With no file the table stays empty
        ' and GetVal supplies the defaults.
        prefsHash = New Hashtable

        If File.Exists(Me.FileName) Then

            'If the file exists, we load our settings into our Hashtable so that we can access
            'preference settings from memory.

            Dim XMLreader As XmlTextReader = New XmlTextReader(Me.FileName)
            ' With no resolver, external DTDs and entities are not fetched while reading.
            XMLreader.XmlResolver = Nothing
            Try
                While XMLreader.Read()
                    If XMLreader.NodeType = XmlNodeType.Element AndAlso XMLreader.LocalName = "Value" AndAlso XMLreader.HasAttributes Then
                        Dim key As String = XMLreader.GetAttribute("key")
                        Dim val As String = XMLreader.GetAttribute("val")
                        ' Value elements lacking either attribute are skipped.
                        If Not IsNothing(key) And Not IsNothing(val) Then
                            ' A key repeated in the file makes Add throw, so keys in the file must be
                            ' unique.
                            prefsHash.Add(key, val)
                        End If
                    End If
                End While
            Finally
                XMLreader.Close()
            End Try

        End If

    End Sub

    'We use GetVal to access preference settings from memory in the Hashtable.  If a key has not yet been created,
    'we add it now with a default value now so that it is avalible for future use during this session.

    Public Function GetVal(ByVal key As String, ByVal defaultvalue As String) As String
        ' The first default stored wins. Later calls with a different default get the earlier one,
        ' and WritePrefs saves it.
        If Not prefsHash.ContainsKey(key) Then
            'default value
            prefsHash.Add(key, defaultvalue)
        End If
        Return prefsHash(key)
    End Function

    'To write preference settings, we use SetVal to alter the current settings in memory.  The new settings
    'are not written to disk until we call WritePrefs() below.  SetVal will make a new entry if the specified key is
    'not found in memory.

    Public Sub SetVal(ByVal key As String, ByVal value As String)

        If Not prefsHash.ContainsKey(key) Then
            prefsHash.Add(key, value)
        Else
            prefsHash(key) = value
        End If

    End Sub

    'Writes the current settings in the Hashtable to disk.  Should be called before the application exits.

    Public Sub WritePrefs()

        Dim currentKey As String
        ' A Nothing encoding writes UTF-8. The file is replaced whole, so only keys in the table
        ' survive.
        Dim XMLwriter As XmlTextWriter = New XmlTextWriter(Me.FileName, Nothing)

        XMLwriter.Formatting = Xml.Formatting.Indented 'We indent to make it easier to edit in NotePad or wherever, in case that ever becomes necessary.
        XMLwriter.Indentation = 1                      'Aesthetic reasons...
        XMLwriter.IndentChar = Chr(9)

        XMLwriter.WriteStartElement("NoterrificPrefs")   'Standard XML root element.

        'we write a bunch of <Value key="mykey" val="myval"> elements.

        For Each currentKey In prefsHash.Keys
            ' Order follows Hashtable enumeration, not insertion, so it may change between saves.
            XMLwriter.WriteStartElement("Value")
            XMLwriter.WriteAttributeString("key", currentKey)
            XMLwriter.WriteAttributeString("val", prefsHash(currentKey))
            XMLwriter.WriteEndElement()
        Next

        XMLwriter.WriteEndElement()
        XMLwriter.Flush()
        XMLwriter.Close()

    End Sub


End Class
