' On load it calls GetSerialPortNames and points both browser controls at map.html in the startup
' folder. writeLog appends a timestamped line to a file under a relative "logs" folder, and
' writeSerial opens the serial port when needed and sends a command.
Imports System.IO
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetSerialPortNames()
        WebBrowser1.Navigate(Path.Combine(Application.StartupPath, "map.html"))
        WebBrowser2.Navigate(Path.Combine(Application.StartupPath, "map.html"))
    End Sub

    ''' <summary>
    ''' params(0) is the message and params(1) the name of the file under "logs", relative to the
    ''' working directory.
    ''' </summary>
    Sub writeLog(ByVal params)
        ' "logs" resolves against the current working directory, not the startup path used for
        ' map.html.
        If Not System.IO.Directory.Exists("logs") Then
            System.IO.Directory.CreateDirectory("logs")
        End If
        Dim logStream As FileStream
        Dim msg As String = params(0)
        Dim fileName As String = params(1)
        ' Opening with OpenOrCreate ensures the file exists; closing the writer also closes this
        ' stream.
        logStream = New System.IO.FileStream("logs/" & fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
        Dim logWriter As StreamWriter = New StreamWriter(logStream)
        logWriter.Close()
        logStream = New System.IO.FileStream("logs/" & fileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
        logWriter = New StreamWriter(logStream)


        ' Each entry has the form "yyyy-MM-dd HH:mm:ss,message;".
        logWriter.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & "," & msg & ";")
        logWriter.Close()
        logStream.Close()
        logWriter.Dispose()
        logStream.Dispose()
    End Sub
    Sub writeSerial(ByVal params)

        Try
            Dim command As String
            ' Only params(1) is read; params(0) is ignored here.
            command = params(1)
            ' The port is opened on first use and stays open for later calls.
            If Not SerialPort1.IsOpen Then
                SerialPort1.Open()
            End If

            ' The command goes out terminated by a carriage return.
            SerialPort1.Write(command & vbCr)

        Catch ex As Exception
            ' Any failure, including failing to open the port, is shown in a message box instead
            ' of being thrown.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
