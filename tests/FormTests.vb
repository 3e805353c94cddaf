Imports Xunit

Public Class FormTests

    <Fact>
    Public Sub GsmInfoReplyFillsTheGsmFields()
        Using host As New Host()
            ' The fields are network name, CSQ 31 (named "sehr gut"), 1 for connected and 0 for no
            ' roaming. Assert.Empty checks that this reply opens no box.
            host.Form.txt_out("$MSG:GSMINFO+1=Telekom.de,31,1,0")
            Assert.Equal("Telekom.de", host.Form.TextBox18.Text)
            Assert.Equal("CSQ = 31, Signal sehr gut", host.Form.TextBox19.Text)
            Assert.Equal("verbunden", host.Form.TextBox20.Text)
            Assert.Equal("Kein Roaming", host.Form.TextBox21.Text)
            Assert.Empty(host.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ApnPresetFillsApnUserAndPassword()
        Using host As New Host()
            ' Index 4 fills APN, user and password together, and the expected values fix which
            ' preset sits at that index.
            host.Form.ComboBox14.SelectedIndex = 4
            Assert.Equal("internet.t-mobile", host.Form.TextBox3.Text)
            Assert.Equal("t-mobile", host.Form.TextBox4.Text)
            Assert.Equal("tm", host.Form.TextBox5.Text)
        End Using
    End Sub
End Class
