' Fills in mobile-data connection settings from a provider list, exports logged track points from
' a grid to KML files, and sends text commands to a tracker over a serial port. Most command
' handlers build a line of the form "$WP+NAME+counter=TextBox22,...", write it with a carriage
' return, raise the counter and log the line to DataGridView2 through AppendGridView. The counter
' lives in Label17.Text and is the state these handlers share: each successful send moves it on,
' so the next command carries a new number. The KML exports read columns of DataGridView1 for as
' many rows as TextBox6 states.
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ComboBox15 to ComboBox19 feed the geofence commands: ComboBox15's item is the fence id,
    ''' ComboBox17's item is sent as it stands, ComboBox16's index is sent zero-based and
    ''' ComboBox18's and ComboBox19's indexes one-based.
    ''' </summary>
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Supplies the coordinates for Button18_Click_1 through the value attributes of the page
    ''' elements with ids "lon" and "lat".
    ''' </summary>
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TextBox3 receives a host name and TextBox4 and TextBox5 two further strings, all set by
    ''' ComboBox14_SelectedIndexChanged.
    ''' </summary>
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Each index from 0 to 10 writes a fixed host name and two strings into the three boxes; the
    ''' strings are left empty for entries that need none. Any other index, including -1 when the
    ''' selection is cleared, leaves the boxes unchanged.
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged
        If ComboBox14.SelectedIndex = 0 Then 'Blau Karte
            TextBox3.Text = "internet.eplus.de"
            TextBox4.Text = "blau"
            TextBox5.Text = "blau"
        End If
        If ComboBox14.SelectedIndex = 1 Then 'simyo Karte
            TextBox3.Text = "internet.eplus.de"
            TextBox4.Text = "simyo"
            TextBox5.Text = "simyo"
        End If
        If ComboBox14.SelectedIndex = 2 Then   'inTouch Karte
            TextBox3.Text = "pinternet.interkom.de"
            TextBox4.Text = ""
            TextBox5.Text = ""
        End If
        If ComboBox14.SelectedIndex = 3 Then 'RTLkom-Mobil
            TextBox3.Text = "mail.partner.de"
            TextBox4.Text = ""
            TextBox5.Text = ""
        End If
        If ComboBox14.SelectedIndex = 4 Then 'T-Mobile Prepaid
            TextBox3.Text = "internet.t-mobile"
            TextBox4.Text = "t-mobile"
            TextBox5.Text = "tm"
        End If
        If ComboBox14.SelectedIndex = 5 Then   'inTouch Prepaid
            ' Indexes 2 and 5 fill in identical values; the two list entries differ only in their
            ' label.
            TextBox3.Text = "pinternet.interkom.de"
            TextBox4.Text = ""
            TextBox5.Text = ""
        End If
        If ComboBox14.SelectedIndex = 6 Then 'Eplus pre
            TextBox3.Text = "internet.eplus.de"
            TextBox4.Text = "eplus"
            TextBox5.Text = "eplus"
        End If
        If ComboBox14.SelectedIndex = 7 Then 'Nettokom/nettokom
            TextBox3.Text = "internet.eplus.de"
            TextBox4.Text = "nettokom"
            TextBox5.Text = "nettokom"
        End If
        If ComboBox14.SelectedIndex = 8 Then 'GlobeTel
            TextBox3.Text = "gprs.gtcom.de"
            TextBox4.Text = ""
            TextBox5.Text = ""
        End If
        If ComboBox14.SelectedIndex = 9 Then 'D2 Call&Surf Time Home&Duo (CallYa)
            TextBox3.Text = "web.vodafone.de"
            TextBox4.Text = ""
            TextBox5.Text = ""
            ' Indexes 9 and 10 share one host and also warn that the card works only with a
            ' separately booked data package.
            MessageBox.Show("Achtung, GPS Tracker funktionieren mit D2 CallYa Karten nur dann, wenn ein separates Internet Paket gebucht wurde.")
        End If
        If ComboBox14.SelectedIndex = 10 Then 'FYVE
            TextBox3.Text = "web.vodafone.de"
            TextBox4.Text = ""
            TextBox5.Text = ""
            MessageBox.Show("Achtung, GPS Tracker funktionieren mit FYVE Karten (D2) nur dann, wenn ein separates Internet Paket gebucht wurde.")
        End If
    End Sub

    ''' <summary>
    ''' Each Placemark takes the row index as name, columns 2 and 5 as description and columns 3 and
    ''' 4 as coordinates. KML reads that coordinate pair as longitude then latitude, with 0 as
    ''' altitude.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click

        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "KML Datei für Google Earth(*.kml)|*.kml"
        SaveFileDialog1.FilterIndex = 2
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Start and end times are kept so that a time element can close the Document with the
            ' duration of the export.
            Dim tStart As DateTime = DateTime.Now
            Dim xmlSettings As New XmlWriterSettings()
            With xmlSettings
                .Indent = True
            End With
            Dim i As Integer
            ' Using disposes the writer at End Using, which flushes and closes the file even when
            ' an exception leaves the block.
            Using writer As XmlWriter = XmlWriter.Create(SaveFileDialog1.FileName, xmlSettings)
                writer.WriteStartDocument()
                writer.WriteStartElement("kml")
                writer.WriteStartElement("Document")

                ' For a count of n in TextBox6, this exports rows 0 to n-2, which is n-1
                ' placemarks. For example, "5" gives rows 0 to 3. A "0", or empty text before any
                ' download, gives no iterations and an empty Document.
                For i = 0 To Val(TextBox6.Text) - 2
                    Try
                        writer.WriteStartElement("Placemark")
                        writer.WriteElementString("name", i)
                        ' For example, column 2 holding "A" and column 5 holding "45" give the
                        ' description "A / 45 kmh".
                        writer.WriteElementString("description", DataGridView1.Rows(i).Cells(2).Value & " / " & DataGridView1.Rows(i).Cells(5).Value & " kmh")
                        writer.WriteStartElement("Point")
                        ' For example, 8.5 in column 3 and 50.1 in column 4 give "8.5,50.1,0".
                        writer.WriteElementString("coordinates", DataGridView1.Rows(i).Cells(3).Value & "," & DataGridView1.Rows(i).Cells(4).Value & ",0")
                        writer.WriteEndElement()
                        writer.WriteEndElement()
                    Catch ex As Exception
                        ' A row that throws (a row deleted from the grid) closes its Placemark,
                        ' shows its index, and the loop moves on to the next row.
                        writer.WriteEndElement()
                        MsgBox(i)
                    End Try

                Next i
                Dim tEnd As DateTime = DateTime.Now
                ' Placed inside Document after all placemarks, this holds both times joined by " -
                ' ", each formatted by the current culture.
                writer.WriteElementString("time", tStart & " - " & tEnd)
                ' These two calls close Document and then kml, in the reverse order of opening;
                ' WriteEndDocument then ends the document.
                writer.WriteEndElement()
                writer.WriteEndElement()
                writer.WriteEndDocument()
            End Using
        End If
        ' This check runs after the save dialog, whether it was confirmed or cancelled, so an
        ' empty or "0" count always ends with this warning.
        If TextBox6.Text = "" Or TextBox6.Text = "0" Then
            MsgBox("Bitte laden Sie zunächst Daten vom Datenlogger herunter, indem Sie auf den Button Auslesen klicken", MsgBoxStyle.Critical, "Warnung")
        End If
    End Sub

    ''' <summary>
    ''' Shows the value in column 3 of the first grid row in a message box.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(DataGridView1.Rows(0).Cells(3).Value)
    End Sub

    ''' <summary>
    ''' Sends the SETEVT geofence command with the point picked in the browser page. Only an empty
    ''' lon stops the send; lat is not checked.
    ''' </summary>
    Private Sub Button18_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim sValue As String = WebBrowser1.Document.GetElementById("lon").GetAttribute("value")
        Dim sValue2 As String = WebBrowser1.Document.GetElementById("lat").GetAttribute("value")
        Dim CmdIndex As Integer
        If sValue = "" Then
            MsgBox("Sie haben keine Koordinate ausgewählt")
        Else
            ' The implicit conversion of the label text to Integer runs before the Try, so a
            ' non-numeric label throws without reaching the Catch.
            CmdIndex = Label17.Text
            ' Example: counter 7, TextBox22 "X", fence id 3, ComboBox16 index 0, lon 8.5, lat
            ' 50.1, ComboBox17 item 100, ComboBox18 index 0 and ComboBox19 index 1 give
            ' "$WP+SETEVT+7=X,3,0,8.5,50.1,100,1,2".
            Dim Command As String = "$WP+SETEVT+" & CmdIndex & "=" & TextBox22.Text & "," & ComboBox15.SelectedItem & "," & ComboBox16.SelectedIndex & "," & sValue & "," & sValue2 & "," & ComboBox17.SelectedItem & "," & ComboBox18.SelectedIndex + 1 & "," & ComboBox19.SelectedIndex + 1 & ""
            Dim CmdText As String = "Setze Geozaun ID " & ComboBox15.SelectedItem
            Try
                ' The handlers that only call Write do not open the port, so a closed port makes
                ' Write throw and the Catch shows the error.
                SerialPort1.Write(Command & vbCr)
                ' The counter advances only after Write returns; if Write throws, the label and
                ' the log keep their old state.
                CmdIndex = CmdIndex + 1
                Label17.Text = CmdIndex
                ' Logs the sent line and its description, with empty text and "1" as the last two
                ' values.
                AppendGridView(DataGridView2, Command, CmdText, "", "1")
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim CmdIndex As Integer = Label17.Text
        ' The fence id is followed by "?" in place of the fence parameters, so this line asks for
        ' one fence's settings and sets nothing.
        Dim Command As String = "$WP+SETEVT+" & CmdIndex & "=" & TextBox22.Text & "," & ComboBox15.SelectedItem & ",?"
        Dim CmdText As String = "Abfrage Geozaun ID " & ComboBox15.SelectedItem
        Try
            SerialPort1.Write(Command & vbCr)
            CmdIndex = CmdIndex + 1
            Label17.Text = CmdIndex
            AppendGridView(DataGridView2, Command, CmdText, "", "1")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Dim CmdIndex As Integer = Label17.Text
        ' Uses 255 in the position where Button20 sends the selected fence id; the log text
        ' records this as all fences deleted.
        Dim Command As String = "$WP+CLEVT+" & CmdIndex & "=" & TextBox22.Text & ",255"
        Dim CmdText As String = "Alle Zäune gelöscht"
        Try
            SerialPort1.Write(Command & vbCr)
            CmdIndex = CmdIndex + 1
            Label17.Text = CmdIndex
            AppendGridView(DataGridView2, Command, CmdText, "", "1")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim CmdIndex As Integer = Label17.Text
        ' With no selection, SelectedItem is Nothing, which concatenates as empty text, so the
        ' line ends in a comma.
        Dim Command As String = "$WP+CLEVT+" & CmdIndex & "=" & TextBox22.Text & "," & ComboBox15.SelectedItem
        Dim CmdText As String = "Geozaun ID " & ComboBox15.SelectedItem & " gelöscht"
        Try
            SerialPort1.Write(Command & vbCr)
            CmdIndex = CmdIndex + 1
            Label17.Text = CmdIndex
            AppendGridView(DataGridView2, Command, CmdText, "", "1")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A second KML export: it checks the count before the dialog opens, writes rows 0 to n-1 (a
    ''' count of "5" gives rows 0 to 4), uses the constant "2" as description, and opens the saved
    ''' file at the end.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TextBox6.Text = "" Or TextBox6.Text = "0" Then
            MsgBox("Bitte laden Sie zunächst Daten vom Datenlogger herunter, indem Sie auf den Button Auslesen klicken", MsgBoxStyle.Critical, "Warnung")

        Else
            Dim DataTable1 = New DataTable
            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.Filter = "KML Datei für Google Earth(*.kml)|*.kml"
            SaveFileDialog1.FilterIndex = 2
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim tStart As DateTime = DateTime.Now
                Dim xmlSettings As New XmlWriterSettings()
                With xmlSettings
                    .Indent = True
                End With
                Dim i As Integer
                Using xmlWriter__1 As XmlWriter = XmlWriter.Create(SaveFileDialog1.FileName, xmlSettings)
                    xmlWriter__1.WriteStartDocument()
                    xmlWriter__1.WriteStartElement("kml")
                    xmlWriter__1.WriteStartElement("Document")

                    ' The subtraction converts TextBox6.Text to a number implicitly; text that is
                    ' not numeric throws here, before any placemark is written.
                    For i = 0 To TextBox6.Text - 1
                        Try
                            xmlWriter__1.WriteStartElement("Placemark")
                            xmlWriter__1.WriteElementString("name", i)
                            xmlWriter__1.WriteElementString("description", "2")
                            xmlWriter__1.WriteStartElement("Point")
                            xmlWriter__1.WriteElementString("coordinates", DataGridView1.Rows(i).Cells(3).Value & "," & DataGridView1.Rows(i).Cells(4).Value & ",0")
                            xmlWriter__1.WriteEndElement()
                            xmlWriter__1.WriteEndElement()
                        Catch ex As Exception
                            ' A failing row only shows its index; the loop then moves on to the
                            ' next row.
                            MsgBox(i)
                        End Try

                    Next i
                    Dim tEnd As DateTime = DateTime.Now
                    xmlWriter__1.WriteElementString("time", tStart & " - " & tEnd)
                    xmlWriter__1.WriteEndElement()
                    xmlWriter__1.WriteEndElement()
                    xmlWriter__1.WriteEndDocument()
                End Using

                ' Process.Start with a file path opens the file in the program that the shell
                ' associates with its extension.
                Process.Start(SaveFileDialog1.FileName)
            End If

        End If

    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Dim CmdIndex As Integer = Label17.Text
        ' The trailing 1 here and the 0 in Button24_Click are the only difference between
        ' switching NMEA output on and off.
        Dim Command As String = "$WP+NMEA+" & CmdIndex & "=" & TextBox22.Text & ",1"
        Dim CmdText As String = "NMEA Ausgabe aktiviert"
        Try
            SerialPort1.Write(Command & vbCr)
            CmdIndex = CmdIndex + 1
            Label17.Text = CmdIndex
            AppendGridView(DataGridView2, Command, CmdText, "", "1")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same steps as the other counter handlers, with a constant last field. Chr(13) is the same
    ''' carriage return as vbCr, and the empty Catch means a failed write leaves the counter
    ''' unchanged with no message.
    ''' </summary>
    Private Sub Button25_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CmdIndex As Integer = Label17.Text
        Dim Command As String = "$WP+VWT+" & CmdIndex & "=" & TextBox22.Text & ",+4940123456789"
        Dim CmdText As String = "Lautloser Anruf"
        Try
            SerialPort1.Write(Command & Chr(13))
            CmdIndex = CmdIndex + 1
            Label17.Text = CmdIndex
            AppendGridView(DataGridView2, Command, CmdText, "", "1")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the port first if it is closed, and logs the command number as the third value.
    ''' Example: a label of 7 sends command number 8, logs 8, and leaves the label at 9.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click

        Dim DeviceCmd As String
        Dim CmdIndex As Integer
        Try
            ' Here the counter is incremented before it goes into the command, so this command
            ' carries the label value plus one. The other $WP handlers send the current value and
            ' increment afterwards, so the label is left one past this number for them.
            CmdIndex = CInt(Label17.Text) + 1
            DeviceCmd = "$WP+TEST+" & CmdIndex & "=" & TextBox22.Text & ""

            If SerialPort1.IsOpen = False Then
                SerialPort1.Open()
            End If

            SerialPort1.Write(DeviceCmd & vbCr)
            AppendGridView(DataGridView2, DeviceCmd, "Diagnose (Akkupannung, GSM)", CmdIndex, "1")
            Label17.Text = CmdIndex + 1
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as Button26_Click with GSMINFO in place of TEST. Because CInt is inside the Try,
    ''' a non-numeric label is caught and shown rather than thrown.
    ''' </summary>
    Private Sub Button11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim DeviceCmd As String
        Dim CmdIndex As Integer
        Try
            CmdIndex = CInt(Label17.Text) + 1
            DeviceCmd = "$WP+GSMINFO+" & CmdIndex & "=" & TextBox22.Text & ""

            If SerialPort1.IsOpen = False Then
                SerialPort1.Open()
            End If

            SerialPort1.Write(DeviceCmd & vbCr)
            AppendGridView(DataGridView2, DeviceCmd, "Detaildiagnose GSM", CmdIndex, "1")
            Label17.Text = CmdIndex + 1
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        Dim CmdIndex As Integer = Label17.Text

        ' Apart from the trailing 0, this line is the same as the one built by Button23_Click.
        Dim Command As String = "$WP+NMEA+" & CmdIndex & "=" & TextBox22.Text & ",0"
        Dim CmdText As String = "NMEA Ausgabe deaktiviert"
        Try
            SerialPort1.Write(Command & vbCr)
            CmdIndex = CmdIndex + 1
            Label17.Text = CmdIndex
            AppendGridView(DataGridView2, Command, CmdText, "", "1")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the counter, TextBox22 and a constant last field; like Button25_Click_1, it ignores
    ''' write errors silently.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CmdIndex As Integer = Label17.Text
        Dim Command As String = "$WP+UNCFG+" & CmdIndex & "=" & TextBox22.Text & ",1661474043"
        Dim CmdText As String = "Gerätekennung gesetzt"
        Try
            SerialPort1.Write(Command & Chr(13))
            CmdIndex = CmdIndex + 1
            Label17.Text = CmdIndex
            AppendGridView(DataGridView2, Command, CmdText, "", "1")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes one complete fixed line in an "@@" format, with no counter, no TextBox22 value and no
    ''' log entry, so Label17 and DataGridView2 stay unchanged.
    ''' </summary>
    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Command0 As String = "@@H53,011691002270620,A21,1,203.0.113.10,80,pinternet.interkom.de,,*C1"
        Dim CmdText As String = "GSM Roaming aktiviert"

        Try
            SerialPort1.Write(Command0 & Chr(13))


        Catch ex As Exception
        End Try


    End Sub

    Private Sub TabPage3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Write with a String sends these characters as they stand, followed by a carriage return;
        ' as in Button28_Click, neither the counter nor the log changes.
        Dim Command0 As String = "40404835332c3031313639313030323237303632302c4132312c312c3231322e3232372e39362e3134362c38302c70696e7465726e65742e696e7465726b6f6d2e64652c2c2a4331"
        Dim CmdText As String = "GSM Roaming aktiviert"

        Try
            SerialPort1.Write(Command0 & Chr(13))

        Catch ex As Exception

        End Try


    End Sub
End Class
