' Turns each reply line from the tracking device into user feedback inside txt_out, choosing a
' branch by the line's leading prefix in one long If/ElseIf chain. Acknowledgement replies
' ($OK:..., $ERR, $MSG:...) are split on '=' and ',' and their fields are shown in message boxes,
' copied into text boxes, or logged as rows in DataGridView2 through AppendGridView. RMC position
' sentences go to DataGridView3 and to a background writeLog thread for nmea.log. They are also
' converted from degrees-and-minutes to decimal degrees and passed to the helloWorld script in
' WebBrowser2. The $MSG:Download branch ends a logger download by updating controls and, on
' request, writing DataGridView1 rows into a KML file.
Imports System.IO
Imports System.Xml
Imports System.Threading


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '## Function for populating the message box
    Public Sub txt_out(ByVal s As String)

        ' The outer Try turns any unhandled failure in a branch, such as a missing '=' part or a
        ' non-numeric field, into one generic box instead of letting it reach the caller. Steps of
        ' that branch that ran before the throw, such as boxes or grid rows, have already taken
        ' effect.
        Try


            ' Branches are tested top to bottom and the first matching prefix wins. A new prefix
            ' that begins with an existing one has to be placed before it.
            If s.StartsWith("$OK:IMEI") Then 'Beim Befehl eingabe IMEI   $WMIMEI,<Passwort>,1#

                ' Split("=")(1) takes the text between the first and second '='. For
                ' "$OK:IMEI=123" that is "123". A reply without '=' throws IndexOutOfRange into
                ' the outer handler.
                MessageBox.Show("Die IMEI Nummer lautet: " & s.Split("=")(1) & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")
                AppendGridView(DataGridView2, s, "IMEI Abfrage", "1", "0")

            ElseIf s.StartsWith("$OK:UNCFG") Then    'Wenn der Setnet Befehl eingegeben wird       $WMSETNET,<Passwort>,2,<Kennung>,1,gprs.base.de,,,1#        

                MessageBox.Show("Die Gerätekennung lautet: " & s.Split("=")(1).Split(",")(0) & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")
                AppendGridView(DataGridView2, s, "Kennung für GPRS / Portalmodus gesetzt", "1", "0")
                ' The identifier, which is the first comma field after '=', is shown in the box
                ' and also copied into TextBox24.
                AppendTextBox(TextBox24, s.Split("=")(1).Split(",")(0))


            ElseIf s.StartsWith("$OK:COMMTYPE") Then 'Wenn der Setport Befehl eigegeben wird     $WMSETPORT,<Passwort>,2,,,,,1#

                ' Field indexes count from the text after '=', and empty fields keep their
                ' positions. In the example reply below, field 3 is the APN, field 6 the server
                ' and field 7 the port. This branch adds no grid row.
                MessageBox.Show("Das Ortungsgerät ist auf Server " & s.Split("=")(1).Split(",")(6) & " sowie Portnummer " & s.Split("=")(1).Split(",")(7) & " verbunden. Es verwendet das APN " & s.Split("=")(1).Split(",")(3) & "." & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")

                'Beispiel Antwort bei SetPORT $OK:COMMTYPE=0,12,0,gprs.base.de,,,203.0.113.15,8080,30,180,1,,,


            ElseIf s.StartsWith("$OK:PSM=0") Then
                ' The digit is part of each prefix, so PSM values 0 to 3 each get their own text.
                ' A reply matching none of them reaches the final Else and is not handled there.
                MessageBox.Show("Der Energiesparmodus des Ortungsgerätes wurde abgeschaltet, da dieser die Datenkommunikation über das USB Kabel behindern kann." & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")
                AppendGridView(DataGridView2, s, "POWER Save Einstellungen verändert", "1", "0")
            ElseIf s.StartsWith("$OK:PSM=1") Then
                MessageBox.Show("GPS aus, GSM an, Internet an, Sensor an" & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")
                AppendGridView(DataGridView2, s, "GPS aus, GSM an, Internet an, Sensor an", "1", "0")
            ElseIf s.StartsWith("$OK:PSM=2") Then
                MessageBox.Show("GPS aus, GSM an, Internet aus, Sensor an" & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")
                AppendGridView(DataGridView2, s, "GPS aus, GSM an, Internet aus, Sensor an", "1", "0")
            ElseIf s.StartsWith("$OK:PSM=3") Then
                MessageBox.Show("GPS aus, GSM an, Internet aus, Sensor aus" & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")
                AppendGridView(DataGridView2, s, "GPS aus, GSM an, Internet aus, Sensor aus", "1", "0")

            ElseIf s.StartsWith("$OK:DLREC") Then 'Download gestartet

                ' The count is the text after '=' up to the first '('. Exactly "0,0" marks a
                ' started download and is only logged. Any other value is reported as the number
                ' of stored records.
                Dim strnumber As String = s.Split("=")(1).Split("(")(0)
                If strnumber = "0,0" Then
                    AppendGridView(DataGridView2, s, "Download gestartet", "1", "0")
                Else


                    MessageBox.Show("Im Datenlogger sind derzeit " & s.Split("=")(1).Split("(")(0) & " Datensätze gespeichert.", "Antwort Ihres Ortungsgerätes")
                    AppendGridView(DataGridView2, s, "Datenlogger: " & s.Split("=")(1).Split("(")(0) & " Datensätze gespeichert.", "1", "0")

                End If

            ElseIf s.StartsWith("$GPGGA") Or s.StartsWith("$GPGSV") Or s.StartsWith("$GLGSV") Or s.StartsWith("$GNGSA") Or s.StartsWith("$GPVTG") Then

            ElseIf s.StartsWith("$GNRMC") Then 'Echtzeitdaten

                ' Other NMEA sentences were matched by the empty branch above and are dropped. A
                ' $GNRMC sentence is added raw to DataGridView3.
                AppendGridView(DataGridView3, s, "", "", "1")

                ' Each sentence starts its own background thread running writeLog with an Object
                ' array of line and file name, so file writing is kept off the UI thread.
                ' IsBackground means a pending write does not keep the process alive on exit.
                Dim thrdSaveData2 As New Thread(AddressOf writeLog)
                thrdSaveData2.IsBackground = True
                thrdSaveData2.Start(New Object() {s, "nmea.log"})



                Try

                    ' In RMC, field 3 is latitude and field 5 is longitude (ddmm.mmmm /
                    ' dddmm.mmmm). Both are read with the invariant culture, whose decimal point
                    ' NMEA uses, under any user culture.
                    Dim LonMult As Single = Single.Parse(s.Split(",")(5), System.Globalization.CultureInfo.InvariantCulture)
                    Dim LatMult As Single = Single.Parse(s.Split(",")(3), System.Globalization.CultureInfo.InvariantCulture)


                    ' Floor of value/100 gives the whole degrees. For 5230.1234, 5230.1234/100 =
                    ' 52.301234, which floors to 52.
                    Dim MultMinLat As Single = Math.Floor(LatMult / 100)
                    Dim MultMinLon As Single = Math.Floor(LonMult / 100)

                    ' Subtracting the degrees and multiplying by 100 recovers the minutes,
                    ' 30.1234, rounded to 5 decimal places.
                    Dim RestLat As Single = Math.Round(((LatMult / 100) - MultMinLat) * 100, 5)
                    Dim RestLon As Single = Math.Round(((LonMult / 100) - MultMinLon) * 100, 5)

                    ' Multiplying by 1.66666/100 approximates division by 60: 30.1234 * 0.0166666
                    ' ≈ 0.50205, so 52 + 0.50205 = 52.50205 decimal degrees.
                    Dim EndMinLat As Single = MultMinLat + (Math.Round(((RestLat * 1.66666) / 100), 5))
                    Dim EndMinLon As Single = MultMinLon + (Math.Round(((RestLon * 1.66666) / 100), 5))


                    ' New Object(2) declares three slots because 2 is the upper bound. Only slots
                    ' 0 and 1 are filled, longitude first and latitude second, and that is the
                    ' argument order helloWorld receives.
                    Dim args3 As Object() = New Object(2) {}
                    ' Single.ToString uses the current culture, so a comma decimal separator is
                    ' replaced to hand the script a dot-separated number.
                    args3(0) = EndMinLon.ToString.Replace(",", ".")
                    args3(1) = EndMinLat.ToString.Replace(",", ".")
                    ' InvokeScript needs a loaded page in WebBrowser2. A failure here or in the
                    ' parsing above is caught below and shown with the offending sentence.
                    WebBrowser2.Document.InvokeScript("helloWorld", args3)

                Catch ex As Exception

                    MsgBox(ex.ToString & " bei " & s)

                End Try



            ElseIf s.StartsWith("$GPRMC") Then ' Spezielles Format für Deutschland

                ' $GPRMC logs and converts the position the same way as $GNRMC. However, its
                ' DataGridView3 row is a reduced field list added after the map update, not the
                ' raw sentence.
                Dim thrdSaveData2 As New Thread(AddressOf writeLog)
                thrdSaveData2.IsBackground = True
                thrdSaveData2.Start(New Object() {s, "nmea.log"})

                Try


                    Dim LonMult As Single = Single.Parse(s.Split(",")(5), System.Globalization.CultureInfo.InvariantCulture)
                    Dim LatMult As Single = Single.Parse(s.Split(",")(3), System.Globalization.CultureInfo.InvariantCulture)


                    Dim MultMinLat As Single = Math.Floor(LatMult / 100)
                    Dim MultMinLon As Single = Math.Floor(LonMult / 100)

                    Dim RestLat As Single = Math.Round(((LatMult / 100) - MultMinLat) * 100, 5)
                    Dim RestLon As Single = Math.Round(((LonMult / 100) - MultMinLon) * 100, 5)

                    Dim EndMinLat As Single = MultMinLat + (Math.Round(((RestLat * 1.66666) / 100), 5))
                    Dim EndMinLon As Single = MultMinLon + (Math.Round(((RestLon * 1.66666) / 100), 5))


                    Dim args3 As Object() = New Object(2) {}
                    args3(0) = EndMinLon.ToString.Replace(",", ".")
                    args3(1) = EndMinLat.ToString.Replace(",", ".")

                    WebBrowser2.Document.InvokeScript("helloWorld", args3)

                    ' Standard RMC field positions give date (9), time (1), latitude (3),
                    ' longitude (5), speed over ground (7) and course (8). The row keeps the raw
                    ' ddmm values without hemisphere letters.
                    Dim Logfilestring As String = s.Split(",")(9) & "," & s.Split(",")(1) & "," & s.Split(",")(3) & "," & _
                    s.Split(",")(5) & "," & s.Split(",")(7) & "," & s.Split(",")(8)
                    AppendGridView(DataGridView3, Logfilestring, "", "", "1")


                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace(True)
                    ' The first StackTrace is replaced at once. The one built from ex with file
                    ' information reports the throwing frame's line, which reads 0 when no symbol
                    ' file is available.
                    st = New System.Diagnostics.StackTrace(ex, True)

                    MessageBox.Show("Line: " & st.GetFrame(0).GetFileLineNumber.ToString, "Error")

                End Try


            ElseIf s.StartsWith("$MSG:VER") Then

                MessageBox.Show("Firmware " & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")

            ElseIf s.StartsWith("$OK:CLEVT") Then


                ' Field 0 after '=' is the ID of the deleted fence.
                MessageBox.Show("Der geräteseitige Geozaun mit der ID " & s.Split("=")(1).Split(",")(0) & " wurde gelöscht." & vbCrLf & vbCrLf & "(" & s & ")", "Antwort Ihres Ortungsgerätes")
            ElseIf s.StartsWith("$OK:SETEVT") Then
                'Wenn der Setevt Befehl eigegeben wird     $WMSETEVT,<Passwort>,1,1,-3,52,10,1,1,1,16#

                Dim evtnumber As Integer = s.Split("=")(1).Split(",")(0)
                ' Fields after '=' are ID, on/off, longitude, latitude, radius, alarm mode and
                ' storage target. The Integer ones are converted implicitly, so a non-numeric
                ' value throws into the outer handler. Longitude and latitude stay text and reach
                ' the box and the URL exactly as sent.
                Dim onoffset As Integer = s.Split("=")(1).Split(",")(1)
                Dim evtlon As String = s.Split("=")(1).Split(",")(2)
                Dim evtlat As String = s.Split("=")(1).Split(",")(3)
                Dim evtkreis As Integer = s.Split("=")(1).Split(",")(4)
                Dim evtmode As Integer = s.Split("=")(1).Split(",")(5)
                Dim evtmem As Integer = s.Split("=")(1).Split(",")(6)
                Dim evtstring As String = ""

                evtstring &= "Kennung Zaun / Zaun ID: " & evtnumber & vbCrLf
                ' Only 1 counts as active, and any other value is shown as off.
                If onoffset = 1 Then
                    evtstring &= "Aktivität: an" & vbCrLf
                Else
                    evtstring &= "Aktivität: aus" & vbCrLf
                End If
                evtstring &= "Längengrad: " & evtlon & vbCrLf
                evtstring &= "Breitengrad: " & evtlat & vbCrLf
                evtstring &= "Radius: " & evtkreis & vbCrLf
                ' Mode 1 is shown as alarm on entering, and every other value as alarm on leaving.
                If evtmode = 1 Then
                    evtstring &= "Alarm bei: Befahren" & vbCrLf
                Else
                    evtstring &= "Alarm bei: Verlassen" & vbCrLf
                End If

                ' Storage 1 is the logger and 2 is sending. Any other value is shown as both.
                If evtmem = 1 Then
                    evtstring &= "Speicherung / Alarm an: Datenlogger" & vbCrLf
                Else
                    If evtmem = 2 Then
                        evtstring &= "Speicherung / Alarm an: Versand (Portal / SMS)" & vbCrLf
                    Else
                        evtstring &= "Speicherung / Alarm an: Datenlogger und Versand" & vbCrLf
                    End If

                End If

                evtstring &= vbCrLf & vbCrLf & "Kontrollieren Sie den Geozaun auf einer Karte, indem Sie auf OK klicken. Hierzu ist jedoch eine Internetverbindung erforderlich."

                ' The grid row is added before the dialog, so it is logged whichever button is
                ' pressed.
                AppendGridView(DataGridView2, s, "Geozaun Einstellungen verändert", "1", "0")

                ' Only the Yes branch acts. It opens the fence check page in the default browser,
                ' passing longitude, latitude and radius as query values.
                Dim result = MessageBox.Show(evtstring, "Geozaun überprüfen", MessageBoxButtons.YesNo)
                ' To determine the Return type once the MessageBox was closed simply check the result variable
                If result = DialogResult.Cancel Then

                ElseIf result = DialogResult.No Then

                ElseIf result = DialogResult.Yes Then

                    Process.Start("http://portal.example/external/checkFence.php?lon=" & evtlon & "&lat=" & evtlat & "&radius=" & evtkreis & "")


                End If

            ElseIf s.StartsWith("$OK:ROAMING") Then


                ' The string is compared with the Integer 1 by implicit conversion. "1" reports
                ' roaming enabled, and any other numeric value reports it disabled. Non-numeric
                ' text throws into the outer handler.
                If s.Split("=")(1) = 1 Then
                    AppendGridView(DataGridView2, s, "Roaming aktiviert", "1", "0")
                    MessageBox.Show("Roaming aktiviert")
                Else
                    AppendGridView(DataGridView2, s, "Roaming deaktiviert", "1", "0")
                    MessageBox.Show("Roaming deaktiviert")
                End If

            ElseIf s.StartsWith("$OK:REC") Then

                ' Modus selects which fields describe the logging trigger: field 1 is seconds,
                ' field 2 metres and field 5 degrees of heading change. Example:
                ' "$OK:REC=3,60,100,..." yields "Zeit (60 Sekunden) und Entfernung (100 Meter)".
                Dim Modus As Integer = s.Split("=")(1).Split(",")(0)

                Dim message3 As String

                If Modus = 0 Then

                    MessageBox.Show("Datenlogger deaktiviert")

                ElseIf Modus = 1 Then
                    message3 = "Zeit (" & s.Split("=")(1).Split(",")(1) & " Sekunden)"

                ElseIf Modus = 2 Then
                    message3 = "Entfernung (" & s.Split("=")(1).Split(",")(2) & " Meter)"
                ElseIf Modus = 3 Then
                    message3 = "Zeit (" & s.Split("=")(1).Split(",")(1) & " Sekunden) und Entfernung (" & s.Split("=")(1).Split(",")(2) & " Meter)"
                ElseIf Modus = 4 Then
                    message3 = "Zeit (" & s.Split("=")(1).Split(",")(1) & " Sekunden) oder Entfernung (" & s.Split("=")(1).Split(",")(2) & " Meter)"
                ElseIf Modus = 5 Then
                    message3 = "Richtungswechsel (" & s.Split("=")(1).Split(",")(5) & " °)"
                ElseIf Modus = 6 Then
                    message3 = "Richtungswechsel (" & s.Split("=")(1).Split(",")(5) & " °) oder Zeit (" & s.Split("=")(1).Split(",")(1) & " Sekunden)"
                ElseIf Modus = 7 Then
                    message3 = "Richtungswechsel (" & s.Split("=")(1).Split(",")(5) & " °) oder Entfernung (" & s.Split("=")(1).Split(",")(2) & " Meter)"
                ElseIf Modus = 8 Then
                    message3 = "Richtungswechsel (" & s.Split("=")(1).Split(",")(5) & " °) ODER (Zeit (" & s.Split("=")(1).Split(",")(1) & " Sekunden) UND Entfernung (" & s.Split("=")(1).Split(",")(2) & " Meter))"
                ElseIf Modus = 9 Then
                    message3 = "Richtungswechsel (" & s.Split("=")(1).Split(",")(5) & " °) oder Zeit (" & s.Split("=")(1).Split(",")(1) & " Sekunden) oder Entfernung (" & s.Split("=")(1).Split(",")(2) & " Meter)"
                End If


                ' Mode 0 has shown its own box, and a mode above 9 has no text.
                If message3 <> "" Then MessageBox.Show(message3)

            ElseIf s.StartsWith("$MSG:GSMINFO+") Then


                'Mobiles Netz: +CREG: 2,1,F01E,16F31,6

                Dim netzarray(), netzarray2(), Operator2 As String : Dim csq, creg As Integer : Dim roaming As String
                ' Fields after '=' are operator, CSQ, registration state and roaming flag. Each is
                ' turned into readable text for TextBox18 to TextBox21.
                netzarray2 = s.Split("=")
                netzarray = netzarray2(1).Split(",")

                ' csq and creg are Integer, so these assignments convert the text, and a
                ' non-numeric field throws into the outer handler.
                Operator2 = netzarray(0) : csq = netzarray(1) : creg = netzarray(2) : roaming = netzarray(3)

                Dim csq2, creg2, roaming2 As String
                If csq = "0" Then csq2 = "CSQ = 0, Signal sehr schlecht"
                If csq = "1" Then csq2 = "CSQ = 1, Signal schlecht"
                ' CSQ values 2 to 30 are grouped as acceptable, so CSQ 17 gives "CSQ = 17, Signal
                ' in Ordnung". A value matching none of these tests leaves csq2 as Nothing.
                If csq >= 2 And csq <= 30 Then csq2 = "CSQ = " & csq & ", Signal in Ordnung"
                If csq = 31 Then csq2 = "CSQ = 31, Signal sehr gut"
                If csq = 99 Then csq2 = "CSQ = 99, unbekannt"

                ' Only registration states 0 and 1 get text. Any other state leaves creg2 as
                ' Nothing.
                If creg = 0 Then creg2 = "nicht verbunden"
                If creg = 1 Then creg2 = "verbunden"

                ' Roaming 0 means none, and any other number is shown as data roaming.
                If roaming = 0 Then roaming2 = "Kein Roaming" Else roaming2 = "Datenroaming"

                AppendTextBox(TextBox18, Operator2)
                AppendTextBox(TextBox19, csq2)
                AppendTextBox(TextBox20, creg2)
                AppendTextBox(TextBox21, roaming2)

            ElseIf s.StartsWith("$OK:TEST") Then


                ' The reply needs at least three comma fields after '='. With fewer, test2(1) or
                ' test2(2) throws into the outer handler after TextBox13 has already been filled.
                Dim test = s.Split("=")
                Dim test2 = test(1).Split(",")
                If test2(0) = "0" Then AppendTextBox(TextBox13, "Keine Fehler")       '0: Keine Fehler  1: GSM Fehler 2: GPS Fehler        € Achtung: Das funktioniert nur, wenn der Chipsatz der Pusteile am Gerät nicht angeschlossen ist!

                If test2(0) = "1" Then AppendTextBox(TextBox13, "GSM Fehler")
                If test2(0) = "2" Then AppendTextBox(TextBox13, "GPS Fehler")


                ' Field 1 is shown unchanged in TextBox14.
                AppendTextBox(TextBox14, test2(1))
                If test2(2) = "0" Then        'Sensorstatus 0: Inaktiv 1: Aktiv
                    AppendTextBox(TextBox15, "Inaktiv")
                Else
                    AppendTextBox(TextBox15, "Aktiv")
                End If


            ElseIf s.StartsWith("$ERR") Then

                ' Code 1 means a wrong password and 2 bad parameters. Any other code is shown with
                ' its number, so "$ERR=5" gives the unknown-error text ending in 5.
                Dim errnumber As Integer = s.Split("=")(1)
                Dim errstring As String
                If errnumber = 1 Then
                    errstring = "Das von Ihnen eingegebene Kennwort ist leider falsch."
                ElseIf errnumber = 2 Then
                    errstring = "Ein oder mehrere Paramater des Befehls sind nicht korrekt."
                Else
                    errstring = "Unbekannter Fehler im Gerät, Fehlercode: " & errnumber
                End If
                MessageBox.Show(errstring, "Da ist etwas schief gelaufen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Among DataGridView2 rows added here, only this one passes "0" as the fourth
                ' argument. Every other row passes "1".
                AppendGridView(DataGridView2, s, "-", "0", "0")


            ElseIf s.StartsWith("$MSG:Download") Then


                ' Ends a logger download. Button5 and Button17 are updated through ChangeButton
                ' and VisibleButton, and the finish time is written to TextBox8 before the export
                ' question.
                AppendGridView(DataGridView2, s, "-", "1", "0")
                ChangeButton(Button5, True)
                VisibleButton(Button17, True)
                AppendTextBox(TextBox8, DateTime.Now)
                Dim result = MessageBox.Show("Die Datensätze wurden erfolgreich heruntergeladen. Klicken Sie nun auf 'Ja', um die Daten als KML Export für Google Earth zu speichern / exportieren." & vbCrLf & vbCrLf & "Wollen Sie die Daten nun exportieren?", "Ladevorgang erfolgreich!", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If result = DialogResult.Cancel Then
                    MessageBox.Show("Cancel pressed")
                ElseIf result = DialogResult.No Then
                    MessageBox.Show("Dann eben nicht ;-)")
                ElseIf result = DialogResult.Yes Then


                    Dim saveFileDialog1 As New SaveFileDialog()
                    saveFileDialog1.Filter = "KML Datei für Google Earth(*.kml)|*.kml"
                    saveFileDialog1.FilterIndex = 2



                    ' The export runs only when a file was chosen. XmlWriter.Create replaces an
                    ' existing file at that path, and the Using block closes the writer even if
                    ' writing throws.
                    If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        Dim dtTimeStart As Date = DateTime.Now
                        Dim setting As New XmlWriterSettings()
                        setting.Indent = True

                        Using writer As XmlWriter = XmlWriter.Create(saveFileDialog1.FileName, setting)

                            writer.WriteStartDocument()
                            ' The written tree is kml, then Document, then one Placemark per row
                            ' containing Point and coordinates, and finally a time element.
                            writer.WriteStartElement("kml")
                            writer.WriteStartElement("Document")

                            ' Row count comes from TextBox6. With "100" the loop writes rows 0 to
                            ' 98, which is 99 placemarks. Empty text, left by a download without
                            ' records, writes no rows.
                            For i As Integer = 0 To CInt(Val(TextBox6.Text) - 2)
                                ' A failing row only shows its index and closes its Placemark, and
                                ' the loop continues with the next row.
                                Try
                                    writer.WriteStartElement("Placemark")
                                    writer.WriteElementString("name", i)
                                    ' Columns 2 and 5 of DataGridView1 form the description text.
                                    ' Columns 3 and 4 become the coordinates in that order with
                                    ' altitude 0, and KML reads that text as longitude, latitude,
                                    ' altitude.
                                    writer.WriteElementString("description", DataGridView1.Rows(i).Cells(2).Value & " / " & DataGridView1.Rows(i).Cells(5).Value & " kmh")
                                    writer.WriteStartElement("Point")
                                    writer.WriteElementString("coordinates", DataGridView1.Rows(i).Cells(3).Value & "," & DataGridView1.Rows(i).Cells(4).Value & ",0")
                                    writer.WriteEndElement() ' Point
                                    writer.WriteEndElement() ' Placemark
                                Catch ex As Exception
                                    writer.WriteEndElement() ' Placemark
                                    MsgBox(i)
                                End Try
                            Next

                            Dim dtTimeEnd As Date = DateTime.Now
                            ' Start and end of the export are written as one time element after
                            ' the placemarks, still inside Document.
                            writer.WriteElementString("time", dtTimeStart & " - " & dtTimeEnd)


                            writer.WriteEndElement() ' Document
                            writer.WriteEndElement() ' kml
                            writer.WriteEndDocument()
                        End Using
                    End If
                End If

            Else

                ' Lines that match no prefix are ignored, except an empty line, which shows a box,
                ' and lines beginning with "Wonde", which are shown and logged.
                If s = "" Then
                    MsgBox("S ist leer")
                End If
                If s.StartsWith("Wonde") Then
                    MsgBox(s)
                    AppendGridView(DataGridView2, s, "-", "1", "0")
                End If
            End If

        Catch ex As Exception
            ' The exception details are discarded here; only a fixed text is shown.
            MessageBox.Show("Fehler ...")
        End Try


    End Sub

End Class
