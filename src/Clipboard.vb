' Reads and writes Unicode text on the clipboard through Coredll.dll imports. Each Content access
' opens the clipboard, works on it, then closes it, and does nothing if opening fails. Reading
' checks HasContent first, while writing empties the clipboard and hands over a newly allocated,
' zero-terminated copy.
Imports System.Runtime.InteropServices

Public Class Clipboard
    ''' <summary>
    ''' The standard clipboard format number for UTF-16 text, the only format used here.
    ''' </summary>
    Private Const CF_UNICODETEXT As Integer = 13

    <DllImport("Coredll.dll", SetLastError:=True)> Public Shared Function OpenClipboard(ByVal hWnd As IntPtr) As Boolean
    End Function
    <DllImport("Coredll.dll", SetLastError:=True)> Public Shared Function EmptyClipboard() As Boolean
    End Function
    <DllImport("Coredll.dll", SetLastError:=True)> Public Shared Function SetClipboardData(ByVal uFormat As Integer, _
                ByVal hWnd As IntPtr) As IntPtr
    End Function
    <DllImport("Coredll.dll", SetLastError:=True)> Public Shared Function CloseClipboard() As Boolean
    End Function
    <DllImport("Coredll.dll", SetLastError:=True)> Public Shared Function GetClipboardData(ByVal uFormat As Integer) _
                As IntPtr
    End Function
    <DllImport("Coredll.dll", SetLastError:=True)> Public Shared Function IsClipboardFormatAvailable(ByVal uFormat As _
                Integer) As Boolean
    End Function
    <DllImport("Coredll.dll", SetLastError:=True)> Public Shared Function LocalAlloc(ByVal uFlags As Integer, ByVal _
                uBytes As Integer) As IntPtr
    End Function

    Public ReadOnly Property HasContent() As Boolean
        Get
            HasContent = IsClipboardFormatAvailable(CF_UNICODETEXT)
        End Get
    End Property

    Public Property Content() As String
        Get
            ' Stays Nothing, and is returned as such, when no text is available or opening fails.
            Dim strContents As String
            If HasContent Then
                If OpenClipboard(IntPtr.Zero) Then
                    Dim hContents As IntPtr = GetClipboardData(CF_UNICODETEXT)
                    ' Reads UTF-16 characters from the pointer up to the first zero character.
                    strContents = Marshal.PtrToStringUni(hContents)
                    CloseClipboard()
                End If
            End If
            Content = strContents
        End Get
        Set(ByVal Value As String)
            If OpenClipboard(IntPtr.Zero) Then
                EmptyClipboard()
                ' Room for each character plus a terminating zero, two bytes apiece: "abc" needs
                ' (3+1)*2 = 8 bytes.
                Dim ptrCopy As IntPtr = LocalAlloc(0, (Value.Length + 1) * 2)
                If ptrCopy <> IntPtr.Zero Then
                    Marshal.Copy(Value.ToCharArray(), 0, ptrCopy, Value.Length)
                    ' The terminator goes at byte offset Length*2, just past the copied
                    ' characters, which is offset 6 for "abc".
                    Marshal.WriteInt16(ptrCopy, Value.Length * 2, 0S)
                    SetClipboardData(CF_UNICODETEXT, ptrCopy)
                End If
                CloseClipboard()
            End If
        End Set
    End Property

End Class
