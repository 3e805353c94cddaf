' Event handlers and helpers for a form that sends text commands to a device over SerialPort1 and
' opens web pages. Most command handlers build a "$WP+" command from TextBox22 and other fields,
' end it with a carriage return and write it to the port on the UI thread; the query handler
' instead passes its command to writeSerial on a background thread. Label17 holds the command
' number shared by the send and query handlers: sending increments it, querying reuses it. Other
' members change the port name, compute checksums, convert hex text to bytes, and open pages
' tagged with the user's language code.
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.SqlClient


Imports System.IO.Ports
Imports System.Text
Imports System.Data
Imports System.Diagnostics
Imports System.Math
Imports System.Net.Mail

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser

#Region "Dynamic components"

    ' A delegate type for updating a buttons caption 
    Private Delegate Sub AppendTextBoxDelegate(ByVal TB As TextBox, ByVal txt As String)
    Private Delegate Sub ChangeButtonDelegate(ByVal but As Button, ByVal state As String)
    Private Delegate Sub VisibleButtonDelegate(ByVal but As Button, ByVal state As String)
    Private Delegate Sub AppendGridDelegate(ByVal grid As DataGridView, ByVal txt As String, ByVal command_label As String, ByVal counter As String, ByVal direction As String)

    ''' <summary>
    ''' Pairs a numeric ID with display text for list controls.
    ''' </summary>
    Public Class MyComboitem
        Public ReadOnly ID As Integer
        Public ReadOnly Text As String
        Public Sub New(ByVal ID As Integer, ByVal Text As String)
            Me.ID = ID
            Me.Text = Text
        End Sub

        ''' <summary>
        ''' A ComboBox shows an item through ToString, so the user sees Text while ID stays attached
        ''' to the selected item.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Text
        End Function

    End Class

#End Region

