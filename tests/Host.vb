Imports System.Reflection
Imports System.Windows.Forms
Imports TK5000_SPT10_Datalogger_Reader

''' <summary>
''' A shown Form1, driven as ../shared/host.md says: every modal box that the form opens is read
''' (caption and text) and answered from a Timer on the test's thread, and so is a file dialog
''' (SaveAs).
''' </summary>
Public Class Host
    Implements IDisposable

    Public ReadOnly Form As New Form1()
    Public ReadOnly Boxes As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Private FileDialog As Action(Of Form)
    Private ReadOnly Ticker As New Timer() With {.Interval = 50}

    Public Sub New()
        AddHandler Ticker.Tick, AddressOf CloseBoxes
        Ticker.Start()
        Form.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Each box as "caption|text".</summary>
    Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms
            If open Is Form Then Continue For
            Dim text = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Boxes.Add(open.Text & "|" & CStr(text.GetValue(open)))
                open.DialogResult = Answer
                open.Close()
            ElseIf FileDialog IsNot Nothing Then
                FileDialog(open)
            End If
            Exit For
        Next
    End Sub

    ''' <summary>Answers the next file dialog: "Save" under the path given, or "Cancel" for Nothing.</summary>
    Public Sub SaveAs(ByVal path As String)
        FileDialog = Sub(dialog)
                         FileDialog = Nothing
                         Dim controls = dialog.Controls.Cast(Of Control)()
                         If path IsNot Nothing Then
                             controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                         End If
                         controls.OfType(Of Button)().First(Function(b) b.Text = If(path Is Nothing, "Cancel", "Save")).PerformClick()
                     End Sub
    End Sub

    ''' <summary>Clicks a button as a user would: on its own tab page, which PerformClick needs.</summary>
    Public Sub Click(ByVal button As Button)
        Form.TabControl1.SelectedTab = CType(button.Parent, TabPage)
        button.PerformClick()
    End Sub

    ''' <summary>Lets queued calls (BeginInvoke) and background writers finish.</summary>
    Public Sub Settle(Optional ByVal ms As Integer = 300)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        If Form.SerialPort1.IsOpen Then Form.SerialPort1.Close()
        Form.Close()
        Form.Dispose()
    End Sub
End Class
