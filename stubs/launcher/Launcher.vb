' Stand-in for the serial port events of .NET on Windows: Mono on Linux never raises
' SerialPort.DataReceived. This launcher runs the program's own entry point from PICoscilo.exe
' and, on a background thread, raises DataReceived as .NET does, through Mono's internal
' SerialPort.OnDataReceived, for each open SerialPort of the open forms when new bytes have come
' in: once for all that came in together, not again for bytes left unread.
Public Module Launcher

    <STAThread()>
    Public Sub Main(ByVal args() As String)
        StartDataReceivedEvents()
        GetType(Global.PICoscilo.PICoscilo).Assembly.EntryPoint.Invoke(Nothing, New Object() {args})
    End Sub

    Public Sub StartDataReceivedEvents()
        Dim events As New Thread(AddressOf RaiseDataReceived)
        events.IsBackground = True
        events.Start()
    End Sub

    Private Sub RaiseDataReceived()
        Dim inside As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim onDataReceived As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", inside, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim chars As Object = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), inside, Nothing, New Object() {SerialData.Chars}, Nothing)
        ' Unread bytes of each port after the last look: the event is raised only for new ones.
        Dim seen As New Dictionary(Of SerialPort, Integer)
        Do
            Dim raised As Boolean = False
            Try
                For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    For Each field As FieldInfo In form.GetType().GetFields(inside)
                        Dim port As SerialPort = TryCast(field.GetValue(form), SerialPort)
                        If port IsNot Nothing Then
                            Dim unread As Integer = If(port.IsOpen, port.BytesToRead, 0)
                            Dim before As Integer = 0
                            seen.TryGetValue(port, before)
                            If unread > before Then
                                onDataReceived.Invoke(port, New Object() {chars})
                                raised = True
                                unread = If(port.IsOpen, port.BytesToRead, 0)
                            End If
                            seen(port) = unread
                        End If
                    Next
                Next
            Catch ex As Exception
                ' A port closed or a form closed meanwhile: the next round looks again.
            End Try
            If Not raised Then Thread.Sleep(5)
        Loop
    End Sub

End Module
