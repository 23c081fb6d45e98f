' The X display as the window manager sees it: a close request sent to a window, as the title-bar
' x sends it, and the managed windows with their states.
Imports System.Runtime.InteropServices

Friend Module XDisplay

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal Name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal Display As IntPtr) As Integer
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal Display As IntPtr) As IntPtr
    Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Name As String, ByVal OnlyIfExists As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal Propagate As Boolean, ByVal Mask As IntPtr, ByVal XEvent() As IntPtr) As Integer
    Private Declare Function XGetWindowProperty Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal Atom As IntPtr, ByVal Offset As IntPtr, ByVal Length As IntPtr, ByVal Delete As Boolean, ByVal RequestedType As IntPtr, ByRef ActualType As IntPtr, ByRef ActualFormat As Integer, ByRef Items As IntPtr, ByRef BytesAfter As IntPtr, ByRef Data As IntPtr) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Window As IntPtr, ByRef Name As IntPtr) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (ByVal Data As IntPtr) As Integer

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

    ''' <summary>The titles of the windows the window manager manages, only those in this state if one is named.</summary>
    Public Function ManagedWindows(Optional ByVal State As String = Nothing) As List(Of String)
        Dim Display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim Titles As New List(Of String)()
        For Each Window As IntPtr In Values(Display, XDefaultRootWindow(Display), "_NET_CLIENT_LIST")
            If State Is Nothing OrElse Values(Display, Window, "_NET_WM_STATE").Contains(XInternAtom(Display, State, False)) Then
                Dim Name As IntPtr
                XFetchName(Display, Window, Name)
                Titles.Add(Marshal.PtrToStringAnsi(Name))
                XFree(Name)
            End If
        Next
        XCloseDisplay(Display)
        Return Titles
    End Function

    ''' <summary>A property of 32-bit items (windows, atoms), which Xlib hands over as longs.</summary>
    Private Function Values(ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal Name As String) As List(Of IntPtr)
        Dim Found As New List(Of IntPtr)()
        Dim Type, Items, After, Data As IntPtr
        Dim Format As Integer
        If XGetWindowProperty(Display, Window, XInternAtom(Display, Name, False), IntPtr.Zero, New IntPtr(1024), False, IntPtr.Zero, Type, Format, Items, After, Data) = 0 AndAlso Data <> IntPtr.Zero Then
            For i As Integer = 0 To Items.ToInt32() - 1
                Found.Add(Marshal.ReadIntPtr(Data, i * IntPtr.Size))
            Next
            XFree(Data)
        End If
        Return Found
    End Function

End Module
