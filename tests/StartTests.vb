Imports System.Runtime.InteropServices

Public Class StartTests

    ''' <summary>Without a database the load fails, and UnhandledExceptionFound takes the exception.</summary>
    <Theory, InlineData(True), InlineData(False)>
    Public Sub Program_OpensMainForm_AndEndsWhenItIsClosed(ByVal withDatabase As Boolean)
        Const title = "DateTimePicker - NULL Date Test App"
        ' Runs the built program under mono from the test's output folder.
        Dim program As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DateTimePickerNullIssue.exe") & """")
        program.WorkingDirectory = If(withDatabase, TestDatabase.Create(), NewFolder())
        program.UseShellExecute = False
        ' The windows of this process's own forms may still be open under the same title.
        Dim earlier = Windows(title)
        Using running = Process.Start(program)
            Try
                Dim window As String = Nothing
                ' Polls once a second, for up to 60 attempts, for a window with the title that was
                ' not open before the start.
                For attempt = 1 To 60
                    window = Windows(title).Except(earlier).FirstOrDefault()
                    If window IsNot Nothing Then Exit For
                    Threading.Thread.Sleep(1000)
                Next
                Assert.NotNull(window)
                ' xdotool prints window ids as decimal numbers, so the id is parsed before it
                ' becomes a handle.
                CloseWindow(New IntPtr(Long.Parse(window)))
                Assert.True(running.WaitForExit(30000), "The program did not end when its window closed.")
                ' Exit code 0 shows the program ended normally when its main form closed, in both
                ' cases of the theory.
                Assert.Equal(0, running.ExitCode)
            Finally
                ' Kills the program when a check fails, so that no instance is left running.
                If Not running.HasExited Then running.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>The X windows with the title, as xdotool finds them.</summary>
    Private Shared Function Windows(ByVal title As String) As String()
        ' ^ and $ anchor the pattern that xdotool matches names against, so only windows named
        ' exactly with the title are found.
        Dim search As New ProcessStartInfo("xdotool", "search --name ""^" & title & "$""")
        search.UseShellExecute = False
        search.RedirectStandardOutput = True
        Using xdotool = Process.Start(search)
            Dim found = xdotool.StandardOutput.ReadToEnd()
            xdotool.WaitForExit()
            ' xdotool prints one id per line; RemoveEmptyEntries drops the empty piece after the
            ' final line feed.
            Return found.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

#Region "Closing a window as a window manager does: the client message WM_DELETE_WINDOW"
    ''' <summary>
    ''' A size of 192 bytes gives the 24 longs of Xlib's XEvent union on a 64-bit system; XSendEvent
    ''' reads a whole XEvent from the passed reference.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Size:=192)>
    Private Structure XClientMessageEvent
        Public Type As Integer
        Public Serial As IntPtr
        Public SendEvent As Integer
        Public Display As IntPtr
        Public Window As IntPtr
        Public MessageType As IntPtr
        Public Format As Integer
        Public Data0 As IntPtr
    End Structure

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Ansi Function XInternAtom Lib "libX11.so.6" (ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByRef message As XClientMessageEvent) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    Private Shared Sub CloseWindow(ByVal window As IntPtr)
        ' A null display name makes Xlib open the display named by the DISPLAY environment
        ' variable.
        Dim display = XOpenDisplay(IntPtr.Zero)
        ' 33 is X11's ClientMessage event type. Format 32 has the data read as 32-bit items, the
        ' first of which is the WM_DELETE_WINDOW atom.
        Dim message As New XClientMessageEvent With {.Type = 33, .Window = window, .Format = 32}
        message.MessageType = XInternAtom(display, "WM_PROTOCOLS", False)
        message.Data0 = XInternAtom(display, "WM_DELETE_WINDOW", False)
        ' With propagate False and an empty event mask, the X server sends the event to the client
        ' that created the window, which here is the program.
        XSendEvent(display, window, False, IntPtr.Zero, message)
        ' XCloseDisplay flushes Xlib's output buffer, so the queued event reaches the server
        ' before the connection closes.
        XCloseDisplay(display)
    End Sub
#End Region
End Class
