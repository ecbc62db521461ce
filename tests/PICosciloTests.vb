' The program's jobs, through its form as the program builds it, with the stand-in board streaming
' samples on a pseudo-terminal and the launcher raising DataReceived.
Public Class Board
    Implements IDisposable

    Public Const Port As String = "/dev/ttyUSB_PICtest"
    Private ReadOnly socat As Process

    Public Sub New()
        socat = Process.Start("bash", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "board") & " " & Port & " 30 230")
        Do Until IO.File.Exists(Port)
            Threading.Thread.Sleep(50)
        Loop
        Global.Launcher.Launcher.StartDataReceivedEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.Kill()
    End Sub
End Class

Public Class PICosciloTests
    Implements IClassFixture(Of Board)

    Private Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Sub Pump(ByVal done As Func(Of Boolean))
        Dim timeout As Date = Now.AddSeconds(10)
        Do Until done() OrElse Now > timeout
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Function Connected() As Form
        Dim form As New Global.PICoscilo.PICoscilo()
        form.Show()
        Find(Of ComboBox)(form, "cbbCOMPorts").SelectedItem = Board.Port
        Find(Of Button)(form, "btnConnect").PerformClick()
        Return form
    End Function

    Private Sub Disconnect(ByVal form As Form)
        Find(Of Button)(form, "btnDisconnect").PerformClick()
        form.Dispose()
    End Sub

    <Fact>
    Public Sub Start_lists_speeds_and_ports_and_enables_Connect_once_a_port_is_chosen()
        Using form As New Global.PICoscilo.PICoscilo()
            form.Show()
            Dim ports = Find(Of ComboBox)(form, "cbbCOMPorts")
            Dim speeds = Find(Of ComboBox)(form, "cbbSpeeds")
            Assert.Equal({"9600", "19200", "38400", "57600", "115200"}, speeds.Items.Cast(Of String))
            Assert.Equal("38400", speeds.Text)
            Assert.Equal(New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames, ports.Items.Cast(Of String))
            Assert.Contains(Board.Port, ports.Items.Cast(Of String))
            Assert.False(Find(Of Button)(form, "btnConnect").Enabled)
            Assert.False(Find(Of Button)(form, "btnDisconnect").Enabled)
            ports.SelectedItem = Board.Port
            Assert.True(Find(Of Button)(form, "btnConnect").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Connect_opens_the_chosen_port()
        Dim form = Connected()
        Assert.False(Find(Of Button)(form, "btnConnect").Enabled)
        Assert.True(Find(Of Button)(form, "btnDisconnect").Enabled)
        Disconnect(form)
    End Sub
End Class
