' The X display as the window manager sees it: a close request sent to a window, as the title-bar
' x sends it.

Friend Module XDisplay

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal Name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal Display As IntPtr) As Integer
    Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Name As String, ByVal OnlyIfExists As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal Propagate As Boolean, ByVal Mask As IntPtr, ByVal XEvent() As IntPtr) As Integer

    ''' <summary>Asks the form's window to close with WM_DELETE_WINDOW, as a window manager does.</summary>
    Public Sub CloseFromWindowManager(ByVal Window As Form)
        Dim Display As IntPtr = XOpenDisplay(IntPtr.Zero)
        ' An XClientMessageEvent: type, serial, send_event, display, window, message_type, format, data.
        Dim XEvent(23) As IntPtr
        XEvent(0) = New IntPtr(33)
        XEvent(4) = Window.Handle
        XEvent(5) = XInternAtom(Display, "WM_PROTOCOLS", False)
        XEvent(6) = New IntPtr(32)
        XEvent(7) = XInternAtom(Display, "WM_DELETE_WINDOW", False)
        XSendEvent(Display, Window.Handle, False, IntPtr.Zero, XEvent)
        XCloseDisplay(Display)
    End Sub

End Module
