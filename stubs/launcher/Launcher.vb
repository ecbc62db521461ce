' Stand-in for the serial port events of .NET on Windows: Mono on Linux never raises
' SerialPort.DataReceived. This launcher runs the program's own entry point from PICoscilo.exe
' and, on a background thread, raises DataReceived as .NET does, through Mono's internal
' SerialPort.OnDataReceived, for each open SerialPort of the open forms that has unread bytes.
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
        Do
            Dim raised As Boolean = False
            Try
                For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    For Each field As FieldInfo In form.GetType().GetFields(inside)
                        Dim port As SerialPort = TryCast(field.GetValue(form), SerialPort)
                        If port IsNot Nothing AndAlso port.IsOpen AndAlso port.BytesToRead > 0 Then
                            onDataReceived.Invoke(port, New Object() {chars})
                            raised = True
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
