' The program's jobs, through its form as the program builds it, with the stand-in board streaming
' samples on a pseudo-terminal and the launcher raising DataReceived.
Public Class Board
    Implements IDisposable

    ''' <summary>
    ''' Path of the pseudo-terminal that the board script serves, and the port the tests select in
    ''' the form.
    ''' </summary>
    Public Const Port As String = "/dev/ttyUSB_PICtest"
    Private ReadOnly socat As Process

    Public Sub New()
        ' Deleting a leftover path first makes the wait below end only once this run's script has
        ' created the terminal.
        IO.File.Delete(Port)
        ' The script gets the port path and 30 and 230, the two sample values the drawing test
        ' later finds in the text box and picture.
        socat = Process.Start("bash", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "board") & " " & Port & " 30 230")
        Do Until IO.File.Exists(Port)
            Threading.Thread.Sleep(50)
        Loop
        ' The tests build the form directly instead of going through the launcher's Main, so the
        ' DataReceived thread is started here.
        Global.Launcher.Launcher.StartDataReceivedEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Killing the script removes the terminal's source; the path is deleted as well so the
        ' next run starts clean.
        socat.Kill()
        IO.File.Delete(Port)
    End Sub
End Class

Public Class PICosciloTests
    Implements IClassFixture(Of Board)

    ''' <summary>
    ''' Searches nested controls too and takes the first match; a missing name throws instead of
    ''' returning Nothing.
    ''' </summary>
    Private Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs the message loop until done is true or the time is up. A timeout returns quietly, so
    ''' callers assert afterwards; with done always false it just pumps for the given seconds.
    ''' </summary>
    Private Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 10)
        Dim timeout As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > timeout
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Clicks the button and returns the text of the message box that the click showed, closing it.
    Private Function Click(ByVal form As Form, ByVal button As String) As String
        Dim message As String = Nothing
        ' PerformClick blocks inside the modal message box, so the box is read and closed from
        ' this timer's Tick, which runs within that modal loop.
        Using closer As New Timer()
            closer.Interval = 200
            AddHandler closer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                        ' Reads the shown text from a non-public property of the box's form; if
                        ' the click showed no box, the function returns Nothing.
                        message = box.GetType().GetProperty("UIAMessage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)
                        box.Close()
                    Next
                End Sub
            closer.Start()
            Find(Of Button)(form, button).PerformClick()
        End Using
        Return message
    End Function

    ' Whether Connect and Disconnect are enabled.
    Private Function Buttons(ByVal form As Form) As Boolean()
        ' Order is Connect first, then Disconnect.
        Return {Find(Of Button)(form, "btnConnect").Enabled, Find(Of Button)(form, "btnDisconnect").Enabled}
    End Function

    Private Function Opened() As Form
        Dim form As New Global.PICoscilo.PICoscilo()
        ' Showing the form creates its handles, so clicks, drawing and port events work as in the
        ' program.
        form.Show()
        Return form
    End Function

    Private Function Connected() As Form
        Dim form = Opened()
        Find(Of ComboBox)(form, "cbbCOMPorts").SelectedItem = Board.Port
        ' Nothing is returned only when connecting showed no message box.
        Assert.Null(Click(form, "btnConnect"))
        Return form
    End Function

    <Fact>
    Public Sub Start_lists_speeds_and_ports_and_enables_Connect_once_a_port_is_chosen()
        Using form = Opened()
            Dim ports = Find(Of ComboBox)(form, "cbbCOMPorts")
            Dim speeds = Find(Of ComboBox)(form, "cbbSpeeds")
            Assert.Equal({"9600", "19200", "38400", "57600", "115200"}, speeds.Items.Cast(Of String))
            Assert.Equal("38400", speeds.Text)
            Assert.Equal(New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames, ports.Items.Cast(Of String))
            Assert.Contains(Board.Port, ports.Items.Cast(Of String))
            Assert.Equal({False, False}, Buttons(form))
            ports.SelectedItem = Board.Port
            Assert.True(Find(Of Button)(form, "btnConnect").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Connect_opens_the_chosen_port()
        Using form = Connected()
            Assert.Equal({False, True}, Buttons(form))
            Click(form, "btnDisconnect")
        End Using
    End Sub

    <Fact>
    Public Sub Received_samples_are_shown_and_drawn_with_the_newest_in_red()
        Using form = Connected()
            ' The bytes that come in while the form is busy arrive together, and all of them are read.
            Threading.Thread.Sleep(500)
            Dim box = Find(Of TextBox)(form, "txtDataReceived")
            Pump(Function() box.Text <> "")
            Pump(Function() False, 1)
            Dim port As IO.Ports.SerialPort = form.GetType().GetProperty("serialPort", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form)
            ' After a second of pumping, at most five bytes may remain unread.
            Assert.InRange(port.BytesToRead, 0, 5)
            Dim newest As Integer = CInt(box.Text)
            Assert.Contains(newest, {30, 230})
            Using picture As New Bitmap(form.ClientSize.Width, form.ClientSize.Height)
                form.DrawToBitmap(picture, New Rectangle(Point.Empty, picture.Size))
                ' Sample v is drawn on row 350 - v: 30 gives row 320 and 230 gives row 120, while
                ' row 117 must stay free of the trace.
                Dim colors = Function(row As Integer) Enumerable.Range(0, 400).Select(Function(x) picture.GetPixel(x, row).ToArgb())
                Assert.Contains(Color.GreenYellow.ToArgb(), colors(350 - 30))
                Assert.Contains(Color.GreenYellow.ToArgb(), colors(350 - 230))
                Assert.DoesNotContain(Color.GreenYellow.ToArgb(), colors(350 - 230 - 3))
                Assert.Contains(Color.Red.ToArgb(), colors(350 - newest))
            End Using
            Click(form, "btnDisconnect")
        End Using
    End Sub

    <Fact>
    Public Sub Disconnect_closes_the_port_and_a_port_chosen_while_connected_leaves_Connect_disabled()
        Using form = Connected()
            ' Choosing another port while connected must not enable Connect.
            Find(Of ComboBox)(form, "cbbCOMPorts").SelectedIndex = 0
            Assert.False(Find(Of Button)(form, "btnConnect").Enabled)
            Assert.Null(Click(form, "btnDisconnect"))
            Assert.Equal({True, False}, Buttons(form))
            Dim box = Find(Of TextBox)(form, "txtDataReceived")
            box.Text = ""
            ' With the port closed, nothing may refill the cleared box during a second of pumping.
            Pump(Function() False, 1)
            Assert.Equal("", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Connect_to_a_missing_port_shows_the_error_and_leaves_the_buttons()
        Using form = Opened()
            Dim ports = Find(Of ComboBox)(form, "cbbCOMPorts")
            ports.SelectedItem = Board.Port
            ' Choosing the item enables Connect; the typed text then points it at a path that does
            ' not exist.
            ports.Text = "/dev/ttyUSB_missing"
            Assert.Contains("Exception", Click(form, "btnConnect"))
            Assert.Equal({True, False}, Buttons(form))
        End Using
    End Sub
End Class
