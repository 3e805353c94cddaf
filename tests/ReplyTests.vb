Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>The device's replies, handed to txt_out as the DataReceived handler hands them on.</summary>
Public Class ReplyTests
    ''' <summary>
    ''' Boxes are recorded as "caption|text", so this prefix checks the device-answer caption and
    ''' the start of the text at once.
    ''' </summary>
    Private Const Answer As String = "Antwort Ihres Ortungsgerätes|"

    ''' <summary>The boxes that one reply opens, each as "caption|text".</summary>
    Private Shared Function Boxes(ByVal host As Host, ByVal reply As String) As List(Of String)
        ' Clearing first makes the result hold only this reply's boxes. ToList copies them, so a
        ' later Clear cannot empty a result already returned.
        host.Boxes.Clear()
        ' txt_out runs on the test thread, so each box it opens is modal and closed by Host's
        ' timer before the call returns.
        host.Form.txt_out(reply)
        Return host.Boxes.ToList()
    End Function

    ''' <summary>The command log's row for a reply: label (cell 2) and status (cell 5).</summary>
    Private Shared Function Logged(ByVal host As Host, ByVal reply As String) As String
        ' Cell 4 holds the raw reply. Single fails if the reply was logged twice or not at all, so
        ' each reply passed to Logged must have been fed in exactly once.
        Dim row = host.Form.DataGridView2.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(4).Value) = reply)
        Return row.Cells(2).Value & "|" & row.Cells(5).Value
    End Function

    <Fact>
    Public Sub DeviceIdAndImeiRepliesAreShown()
        Using host As New Host()
            ' The UNCFG reply's first field, 4711, is the device ID; it is shown in the box and
            ' also copied into TextBox24.
            Dim uncfg = "$OK:UNCFG=4711,1234,"
            Assert.StartsWith(Answer & "Die Gerätekennung lautet: 4711" & vbCrLf, Boxes(host, uncfg).Single())
            Assert.Equal("4711", host.Form.TextBox24.Text)
            Assert.Equal("Kennung für GPRS / Portalmodus gesetzt|In Ordnung", Logged(host, uncfg))
            Assert.StartsWith(Answer & "Die IMEI Nummer lautet: 351234567890123" & vbCrLf, Boxes(host, "$OK:IMEI=351234567890123").Single())
        End Using
    End Sub

    <Fact>
    Public Sub EachPowerSaveModeLogsItsOwnText()
        Using host As New Host()
            Dim texts = {"POWER Save Einstellungen verändert", "GPS aus, GSM an, Internet an, Sensor an",
                         "GPS aus, GSM an, Internet aus, Sensor an", "GPS aus, GSM an, Internet aus, Sensor aus"}
            ' Each power-save mode from 0 to 3 logs its own text, and mode 0 logs the general
            ' "settings changed" text.
            For mode = 0 To 3
                Dim reply = "$OK:PSM=" & mode
                Assert.StartsWith(Answer, Boxes(host, reply).Single())
                Assert.Equal(texts(mode) & "|In Ordnung", Logged(host, reply))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RoamingOnAndOff()
        Using host As New Host()
            ' Roaming boxes have an empty caption, so each recorded entry starts with the
            ' separator.
            Assert.Equal({"|Roaming aktiviert"}, Boxes(host, "$OK:ROAMING=1"))
            Assert.Equal("Roaming aktiviert|In Ordnung", Logged(host, "$OK:ROAMING=1"))
            Assert.Equal({"|Roaming deaktiviert"}, Boxes(host, "$OK:ROAMING=0"))
            Assert.Equal("Roaming deaktiviert|In Ordnung", Logged(host, "$OK:ROAMING=0"))
        End Using
    End Sub

    <Fact>
    Public Sub RecordCountIsShownAndDownloadStartIsOnlyLogged()
        Using host As New Host()
            ' "25(100)" gives a stored count of 25, which is shown and logged. "0,0(100)" is the
            ' download-start acknowledgement, which is only logged.
            Assert.Equal({Answer & "Im Datenlogger sind derzeit 25 Datensätze gespeichert."}, Boxes(host, "$OK:DLREC=25(100)"))
            Assert.Equal("Datenlogger: 25 Datensätze gespeichert.|In Ordnung", Logged(host, "$OK:DLREC=25(100)"))
            Assert.Empty(Boxes(host, "$OK:DLREC=0,0(100)"))
            Assert.Equal("Download gestartet|In Ordnung", Logged(host, "$OK:DLREC=0,0(100)"))
        End Using
    End Sub

    <Fact>
    Public Sub LoggerModeIsNamedWithItsValues()
        Using host As New Host()
            ' Worked example: mode 9 with time 60 and distance 100 in fields 2 and 3 and angle 30
            ' in field 6 names all three triggers, joined by "oder".
            Assert.Equal("|Richtungswechsel (30 °) oder Zeit (60 Sekunden) oder Entfernung (100 Meter)", Boxes(host, "$OK:REC=9,60,100,0,0,30").Single())
            Assert.Equal("|Datenlogger deaktiviert", Boxes(host, "$OK:REC=0,0,0,0,0,0").First())
        End Using
    End Sub

    <Fact>
    Public Sub FenceReplyBuildsTheSummaryAndNoOpensNothing()
        Using host As New Host()
            ' No declines the offer to check the fence on a map, so each SETEVT reply opens just
            ' the summary.
            host.Answer = DialogResult.No
            ' Fields: ID 3, active 1, longitude, latitude, radius 500, alarm on 2 (leaving),
            ' storage 3 (logger and sending). The later replies use 0 for off, 1 for entering, and
            ' storage 1 or 2 for logger or sending alone.
            Dim summary = Boxes(host, "$OK:SETEVT=3,1,8.6821,50.1109,500,2,3").Single()
            Assert.Equal("Geozaun überprüfen|Kennung Zaun / Zaun ID: 3" & vbCrLf & "Aktivität: an" & vbCrLf &
                         "Längengrad: 8.6821" & vbCrLf & "Breitengrad: 50.1109" & vbCrLf & "Radius: 500" & vbCrLf &
                         "Alarm bei: Verlassen" & vbCrLf & "Speicherung / Alarm an: Datenlogger und Versand" & vbCrLf & vbCrLf & vbCrLf &
                         "Kontrollieren Sie den Geozaun auf einer Karte, indem Sie auf OK klicken. Hierzu ist jedoch eine Internetverbindung erforderlich.", summary)
            Assert.Equal("Geozaun Einstellungen verändert|In Ordnung", Logged(host, "$OK:SETEVT=3,1,8.6821,50.1109,500,2,3"))
            summary = Boxes(host, "$OK:SETEVT=4,0,8.6821,50.1109,500,1,1").Single()
            Assert.Contains("Aktivität: aus" & vbCrLf, summary)
            Assert.Contains("Alarm bei: Befahren" & vbCrLf, summary)
            Assert.Contains("Speicherung / Alarm an: Datenlogger" & vbCrLf, summary)
            Assert.Contains("Speicherung / Alarm an: Versand (Portal / SMS)" & vbCrLf, Boxes(host, "$OK:SETEVT=5,1,8.6821,50.1109,500,1,2").Single())
        End Using
    End Sub

    <Fact>
    Public Sub ServerSettingsAndDeletedFenceAreNamed()
        Using host As New Host()
            ' From COMMTYPE, field 4 is read as the APN, field 7 as the server and field 8 as the
            ' port.
            Assert.StartsWith(Answer & "Das Ortungsgerät ist auf Server portal.example sowie Portnummer 8080 verbunden. Es verwendet das APN gprs.base.de.",
                              Boxes(host, "$OK:COMMTYPE=0,12,0,gprs.base.de,,,portal.example,8080,30,180,1,,,").Single())
            Assert.StartsWith(Answer & "Der geräteseitige Geozaun mit der ID 3 wurde gelöscht.", Boxes(host, "$OK:CLEVT=3").Single())
        End Using
    End Sub

    <Fact>
    Public Sub DeviceErrorsAreShownAndLoggedAsErrors()
        Using host As New Host()
            ' Device errors share one caption and are logged with a "-" label and the status
            ' Fehler. Code 1 is a wrong password, 2 is a bad parameter, and any other code is
            ' named with its number.
            Dim caption = "Da ist etwas schief gelaufen|"
            Assert.Equal({caption & "Das von Ihnen eingegebene Kennwort ist leider falsch."}, Boxes(host, "$ERR=1"))
            Assert.Equal("-|Fehler", Logged(host, "$ERR=1"))
            Assert.Equal({caption & "Ein oder mehrere Paramater des Befehls sind nicht korrekt."}, Boxes(host, "$ERR=2"))
            Assert.Equal({caption & "Unbekannter Fehler im Gerät, Fehlercode: 7"}, Boxes(host, "$ERR=7"))
        End Using
    End Sub

    <Fact>
    Public Sub MalformedEmptyAndWondeLines()
        Using host As New Host()
            Dim rows = host.Form.DataGridView2.Rows.Count
            ' An IMEI reply with no "=" value gives a generic error box and adds no row to the
            ' command log.
            Assert.Equal({"|Fehler ..."}, Boxes(host, "$OK:IMEI"))
            Assert.Equal(rows, host.Form.DataGridView2.Rows.Count)
            ' An empty line gives its own box. Unknown text such as "Wonderbar 1.2" is echoed in a
            ' box and logged as In Ordnung with a "-" label.
            Assert.EndsWith("|S ist leer", Boxes(host, "").Single())
            Assert.EndsWith("|Wonderbar 1.2", Boxes(host, "Wonderbar 1.2").Single())
            Assert.Equal("-|In Ordnung", Logged(host, "Wonderbar 1.2"))
        End Using
    End Sub

    <Fact>
    Public Sub LivePositionIsListedAndLogged()
        ' Deleting the log first means the later Contains can match only what this run wrote.
        File.Delete("logs/nmea.log")
        Using host As New Host()
            Dim sentence = "$GNRMC,123519,A,4807.038,N,01131.000,E,022.4,084.4,230394,003.1,W*6A"
            ' The box ends with " bei " and the sentence. The position grid shows the sentence
            ' type with its time field, 123519.
            Assert.EndsWith(" bei " & sentence, Boxes(host, sentence).Single())
            Assert.Equal("$GNRMC 123519", host.Form.DataGridView3.Rows(0).Cells(1).Value)
            ' Settle lets the log entry be written before the file is read.
            host.Settle()
            Assert.Contains("," & sentence & ";", File.ReadAllText("logs/nmea.log"))
            ' Under a culture with a decimal point the position is read as well: the one failure
            ' left is the map page, which Mono cannot show.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' Finally puts the thread's culture back, so the tests that run after this one keep
            ' the culture they started with.
            Try
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-CH")
                Assert.Contains("System.NullReferenceException", Boxes(host, sentence).Single())
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Using
    End Sub
End Class
