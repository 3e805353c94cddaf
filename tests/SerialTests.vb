Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class SerialTests

    <Fact>
    Public Sub DiagnoseSendsTheTestCommandOnTheChosenPort()
        Using host As New Host()
            ' The port list must offer /dev/ttyUSB9, the port that Device.Connect selects.
            Assert.Contains("/dev/ttyUSB9", host.Form.ComboBox20.Items.Cast(Of String)())
            host.Form.TextBox22.Text = "0000"
            ' Connect returns the first command the device read: TEST with sequence 1 and the
            ' password. The log row records it as sent to the device, and Label17 moves on to 2.
            Assert.Equal("$WP+TEST+1=0000" & vbCr, Device.Connect(host))
            Assert.Equal("An Gerät", host.Form.DataGridView2.Rows(0).Cells(1).Value)
            Assert.Equal("$WP+TEST+1=0000", host.Form.DataGridView2.Rows(0).Cells(4).Value)
            Assert.Equal("2", host.Form.Label17.Text)
            Dim other = host.Form.ComboBox20.Items.Cast(Of String)().First(Function(p) p <> "/dev/ttyUSB9")
            ' Choosing another port closes the open one and renames SerialPort1 without reopening
            ' it.
            host.Form.ComboBox20.SelectedItem = other
            Assert.False(host.Form.SerialPort1.IsOpen)
            Assert.Equal(other, host.Form.SerialPort1.PortName)
            ' A power-saving mode chosen while the port is closed is refused with a message.
            host.Click(host.Form.Button31)
            Assert.Single(host.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub EachCommandButtonWritesItsOwnCommand()
        Using host As New Host()
            Dim f = host.Form
            f.TextBox22.Text = "1234"
            f.TextBox24.Text = "4711"
            ' These settings feed Button1's REC command: mode 3, time 60, distance 100 and angle
            ' 30.
            f.ComboBox1.SelectedIndex = 3
            f.ComboBox2.SelectedItem = "60"
            f.ComboBox3.SelectedItem = "100"
            f.ComboBox4.SelectedItem = "30"
            f.ComboBox15.SelectedItem = "2"
            f.ComboBox20.SelectedItem = "/dev/ttyUSB9"
            ' Clear drops any bytes read before, so NextCommand sees only the commands these
            ' clicks send.
            Device.Clear()
            ' Each entry holds the button, the exact command without its CR, and Label17
            ' afterwards. Some commands, such as the PSM ones, carry no sequence number and leave
            ' Label17 at 11.
            Dim expected = New Object()() {
                New Object() {f.Button11, "$WP+GSMINFO+1=1234", "2"},
                New Object() {f.Button1, "$WP+REC+2=1234,3,60,100,0,0,30", "3"},
                New Object() {f.Button2, "$WP+REC+3=1234,0,5,0,0,1,0", "4"},
                New Object() {f.Button3, "$WP+DLREC+4=1234,?", "5"},
                New Object() {f.Button19, "$WP+SETEVT+5=1234,2,?", "6"},
                New Object() {f.Button20, "$WP+CLEVT+6=1234,2", "7"},
                New Object() {f.Button21, "$WP+CLEVT+7=1234,255", "8"},
                New Object() {f.Button22, "$WP+UNCFG+9=1234,4711,1234,", "9"},
                New Object() {f.Button23, "$WP+NMEA+9=1234,1", "10"},
                New Object() {f.Button24, "$WP+NMEA+10=1234,0", "11"},
                New Object() {f.Button28, "$WP+UNCFG+11=1234,?", "11"},
                New Object() {f.Button31, "$WP+PSM=1234,0,120,1,0", "11"},
                New Object() {f.Button30, "$WP+PSM=1234,1,120,1,0", "11"},
                New Object() {f.Button25, "$WP+PSM=1234,2,120,1,0", "11"},
                New Object() {f.Button29, "$WP+PSM=1234,3,120,1,0", "11"}}
            For Each c In expected
                host.Click(CType(c(0), Button))
                Assert.Equal(CStr(c(1)) & vbCr, Device.NextCommand())
                Assert.Equal(CStr(c(2)), f.Label17.Text)
            Next
            ' None of the fifteen commands opens a box while the port is open.
            Assert.Empty(host.Boxes)
            ' A listed port that is gone by now (the tracker unplugged) is refused with a message.
            f.ComboBox20.Items.Add("/dev/ttyUSB8")
            ' /dev/ttyUSB8 is listed but does not exist, so Button22 gets a message box instead of
            ' writing.
            f.ComboBox20.SelectedItem = "/dev/ttyUSB8"
            host.Click(f.Button22)
            Assert.Single(host.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub RepliesFillTheDiagnosisAndTheRecords()
        ' The log is deleted so the Contains checks below see only this run's records.
        File.Delete("logs/datalogger.log")
        Using host As New Host()
            Device.Connect(host)
            ' TEST reply fields: 0 shows as Keine Fehler, 4.1V is the voltage, and 1 shows as
            ' Aktiv.
            Device.Reply(host, "$OK:TEST=0,4.1V,1")
            Assert.Equal("Keine Fehler", host.Form.TextBox13.Text)
            Assert.Equal("4.1V", host.Form.TextBox14.Text)
            Assert.Equal("Aktiv", host.Form.TextBox15.Text)

            ' Each record adds a grid row whose cells 3 and 4 hold longitude and latitude, and
            ' TextBox6 tracks the row count.
            Device.Reply(host, Device.Records(0), Device.Records(1))
            Dim grid = host.Form.DataGridView1
            Assert.Equal("8.6821", grid.Rows(0).Cells(3).Value)
            Assert.Equal("50.1200", grid.Rows(1).Cells(4).Value)
            Assert.Equal(grid.Rows.Count.ToString(), host.Form.TextBox6.Text)
            Dim log = File.ReadAllText("logs/datalogger.log")
            Assert.Contains(Device.Records(0), log)
            Assert.Contains(Device.Records(1), log)
            ' The log file is closed again after each entry.
            Using exclusive As New FileStream("logs/datalogger.log", FileMode.Open, FileAccess.Read, FileShare.None)
            End Using

            ' A record that reaches the port in two pieces, and lines ended with CR alone, are read whole.
            Device.Send(host, Device.Records(2).Substring(0, 20))
            ' The first 20 characters arrive in an earlier DataReceived. This call completes the
            ' record and adds another, each ended by CR alone.
            Device.Send(host, Device.Records(2).Substring(20) & vbCr & Device.Records(0) & vbCr)
            ' Both records are appended after the first two, as rows 2 and 3.
            Assert.Equal("8.7012", grid.Rows(2).Cells(3).Value)
            Assert.Equal("50.1109", grid.Rows(3).Cells(4).Value)
        End Using
    End Sub
End Class
