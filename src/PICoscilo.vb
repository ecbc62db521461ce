Imports System.IO.Ports
Public Class PICoscilo


    Private WithEvents serialPort As New SerialPort
    Private Cislo As Byte
    Private Xko As Integer
    ''' <summary>
    ''' Bounds 0 to 400 give 401 samples, because the paint loop reads up to Y(400).
    ''' </summary>
    Private Y(400) As Byte

    Public Delegate Sub myDelegate()


    Private Sub PICoscilo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' when starting program:
        btnConnect.Enabled = False
        btnDisconnect.Enabled = False

        ' initializing combo boxes, search for COM ports
        Dim i As Integer
        For i = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            cbbCOMPorts.Items.Add(My.Computer.Ports.SerialPortNames(i))
        Next

        cbbSpeeds.Items.Add("9600")
        cbbSpeeds.Items.Add("19200")
        cbbSpeeds.Items.Add("38400")
        cbbSpeeds.Items.Add("57600")
        cbbSpeeds.Items.Add("115200")
        cbbSpeeds.SelectedIndex = 2 'selecting 38400 bps as default

        Dim Xi As Integer
        For Xi = 0 To 400
            Y(Xi) = 0
        Next

    End Sub


    Private Sub cbbCOMPorts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbCOMPorts.SelectedIndexChanged

        ' Connect stays disabled while a connection is open.
        If btnDisconnect.Enabled = False Then
            btnConnect.Enabled = True
        End If

    End Sub


    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click

        ' Settings such as PortName cannot be changed while the port is open.
        If serialPort.IsOpen Then
            serialPort.Close()
        End If

        Try

            With serialPort
                .PortName = cbbCOMPorts.Text   ' name of com port
                .BaudRate = Val(cbbSpeeds.Text)  ' baud rate
                .Parity = Parity.None
                .DataBits = 8
                .StopBits = StopBits.One

            End With

            serialPort.Open()


            btnConnect.Enabled = False
            btnDisconnect.Enabled = True

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try


    End Sub


    Private Sub btnDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click

        Try
            serialPort.Close()

            btnConnect.Enabled = True
            btnDisconnect.Enabled = False

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub


    Private Sub serialPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles serialPort.DataReceived

        'if there is something in the buffer
        If (serialPort.BytesToRead <> 0) Then
            ' DataReceived is raised on a secondary thread, so the read and the control updates
            ' are moved to the UI thread with BeginInvoke, which does not wait for it: Close waits
            ' for this thread, and would hang if this thread waited for the UI thread.
            txtDataReceived.BeginInvoke(New myDelegate(AddressOf updateData))

        End If

    End Sub


    Sub updateData()

        ' Every byte that came in together is read, as long as the port is still open.
        Do While serialPort.IsOpen AndAlso serialPort.BytesToRead <> 0
            Cislo = serialPort.ReadByte

            txtDataReceived.Text = CStr(Cislo)

            ' Xko runs 1 to 400 and then wraps to 0, so it always indexes within Y.
            If Xko < 400 Then
                Xko = Xko + 1
            Else
                Xko = 0
            End If

            Y(Xko) = Cislo
        Loop

        Refresh()

    End Sub


    Private Sub PICoscilo_Paint( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.PaintEventArgs) _
    Handles Me.Paint

        Dim GreenPen As New Pen(Color.GreenYellow, 3)
        Dim RedPen As New Pen(Color.Red, 4)

        e.Graphics.Clear(Color.Black)

        Dim Xi As Integer
        ' There are 400 segments, each from sample Xi to Xi+1.
        For Xi = 0 To 399
            If Xi = Xko Then
                ' Screen height is 350 minus the sample, so 0 draws at 350 and 255 at 95. The
                ' segment that starts at the newest sample is red.
                e.Graphics.DrawLine(RedPen, Xi, (350 - Y(Xi)), (Xi + 1), (350 - Y(Xi + 1)))
            Else
                e.Graphics.DrawLine(GreenPen, Xi, (350 - Y(Xi)), (Xi + 1), (350 - Y(Xi + 1)))
            End If
        Next

        GreenPen.Dispose()
        RedPen.Dispose()

    End Sub

End Class
