Imports System.IO.Ports
Imports System.Threading
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
    ' The end of the last read that had no line end yet; it starts the next read.
    Private dataRest As String = ""

    ''' <summary>
    ''' SerialPort raises DataReceived on a worker thread, so every control update below goes
    ''' through Invoke or BeginInvoke.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Try
            SerialPort1.NewLine = vbCr
            SerialPort1.ReadTimeout = 25000
            ' The short pause lets more bytes reach the buffer before ReadExisting takes only what
            ' is already there.
            Thread.Sleep(5)
            Dim data As String
            data = dataRest & SerialPort1.ReadExisting
            ' NewLine only affects ReadLine and WriteLine; ReadExisting is split on CR LF, CR or LF
            ' here. The last piece has no line end yet and waits for the rest of its line.
            Dim words() As String = data.Split(New String() {vbCrLf, vbCr, vbLf}, StringSplitOptions.None)
            dataRest = words(words.Count - 1)
            words(words.Count - 1) = ""

            Dim i As Integer
            Dim logfile_content As String
            logfile_content = ""
            For i = 0 To words.Count - 1
                If words(i) <> "" Then
                    If Not words(i).StartsWith("$") Then
                        ' Only lines with 9 or 10 comma fields count as position records; any
                        ' other line that does not start with "$" or "Wonde" is dropped.
                        If words(i).Split(",").Count = 9 Or words(i).Split(",").Count = 10 Then
                            ' Only the first nine fields go to the log, so a tenth field never
                            ' reaches the file.
                            logfile_content = logfile_content + words(i).Split(",")(0) + "," + words(i).Split(",")(1) + "," + words(i).Split(",")(2) + "," + words(i).Split(",")(3) + "," + words(i).Split(",")(4) + "," + words(i).Split(",")(5) + "," + words(i).Split(",")(6) + "," + words(i).Split(",")(7) + "," + words(i).Split(",")(8) + vbNewLine
                            AppendGridView(DataGridView1, words(i), "", "", "1")
                        ElseIf words(i).StartsWith("Wonde") Then
                            ' BeginInvoke queues txt_out on the UI thread without waiting, so the
                            ' serial thread is not held by the UI.
                            Me.BeginInvoke(New mydel(AddressOf txt_out), words(i))
                        End If
                    Else
                        Me.BeginInvoke(New mydel(AddressOf txt_out), words(i))
                    End If
                End If
            Next

            ' The file is written on its own thread so the serial thread keeps reading; as a
            ' background thread it does not keep the program alive on exit.
            If logfile_content <> "" Then
                Dim FileWriter As New Thread(AddressOf Me.writeLog)
                FileWriter.IsBackground = True
                ' writeLog gets one object array holding the text and the file name.
                FileWriter.Start(New Object() {logfile_content, "datalogger.log"})
            End If
            logfile_content = ""

        Catch ex As Exception

        End Try
    End Sub

    Private Sub AppendTextBox(ByVal TB As TextBox, ByVal txt As String)
        'dieser kompliziert aussehende block prüft ob wir auf dem richtigen thread sind, wenn nicht geht er hier rein, 
        'ruft sich dann nochmal selbst auf aber in seinem eigenen thread diesmal.
        'das muss sein um threadübergreifende kommunikation zu ermöglichen.
        If TB.InvokeRequired Then
            TB.Invoke(New AppendTextBoxDelegate(AddressOf AppendTextBox), New Object() {TB, txt})
        Else
            ' Replaces the whole text rather than adding to it.
            TB.Text = txt
        End If
    End Sub

    Private Sub ChangeButton(ByVal but As Button, ByVal state As String)
        'dieser kompliziert aussehende block prüft ob wir auf dem richtigen thread sind, wenn nicht geht er hier rein, 
        'ruft sich dann nochmal selbst auf aber in seinem eigenen thread diesmal.
        'das muss sein um threadübergreifende kommunikation zu ermöglichen.
        If but.InvokeRequired Then
            Try
                but.Invoke(New ChangeButtonDelegate(AddressOf ChangeButton), New Object() {but, state})
            Catch ex As Exception

            End Try

        Else
            ' The string is converted to Boolean implicitly; only "True" or "False" (any case)
            ' work, other text throws.
            but.Enabled = state
        End If
    End Sub

    Private Sub VisibleButton(ByVal but As Button, ByVal state As String)
        'dieser kompliziert aussehende block prüft ob wir auf dem richtigen thread sind, wenn nicht geht er hier rein, 
        'ruft sich dann nochmal selbst auf aber in seinem eigenen thread diesmal.
        'das muss sein um threadübergreifende kommunikation zu ermöglichen.
        If but.InvokeRequired Then
            Try
                but.Invoke(New VisibleButtonDelegate(AddressOf VisibleButton), New Object() {but, state})
            Catch ex As Exception

            End Try
        Else
            If state Then
                but.Visible = True

            Else
                but.Visible = False

            End If

        End If
    End Sub

    Private Sub AppendGridView(ByVal grid As DataGridView, ByVal txt As String, ByVal command_label As String, ByVal counter As String, ByVal direction As String)
        Dim status As String
        'dieser kompliziert aussehende block prüft ob wir auf dem richtigen thread sind, wenn nicht geht er hier rein, 
        'ruft sich dann nochmal selbst auf aber in seinem eigenen thread diesmal.
        'das muss sein um threadübergreifende kommunikation zu ermöglichen.
        If grid.InvokeRequired Then
            Try
                grid.Invoke(New AppendGridDelegate(AddressOf AppendGridView), New Object() {grid, txt, command_label, counter, direction})
            Catch ex As Exception

            End Try
        Else
            Dim value As String
            ' The target table is chosen by the control's Name, so renaming a grid changes which
            ' branch runs.
            If grid.Name = "DataGridView1" Then
                If txt.Split(",")(0) = "An Gerät" Then
                    MessageBox.Show("Fehler Logger: " + txt)
                Else

                    Dim row() As String
                    ' The row number is the count before adding, plus one. The text needs at least
                    ' nine comma fields, else the index throws.
                    row = {grid.Rows.Count + 1, txt.Split(",")(0), txt.Split(",")(1), txt.Split(",")(2), txt.Split(",")(3), txt.Split(",")(4), txt.Split(",")(5), txt.Split(",")(6), txt.Split(",")(7), txt.Split(",")(8)}
                    grid.Rows.Add(row)
                    AppendTextBox(TextBox6, grid.Rows.Count)
                End If
            ElseIf grid.Name = "DataGridView3" Then
                Dim row() As String
                ' Needs at least six comma fields.
                row = {Date.Now, txt.Split(",")(0) + " " + txt.Split(",")(1), txt.Split(",")(2), txt.Split(",")(3), txt.Split(",")(4), txt.Split(",")(5)}
                grid.Rows.Add(row)
                grid.Sort(grid.Columns(0), System.ComponentModel.ListSortDirection.Descending)
                ' Above 100 rows the whole table is emptied, not trimmed to 100.
                If grid.Rows.Count > 100 Then
                    grid.Rows.Clear()
                End If
            Else
                Try
                    ' Takes the number between "+" and "=": "$WP+REC+7=..." splits into "$WP",
                    ' "REC", "7"; "REC" is not numeric, so the third part gives "7".
                    value = txt.Split("=")(0).Split("+")(1)
                    If Not IsNumeric(value) Then
                        value = txt.Split("=")(0).Split("+")(2)
                    End If
                Catch ex As Exception
                    value = ""
                End Try

                ' Only "0" marks an error; the buttons pass "", so their rows read "In Ordnung".
                If counter = "0" Then
                    status = "Fehler"
                Else
                    status = "In Ordnung"
                End If
                Dim row() As String
                If direction = "1" Then
                    row = {Date.Now, "An Gerät", command_label, value, txt, status}
                Else
                    row = {Date.Now, "Von Gerät", command_label, value, txt, status}
                End If
                grid.Rows.Add(row)
                grid.Sort(grid.Columns(0), System.ComponentModel.ListSortDirection.Descending)
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim inc As Integer
        Dim tt As String
        Dim command As String
        Dim item4, item3, item2 As Object
        Dim index As Integer = ComboBox1.SelectedIndex
        item4 = ComboBox4.SelectedItem
        item3 = ComboBox3.SelectedItem
        item2 = ComboBox2.SelectedItem

        ' Label17 holds the running command number. Non-numeric text throws here, outside the Try.
        inc = Label17.Text
        ' Gives "$WP+REC+<n>=<TextBox22>,<index>,<item2>,<item3>,0,0,<item4>". With nothing
        ' selected the index is -1 and the item is empty.
        command = "$WP+REC+" + CStr(inc) + "=" + TextBox22.Text + "," + CStr(index) + "," & item2 & "," & item3 & ",0,0," & item4 & ""
        tt = "Datenlogger aktiviert"

        Try
            ' The device command ends with CR. The number only goes up after Write succeeds, so a
            ' failed send reuses the same number.
            SerialPort1.Write(command + vbCr)
            inc = inc + 1
            Label17.Text = inc
            AppendGridView(DataGridView2, command, tt, "", "1")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim inc As Integer
        Dim command, tt As String
        inc = Label17.Text
        command = "$WP+REC+" + CStr(inc) + "=" + TextBox22.Text + ",0,5,0,0,1,0"
        tt = "Datenlogger deaktiviert"

        Try
            SerialPort1.Write(command + vbCr)
            inc = inc + 1
            Label17.Text = inc
            AppendGridView(DataGridView2, command, tt, "", "1")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim inc As Integer
        Dim command As String
        Dim tt As String
        inc = Label17.Text
        command = "$WP+DLREC+" + CStr(inc) + "=" + TextBox22.Text + ",?"
        tt = "Datenlogger gefüllt?"
        Try
            SerialPort1.Write(command + vbCr)
            inc = inc + 1
            Label17.Text = inc
            AppendGridView(DataGridView2, command, tt, "", "1")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim inc As Integer
        Dim command As String
        Dim tt As String
        inc = Label17.Text
        ' "0,0" starts the download; the device echoes it as "$OK:DLREC=0,0".
        command = "$WP+DLREC+" + CStr(inc) + "=" + TextBox22.Text + ",0,0"
        tt = "Datenlogger auslesen"
        Try
            SerialPort1.Write(command + vbCr)
            inc = inc + 1
            Label17.Text = inc
            AppendGridView(DataGridView2, command, tt, "", "1")
            ' Enabled again by the "$MSG:Download" reply at the end of the download.
            ChangeButton(Button5, False)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub Map_Click(ByVal lat As Double, ByVal lng As Double)
        MsgBox(lat)
    End Sub

    Public Function GetSerialPortNames()
        Dim i As Integer
        i = 0
        ' Items are added without clearing the list first, so calling this again lists ports
        ' twice. The returned count covers this call only.
        For Each sp As String In My.Computer.Ports.SerialPortNames
            ComboBox20.Items.Add(sp)
            i = i + 1
        Next
        Return i
    End Function
    Public Function getSelectedCOM()
        Return ComboBox20.SelectedItem
    End Function
    Private Shared Sub DataReceivedHandler( _
                ByVal sender As Object, _
                ByVal e As SerialDataReceivedEventArgs)
        Dim spL As SerialPort = CType(sender, SerialPort)
        Dim data As String
        data = spL.ReadExisting()
    End Sub
    Private Sub Form1_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged

    End Sub
    Private Sub Form1_BindingContextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.BindingContextChanged

    End Sub
End Class