#Region "Static components"

    Delegate Sub mydel(ByVal s As String)


    ''' <summary>
    ''' Table-driven CRC over the first nLen bytes of b, so nLen must not exceed b.Length. The
    ''' register starts at &amp;HFFFF and the result is its bitwise complement.
    ''' </summary>
    Private Function getCrc16(ByVal b As Byte(), nLen As Integer) As UInt16
        ' Precomputed CRC-16 lookup table
        Static array As UInt16() = New UInt16() {&H0, &H1189, &H2312, &H329B, &H4624, &H57AD, &H6536, &H74BF, &H8C48, &H9DC1, &HAF5A, &HBED3,
   &HCA6C, &HDBE5, &HE97E, &HF8F7, &H1081, &H108, &H3393, &H221A,
   &H56A5, &H472C, &H75B7, &H643E, &H9CC9, &H8D40, &HBFDB, &HAE52,
   &HDAED, &HCB64, &HF9FF, &HE876, &H2102, &H308B, &H210, &H1399,
   &H6726, &H76AF, &H4434, &H55BD, &HAD4A, &HBCC3, &H8E58, &H9FD1,
   &HEB6E, &HFAE7, &HC87C, &HD9F5, &H3183, &H200A, &H1291, &H318,
   &H77A7, &H662E, &H54B5, &H453C, &HBDCB, &HAC42, &H9ED9, &H8F50,
   &HFBEF, &HEA66, &HD8FD, &HC974, &H4204, &H538D, &H6116, &H709F,
   &H420, &H15A9, &H2732, &H36BB, &HCE4C, &HDFC5, &HED5E, &HFCD7,
   &H8868, &H99E1, &HAB7A, &HBAF3, &H5285, &H430C, &H7197, &H601E,
   &H14A1, &H528, &H37B3, &H263A, &HDECD, &HCF44, &HFDDF, &HEC56,
   &H98E9, &H8960, &HBBFB, &HAA72, &H6306, &H728F, &H4014, &H519D,
   &H2522, &H34AB, &H630, &H17B9, &HEF4E, &HFEC7, &HCC5C, &HDDD5,
   &HA96A, &HB8E3, &H8A78, &H9BF1, &H7387, &H620E, &H5095, &H411C,
   &H35A3, &H242A, &H16B1, &H738, &HFFCF, &HEE46, &HDCDD, &HCD54,
   &HB9EB, &HA862, &H9AF9, &H8B70, &H8408, &H9581, &HA71A, &HB693,
   &HC22C, &HD3A5, &HE13E, &HF0B7, &H840, &H19C9, &H2B52, &H3ADB,
   &H4E64, &H5FED, &H6D76, &H7CFF, &H9489, &H8500, &HB79B, &HA612,
   &HD2AD, &HC324, &HF1BF, &HE036, &H18C1, &H948, &H3BD3, &H2A5A,
   &H5EE5, &H4F6C, &H7DF7, &H6C7E, &HA50A, &HB483, &H8618, &H9791,
   &HE32E, &HF2A7, &HC03C, &HD1B5, &H2942, &H38CB, &HA50, &H1BD9,
   &H6F66, &H7EEF, &H4C74, &H5DFD, &HB58B, &HA402, &H9699, &H8710,
   &HF3AF, &HE226, &HD0BD, &HC134, &H39C3, &H284A, &H1AD1, &HB58,
   &H7FE7, &H6E6E, &H5CF5, &H4D7C, &HC60C, &HD785, &HE51E, &HF497,
   &H8028, &H91A1, &HA33A, &HB2B3, &H4A44, &H5BCD, &H6956, &H78DF,
   &HC60, &H1DE9, &H2F72, &H3EFB, &HD68D, &HC704, &HF59F, &HE416,
   &H90A9, &H8120, &HB3BB, &HA232, &H5AC5, &H4B4C, &H79D7, &H685E,
   &H1CE1, &HD68, &H3FF3, &H2E7A, &HE70E, &HF687, &HC41C, &HD595,
   &HA12A, &HB0A3, &H8238, &H93B1, &H6B46, &H7ACF, &H4854, &H59DD,
   &H2D62, &H3CEB, &HE70, &H1FF9, &HF78F, &HE606, &HD49D, &HC514,
   &HB1AB, &HA022, &H92B9, &H8330, &H7BC7, &H6A4E, &H58D5, &H495C,
   &H3DE3, &H2C6A, &H1EF1, &HF78}

        ' Each step shifts the register right by 8 and XORs in the table entry chosen by the
        ' register's low byte XOR the data byte. For example, with the start value &HFFFF and a
        ' first byte &H41, the index is &HFF Xor &H41 = &HBE.
        Dim wCRC As UInt16 = &HFFFF

        ' With nLen = 0 the loop does not run, and the result is Not &HFFFF = &H0000.
        For ptr As Integer = 0 To nLen - 1
            wCRC = wCRC >> 8 Xor array((wCRC Xor b(ptr)) And 255)
        Next
        Return Not wCRC

    End Function

    ''' <summary>
    ''' Adds the ASCII codes of every character and returns the total as uppercase hex without
    ''' leading zeros. For example, "AB" gives 65 + 66 = 131, returned as "83". Characters outside
    ''' ASCII are encoded as "?" and count as 63.
    ''' </summary>
    Function sumUp(ByVal test As String)

        Dim array() As Byte
        Dim text As String = test
        array = System.Text.Encoding.ASCII.GetBytes(text)
        Dim x As Integer, sum As Integer
        For x = 0 To array.Length - 1
            sum += array(x)
        Next
        Return sum.ToString("X")
    End Function


    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Shows the hex sum of a fixed sample command in a message box.
        MsgBox(sumUp("@@X29,011691002270620,A12,1,0*"))
    End Sub
    ' returns a byte array from a hex string representing a e.g. md5 hash
    ' throws an ArgumentException "h" if the string length is odd,
    ' or some other exception if h is null, contains non-hex chars etc
    Public Function hex2bin(h As String) As Byte()

        If h.Length Mod 2 <> 0 Then
            Throw New ArgumentException("h")
        End If

        ' For an even length the division is exact. For example, "0AFF" gives a 2-byte array
        ' holding &H0A and &HFF.
        Dim result As Byte() = New Byte(h.Length / 2 - 1) {}

        For i As Integer = 0 To result.Length - 1

            ' Each pair of characters is parsed as base-16, so upper and lower case are both
            ' accepted.
            result(i) = Convert.ToByte(h.Substring(i * 2, 2), 16)

        Next

        Return result

    End Function


    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The GetEncoding Method is available as a part of the 
        ' System.Text.Encoding Class.
        Dim MyString As String = "««..•.¡..eø"
        Dim s As String
        s = "GSM Roaming aktiviert"

        Try

            ' SerialPort.Write(String) converts the text to bytes with the port's Encoding, so the
            ' code page set here decides which bytes are sent. Any failure is ignored without a
            ' message.
            SerialPort1.Encoding = System.Text.Encoding.GetEncoding(28605)
            SerialPort1.Write(MyString)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The port is closed first, because SerialPort throws when PortName is changed on an open
    ''' port. Errors here, including from getSelectedCOM, are swallowed.
    ''' </summary>
    Private Sub ComboBox20_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox20.SelectedIndexChanged
        Try
            If SerialPort1.IsOpen = True Then
                SerialPort1.Close()
            Else

            End If
            SerialPort1.PortName = getSelectedCOM()
        Catch ex As Exception

        End Try

    End Sub

    'Portal kostenlos testen wenn die Hardware da ist
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim culture As String
        Dim cultur() As String
        ' The culture name, for example "de-DE", is split on "-" so that only "de" goes into the
        ' URL. For the invariant culture the name is empty, and an empty language value is sent.
        culture = System.Threading.Thread.CurrentThread.CurrentCulture.ToString
        cultur = culture.Split("-"c)
        ' Process.Start with a URL opens it through the shell in the default browser.
        Process.Start("http://portal.gps-portal.example/mobil-portal-demo-ohne-kennwort.php?schluessel=YOUR_DEMO_KEY&urlLanguage=" & cultur(0))
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim culture As String
        Dim cultur() As String
        culture = System.Threading.Thread.CurrentThread.CurrentCulture.ToString
        cultur = culture.Split("-"c)
        Process.Start("http://portal.gps-portal.example/sales.php?utm=tk5000&device=tk5000_config_tool_link_index&language=" & cultur(0))
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub


    Private Sub Button22_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim kommando As String
        Dim befehlsnummer As Integer
        ' The new number is Label17 plus one; for example "4" gives 5 and the command
        ' "$WP+UNCFG+5=...". CInt throws on non-numeric text, and the catch below reports it.
        befehlsnummer = CInt(Label17.Text) + 1
        kommando = "$WP+UNCFG+" & befehlsnummer & "=" & TextBox22.Text & "," & TextBox24.Text & "," & TextBox22.Text & ","

        ' The port is opened only when it is closed. Opening it again while it is open would
        ' throw; a port that cannot be opened is only shown to the user.
        Try
            If SerialPort1.IsOpen Then
            Else
                SerialPort1.Open()
            End If
            SerialPort1.Write(kommando & vbCr)
            AppendGridView(DataGridView2, kommando, "Kennung für GPRS / Portalmodus setzen", befehlsnummer, "1")
            ' The counter advances only after the write and the grid entry succeed, so a failed
            ' send does not use up a number.
            Label17.Text = befehlsnummer
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub

    Private Sub Button28_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        Dim befehlsnummer As Integer
        Dim sendThread As Thread
        ' The query reuses the current number unchanged, so it refers to the last command sent by
        ' Button22.
        befehlsnummer = CInt(Label17.Text)
        Try
            ' The write runs on a background thread so the UI does not wait on the port, and the
            ' thread does not keep the process alive on exit. This Try covers only creating and
            ' starting the thread; exceptions inside writeSerial are not caught here.
            sendThread = New Thread(New ParameterizedThreadStart(AddressOf writeSerial))
            sendThread.IsBackground = True
            ' writeSerial receives one object array holding the port, the command text ending in
            ' ",?" and the selected COM entry, in that order.
            sendThread.Start(New Object() {SerialPort1, "$WP+UNCFG+" & befehlsnummer & "=" & TextBox22.Text & ",?", ComboBox20.SelectedItem})
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button31_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        ' The port must already be open, because SerialPort.Write throws when it is closed; the
        ' failure is only shown to the user. The four power-saving buttons differ only in the
        ' mode digit, 0 to 3.
        Try
            SerialPort1.Write("$WP+PSM=" & TextBox22.Text & ",0,120,1,0" & vbCr)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button30_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        Try
            SerialPort1.Write("$WP+PSM=" & TextBox22.Text & ",1,120,1,0" & vbCr)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button25_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Try
            SerialPort1.Write("$WP+PSM=" & TextBox22.Text & ",2,120,1,0" & vbCr)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button29_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        Try
            SerialPort1.Write("$WP+PSM=" & TextBox22.Text & ",3,120,1,0" & vbCr)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' InvokeScript is very style sensitive, always do serially match functions
        Dim param(2) As Object
        param(0) = New String("8".ToCharArray())
        param(1) = New String("53".ToCharArray())

        ' The page must already be loaded, because Document is Nothing before navigation completes
        ' and this call would throw.
        WebBrowser2.Document.InvokeScript("helloWorld", param)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub


    Private Sub Button32_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        Dim culture As String
        Dim cultur() As String
        culture = System.Threading.Thread.CurrentThread.CurrentCulture.ToString
        cultur = culture.Split("-"c)
        ' Same culture-based link as LinkLabel1, differing only in the device parameter that
        ' identifies this button.
        Process.Start("http://portal.gps-portal.example/sales.php?utm=tk5000&device=tk5000_config_tool_button_testzugang&language=" & cultur(0))

    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Dim culture As String
        Dim cultur() As String
        culture = System.Threading.Thread.CurrentThread.CurrentCulture.ToString
        cultur = culture.Split("-"c)
        ' Same pattern again, with a device value for the demo button.
        Process.Start("http://portal.gps-portal.example/sales.php?utm=tk5000&device=tk5000_config_tool_button_demo&language=" & cultur(0))

    End Sub

    Private Sub Label62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label62.Click
        ' This label and the three below each open a fixed attribution or legal page in the
        ' default browser.
        Process.Start("http://creativecommons.org/licenses/by/3.0/")
    End Sub

    Private Sub Label61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label61.Click
        Process.Start("http://www.flaticon.com")
    End Sub

    Private Sub Label64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label64.Click
        Process.Start("http://www.openstreetmap.org/copyright")
    End Sub

    Private Sub Label66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label66.Click
        Process.Start("https://www.google.com/intl/en_US/help/legalnotices_maps.html")
    End Sub
#End Region

End Class
