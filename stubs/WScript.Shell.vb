' Stand-in for the Windows Script Host's WScript.Shell object, which CreateObject makes on
' Windows: only SendKeys, typing the keys into the focused X window through the X test
' extension (libXtst).
<System.Runtime.InteropServices.ProgId("WScript.Shell")> _
Public Class Shell

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XStringToKeysym Lib "libX11.so.6" (ByVal name As String) As ULong
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal display As IntPtr, ByVal keysym As ULong) As Byte
    Private Declare Function XSync Lib "libX11.so.6" (ByVal display As IntPtr, ByVal discard As Boolean) As Integer
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal keycode As UInteger, ByVal isPress As Boolean, ByVal delay As ULong) As Integer

    Private Shared display As IntPtr

    ' "^", "+" and "%" hold Control, Shift and Alt down for the next key; any other character
    ' is pressed and released as it is.
    Public Sub SendKeys(ByVal keys As String)
        If display = IntPtr.Zero Then display = XOpenDisplay(IntPtr.Zero)
        Dim held As New List(Of Byte)
        For Each c As Char In keys
            Select Case c
                Case "^"c
                    held.Add(KeyCode("Control_L"))
                Case "+"c
                    held.Add(KeyCode("Shift_L"))
                Case "%"c
                    held.Add(KeyCode("Alt_L"))
                Case Else
                    For Each k In held
                        XTestFakeKeyEvent(display, k, True, 0)
                    Next
                    Dim code As Byte = XKeysymToKeycode(display, If(AscW(c) < &H100, CULng(AscW(c)), &H1000000UL + CULng(AscW(c))))
                    XTestFakeKeyEvent(display, code, True, 0)
                    XTestFakeKeyEvent(display, code, False, 0)
                    For Each k In held
                        XTestFakeKeyEvent(display, k, False, 0)
                    Next
                    held.Clear()
            End Select
        Next
        XSync(display, False)
    End Sub

    Private Shared Function KeyCode(ByVal name As String) As Byte
        Return XKeysymToKeycode(display, XStringToKeysym(name))
    End Function

End Class
