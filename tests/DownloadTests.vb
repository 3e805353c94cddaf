Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Xunit

Public Class DownloadTests

    ''' <summary>
    ''' Descendants with a plain name matches only elements in no namespace, so these checks need
    ''' the export to write its KML elements without one. A file whose Document is empty gives an
    ''' empty array.
    ''' </summary>
    Private Shared Function Coordinates(ByVal kml As String) As String()
        Return XDocument.Load(kml).Descendants("coordinates").Select(Function(c) c.Value).ToArray()
    End Function

    <Fact>
    Public Sub AuslesenDownloadsTheRecordsAndExportsThemAsKml()
        ' A full path makes the text typed into the save dialog and the later File and XDocument
        ' calls name the same file. Deleting it first keeps a file from an earlier run from
        ' passing the coordinate check.
        Dim kml = Path.GetFullPath("download.kml")
        File.Delete(kml)
        Using host As New Host()
            host.Form.TextBox22.Text = "1234"
            Device.Connect(host)
            ' Device.Connect's TEST command used sequence number 1, so the download command
            ' carries 2. Button5 stays disabled until the download has ended.
            host.Click(host.Form.Button5)
            Assert.Equal("$WP+DLREC+2=1234,0,0" & vbCr, Device.NextCommand())
            Assert.False(host.Form.Button5.Enabled)

            ' This lower bound is one second early, so a timestamp that TextBox8 shows only to the
            ' second still falls in the range.
            Dim started = DateTime.Now.AddSeconds(-1)
            ' Both answers must be set before Reply, because the success box and the save dialog
            ' that follows it open and are answered while Reply settles the form.
            host.Answer = DialogResult.Yes
            host.SaveAs(kml)
            ' The acknowledgement, the three records and the end message go out in one write. The
            ' end message re-enables Button5, shows Button17 and opens the success box.
            Device.Reply(host, {"$OK:DLREC=0,0"}.Concat(Device.Records).Concat({"$MSG:Download beendet"}).ToArray())
            Assert.True(host.Form.Button5.Enabled)
            Assert.True(host.Form.Button17.Visible)
            Assert.InRange(DateTime.Parse(host.Form.TextBox8.Text), started, DateTime.Now)
            ' Single also checks that no other box opened during the whole download.
            Assert.Equal("Ladevorgang erfolgreich!", host.Boxes.Single().Split("|"c)(0))
            Assert.Contains(host.Form.DataGridView2.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells(2).Value) = "Download gestartet")
            ' Each record's fields 3 and 4 become one longitude,latitude,0 triple, in the order
            ' the records arrived.
            Assert.Equal({"8.6821,50.1109,0", "8.6900,50.1200,0", "8.7012,50.1302,0"}, Coordinates(kml))
        End Using
    End Sub

    <Fact>
    Public Sub KmlExportWarnsWithoutRowsAndExportsTheRows()
        Dim kml = Path.GetFullPath("export.kml")
        File.Delete(kml)
        Using host As New Host()
            host.Answer = DialogResult.No
            ' With No as the answer, the success box for this end message leads to no export.
            ' Clearing the boxes afterwards leaves only Button17's warning to check.
            host.Form.txt_out("$MSG:Download")
            host.Boxes.Clear()
            ' Cancel in the dialog that Button17 opens: with no rows the warning still follows and
            ' no file is written.
            host.SaveAs(Nothing)
            host.Click(host.Form.Button17)
            Assert.Equal({"Warnung|Bitte laden Sie zunächst Daten vom Datenlogger herunter, indem Sie auf den Button Auslesen klicken"}, host.Boxes)
            Assert.False(File.Exists(kml))
            ' Saved with no rows: an empty Document, then the same warning.
            host.Boxes.Clear()
            ' This time the dialog is answered with Save, so the empty grid is written as a
            ' Document without coordinates before the same warning.
            host.SaveAs(kml)
            host.Click(host.Form.Button17)
            Assert.Equal({"Warnung|Bitte laden Sie zunächst Daten vom Datenlogger herunter, indem Sie auf den Button Auslesen klicken"}, host.Boxes)
            Assert.Empty(Coordinates(kml))
            ' The end of a download that brought no records exports the same way.
            host.Boxes.Clear()
            File.Delete(kml)
            ' With Yes as the answer, a download end that brought no records opens the save dialog
            ' and writes an empty Document.
            host.Answer = DialogResult.Yes
            host.SaveAs(kml)
            host.Form.txt_out("$MSG:Download")
            Assert.Equal("Ladevorgang erfolgreich!", host.Boxes.Single().Split("|"c)(0))
            Assert.Empty(Coordinates(kml))

            Device.Connect(host)
            ' Only two records arrive, so Button17 exports exactly these two rows and in this
            ' order.
            Device.Reply(host, Device.Records(0), Device.Records(1))
            File.Delete(kml)
            host.SaveAs(kml)
            host.Click(host.Form.Button17)
            Assert.Equal({"8.6821,50.1109,0", "8.6900,50.1200,0"}, Coordinates(kml))
        End Using
    End Sub

    <Fact>
    Public Sub RowsDeletedBeforeTheExportLeaveEachPlacemarkWhole()
        Dim kml = Path.GetFullPath("deleted.kml")
        Using host As New Host()
            Device.Connect(host)
            Device.Reply(host, Device.Records)
            ' Two of the three rows are deleted before either export path runs.
            host.Form.DataGridView1.Rows.RemoveAt(0)
            host.Form.DataGridView1.Rows.RemoveAt(0)
            host.Answer = DialogResult.Yes
            ' The same trimmed grid is exported once through the download's end message and once
            ' through Button17.
            For Each export In {"download", "Button17"}
                host.Boxes.Clear()
                File.Delete(kml)
                host.SaveAs(kml)
                If export = "download" Then Device.Reply(host, "$MSG:Download beendet") Else host.Click(host.Form.Button17)
                Assert.Contains(host.Boxes, Function(b) b.EndsWith("|2"))
                Dim document = XDocument.Load(kml)
                ' Every Placemark and time element must be a direct child of Document, so deleted
                ' rows leave no element split or nested.
                Assert.All(document.Descendants("Placemark").Concat(document.Descendants("time")), Sub(e) Assert.Equal("Document", e.Parent.Name.LocalName))
            Next
        End Using
    End Sub
End Class
