Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Text
Imports System.Threading

''' <summary>
''' The device end (/tmp/tk-device) of the stand-in port that stubs/virtual-port makes: reads what
''' the program sent, and writes replies that reach the program through DataReceived, raised as
''' ../shared/host.md says.
''' </summary>
Public Class Device
    ''' <summary>Position records as the device sends them: 9 fields, the 3rd and 4th longitude and latitude.</summary>
    Public Shared ReadOnly Records() As String = {
        "1000000002,20261201100000,8.6821,50.1109,42,90,1,0,0",
        "1000000002,20261201100100,8.6900,50.1200,38,95,1,0,0",
        "1000000002,20261201100200,8.7012,50.1302,51,80,1,0,0"}
    Private Shared ReadOnly Received As New StringBuilder()
    Private Shared ReadOnly Writer As New FileStream("/tmp/tk-device", FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
    Private Shared ReadOnly Reader As Thread = StartReader()

    Private Shared Function StartReader() As Thread
        Dim input As New FileStream("/tmp/tk-device", FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Dim t As New Thread(Sub()
                                Dim buffer(255) As Byte
                                Do
                                    Dim n = input.Read(buffer, 0, buffer.Length)
                                    SyncLock Received
                                        Received.Append(Encoding.ASCII.GetString(buffer, 0, n))
                                    End SyncLock
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Public Shared Sub Clear()
        SyncLock Received
            Received.Clear()
        End SyncLock
    End Sub

    ''' <summary>The next command the device read, with its CR; Nothing after two seconds.</summary>
    Public Shared Function NextCommand() As String
        Dim until = DateTime.Now.AddSeconds(2)
        Do
            SyncLock Received
                Dim text = Received.ToString()
                Dim cr = text.IndexOf(vbCr)
                If cr >= 0 Then
                    Received.Remove(0, cr + 1)
                    Return text.Substring(0, cr + 1)
                End If
            End SyncLock
            Thread.Sleep(10)
        Loop While DateTime.Now < until
        Return Nothing
    End Function

    ''' <summary>Chooses the stand-in port in ComboBox20 and clicks "Diagnose", which opens it.</summary>
    Public Shared Function Connect(ByVal host As Host) As String
        Clear()
        host.Form.ComboBox20.SelectedItem = "/dev/ttyUSB9"
        host.Click(host.Form.Button26)
        Return NextCommand()
    End Function

    ''' <summary>Writes the lines, each ended with CR LF as the device ends them, and raises DataReceived.</summary>
    Public Shared Sub Reply(ByVal host As Host, ByVal ParamArray lines() As String)
        Send(host, String.Join(vbCrLf, lines) & vbCrLf)
    End Sub

    ''' <summary>Writes the text as it is and raises the port's DataReceived.</summary>
    Public Shared Sub Send(ByVal host As Host, ByVal text As String)
        Dim bytes = Encoding.ASCII.GetBytes(text)
        Writer.Write(bytes, 0, bytes.Length)
        Writer.Flush()
        Thread.Sleep(200)
        Dim args = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing)
        GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing).Invoke(host.Form.SerialPort1, New Object() {args})
        host.Settle()
    End Sub
End Class
