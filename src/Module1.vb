Imports System.Runtime.InteropServices
Imports System.Text

Module Module1
    Private Declare Auto Function IsWindowVisible Lib "user32.dll" (ByVal hWnd As System.IntPtr) As Integer
    Private Declare Auto Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Integer
    Private Declare Function GetWindowLong Lib "User32.dll" (ByVal HWND As IntPtr, ByVal Index As _
      Integer) As Integer


    Private Delegate Function EnumWindowCallbackDelegate(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
    Private Declare Function EnumWindows Lib "user32" ( _
     ByVal lpEnumFunc As EnumWindowCallbackDelegate, _
     ByVal lParam As IntPtr) As Boolean
    Private Declare Auto Function GetWindowTextLength Lib "user32" ( _
      ByVal hWnd As IntPtr) As Integer
    Private Declare Auto Function GetWindowText Lib "user32" ( _
      ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, _
      ByVal nMaxCount As Integer) As Integer
    ' ala windows 2000
    Declare Function GetAncestor Lib "user32" (ByVal hwnd As IntPtr, ByVal gaFlags As UInteger) As IntPtr
    ' for win9x
    Declare Function GetLastActivePopup Lib "user32" (ByVal hwndOwnder As IntPtr) As IntPtr

    Private WS_OVERLAPPED As Integer = &H0
    Private WS_POPUP As Integer = &H80000000
    Private WS_CHILD As Integer = &H40000000
    Private WS_MINIMIZE As Integer = &H20000000
    Private WS_VISIBLE As Integer = &H10000000
    Private WS_DISABLED As Integer = &H8000000
    Private WS_CLIPSIBLINGS As Integer = &H4000000
    Private WS_CLIPCHILDREN As Integer = &H2000000
    Private WS_MAXIMIZE As Integer = &H1000000
    Private WS_CAPTION As Integer = &HC00000 '/* WS_BORDER Or WS_DLGFRAME  */
    Private WS_BORDER As Integer = &H800000
    Private WS_DLGFRAME As Integer = &H400000
    Private WS_VSCROLL As Integer = &H200000
    Private WS_HSCROLL As Integer = &H100000
    Private WS_SYSMENU As Integer = &H80000
    Private WS_THICKFRAME As Integer = &H40000
    Private WS_GROUP As Integer = &H20000
    Private WS_TABSTOP As Integer = &H10000
    Private WS_MINIMIZEBOX As Integer = &H20000
    Private WS_MAXIMIZEBOX As Integer = &H10000

    Dim myHandle As IntPtr
    Dim foundIt As Boolean
    Dim charToSend As String

    Sub DoIt(ByVal handle As IntPtr, ByVal chr As String)
        myHandle = handle
        foundIt = False
        charToSend = chr

        Dim myCallBack As New EnumWindowCallbackDelegate( _
          AddressOf EnumWindowsCallbackFunction)
        ' The delegate stays referenced until EnumWindows returns, which happens before DoIt
        ' exits.
        EnumWindows(myCallBack, IntPtr.Zero)
    End Sub

    Private Const GWL_STYLE As Integer = (-16)
    Private Const GWL_EXSTYLE As Integer = (-20)
    Private Const WS_EX_TOPMOST As Long = &H8&

    Private Function EnumWindowsCallbackFunction( _
          ByVal hWnd As IntPtr, ByVal lParam As IntPtr) _
          As Boolean

        If IsWindowVisible(hWnd) Then
            If IsStylishWindow(hWnd) Then
                Dim length As Integer = GetWindowTextLength(hWnd)
                If length > 0 Then
                    ' The extra slot leaves room for the terminating null that GetWindowText
                    ' writes.
                    Dim sb As New StringBuilder(length + 1)
                    ' if there's a caption...
                    If GetWindowText(hWnd, sb, sb.Capacity) > 0 Then
                        If hWnd = myHandle Then
                            foundIt = True
                        Else
                            ' EnumWindows walks top-level windows from top to bottom, so the first
                            ' qualifying window after our own is the one just below it.
                            If foundIt Then
                                SetForegroundWindow(hWnd)
                                ' The short pause gives the foreground switch time to take effect
                                ' before the paste keystroke is sent.
                                Threading.Thread.Sleep(20)
                                ' This replaces the current clipboard text with the character;
                                ' Ctrl+V then pastes it into the focused window.
                                My.Computer.Clipboard.SetText(charToSend)
                                Dim shl = CreateObject("WScript.Shell")
                                shl.SendKeys("^v")
                                ' Returning False stops the enumeration, so at most one window
                                ' gets the paste.
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return True
    End Function

    Public Function IsStylishWindow(ByVal hwnd As IntPtr) As Boolean
        Dim style As Integer
        style = GetWindowLong(hwnd, GWL_STYLE)
        Dim res
        res = (style And WS_POPUP) <> WS_POPUP

        style = GetWindowLong(hwnd, GWL_EXSTYLE)
        Dim top
        ' Topmost windows are skipped so that the target is an ordinary window.
        top = (style And WS_EX_TOPMOST) <> WS_EX_TOPMOST

        ' Our own window is matched even when it is topmost; only the popup check applies to it.
        If (hwnd = myHandle) Then Return res
        Return res And top
    End Function

    Public Function getStyleOptions(ByVal style As Integer) As String
        Dim StyleOptions As String = ""
        Dim StyleArr As Object = New Object(19) {}
        StyleArr(0) = WS_OVERLAPPED
        StyleArr(1) = WS_POPUP
        StyleArr(2) = WS_CHILD
        StyleArr(3) = WS_MINIMIZE
        StyleArr(4) = WS_VISIBLE
        StyleArr(5) = WS_DISABLED
        StyleArr(6) = WS_CLIPSIBLINGS
        StyleArr(7) = WS_CLIPCHILDREN
        StyleArr(8) = WS_MAXIMIZE
        StyleArr(9) = WS_CAPTION
        StyleArr(10) = WS_BORDER
        StyleArr(11) = WS_DLGFRAME
        StyleArr(12) = WS_VSCROLL
        StyleArr(13) = WS_HSCROLL
        StyleArr(14) = WS_SYSMENU
        StyleArr(15) = WS_THICKFRAME
        StyleArr(16) = WS_GROUP
        StyleArr(17) = WS_TABSTOP
        StyleArr(18) = WS_MINIMIZEBOX
        StyleArr(19) = WS_MAXIMIZEBOX

        ' Returns 20 characters in array order. For example, style &H10C00000 gives
        ' "00001000011100000000". Index 0 is always "0" because WS_OVERLAPPED is zero. Indexes
        ' 16/18 and 17/19 share a bit and always match.
        For q As Integer = 0 To 19
            If (style And StyleArr(q)) Then
                StyleOptions = StyleOptions + "1"
            Else
                StyleOptions = StyleOptions + "0"
            End If
        Next

        Return StyleOptions
    End Function

End Module
