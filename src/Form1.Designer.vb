<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox20 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox17 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ComboBox18 = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboBox19 = New System.Windows.Forms.ComboBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.ComboBox20)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBox22)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Button26)
        Me.TabPage1.Controls.Add(Me.Button11)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TextBox13)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.TextBox14)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.TextBox15)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.TextBox18)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.TextBox19)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.TextBox20)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.TextBox21)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Button31)
        Me.TabPage1.Controls.Add(Me.Button30)
        Me.TabPage1.Controls.Add(Me.Button25)
        Me.TabPage1.Controls.Add(Me.Button29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Verbindung und Diagnose"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Anschluss:"
        '
        'ComboBox20
        '
        Me.ComboBox20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox20.Location = New System.Drawing.Point(150, 12)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(150, 21)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Gerätekennwort:"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(150, 42)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(150, 20)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Befehlsnummer:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(150, 75)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "0"
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(12, 102)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(130, 23)
        Me.Button26.Text = "Diagnose"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(150, 102)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(150, 23)
        Me.Button11.Text = "GSM Detaildiagnose"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Fehlerstatus:"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(150, 142)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Size = New System.Drawing.Size(150, 20)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 175)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Akkuspannung:"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(150, 172)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Size = New System.Drawing.Size(150, 20)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 205)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Sensor:"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(150, 202)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.Size = New System.Drawing.Size(150, 20)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(340, 145)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Netzbetreiber:"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(450, 142)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.ReadOnly = True
        Me.TextBox18.Size = New System.Drawing.Size(200, 20)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(340, 175)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Signal:"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(450, 172)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.ReadOnly = True
        Me.TextBox19.Size = New System.Drawing.Size(200, 20)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(340, 205)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Netz:"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(450, 202)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.ReadOnly = True
        Me.TextBox20.Size = New System.Drawing.Size(200, 20)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(340, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Roaming:"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(450, 232)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.ReadOnly = True
        Me.TextBox21.Size = New System.Drawing.Size(200, 20)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 275)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Energiesparmodus:"
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(12, 302)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(380, 23)
        Me.Button31.Text = "Modus 0: Energiesparmodus aus"
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(12, 332)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(380, 23)
        Me.Button30.Text = "Modus 1: GPS aus, GSM an, Internet an, Sensor an"
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(12, 362)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(380, 23)
        Me.Button25.Text = "Modus 2: GPS aus, GSM an, Internet aus, Sensor an"
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(12, 392)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(380, 23)
        Me.Button29.Text = "Modus 3: GPS aus, GSM an, Internet aus, Sensor aus"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.ComboBox1)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.ComboBox2)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.ComboBox3)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.ComboBox4)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Controls.Add(Me.DataGridView1)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.TextBox6)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.TextBox8)
        Me.TabPage2.Controls.Add(Me.Button17)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "Datenlogger"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Modus:"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(150, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(330, 21)
        Me.ComboBox1.Items.AddRange(New Object() {"Datenlogger deaktiviert", "Zeit", "Entfernung", "Zeit und Entfernung", "Zeit oder Entfernung", "Richtungswechsel", "Richtungswechsel oder Zeit", "Richtungswechsel oder Entfernung", "Richtungswechsel oder (Zeit und Entfernung)", "Richtungswechsel oder Zeit oder Entfernung"})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 45)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Zeit (Sekunden):"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(150, 42)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox2.Items.AddRange(New Object() {"10", "30", "60", "120", "300", "600"})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Entfernung (Meter):"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Location = New System.Drawing.Point(150, 72)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox3.Items.AddRange(New Object() {"50", "100", "200", "500", "1000"})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 105)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Richtungswechsel (°):"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Location = New System.Drawing.Point(150, 102)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox4.Items.AddRange(New Object() {"15", "30", "45", "90"})
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(520, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(260, 23)
        Me.Button1.Text = "Datenlogger einschalten"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(520, 42)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(260, 23)
        Me.Button2.Text = "Datenlogger ausschalten"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(520, 72)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(260, 23)
        Me.Button3.Text = "Anzahl gespeicherter Datensätze abfragen"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(520, 102)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(260, 23)
        Me.Button5.Text = "Auslesen"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 135)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(770, 300)
        Me.DataGridView1.Columns.Add("DataGridView1_0", "Nr")
        Me.DataGridView1.Columns.Add("DataGridView1_1", "Kennung")
        Me.DataGridView1.Columns.Add("DataGridView1_2", "Zeit")
        Me.DataGridView1.Columns.Add("DataGridView1_3", "Längengrad")
        Me.DataGridView1.Columns.Add("DataGridView1_4", "Breitengrad")
        Me.DataGridView1.Columns.Add("DataGridView1_5", "Geschwindigkeit (km/h)")
        Me.DataGridView1.Columns.Add("DataGridView1_6", "Feld 6")
        Me.DataGridView1.Columns.Add("DataGridView1_7", "Feld 7")
        Me.DataGridView1.Columns.Add("DataGridView1_8", "Feld 8")
        Me.DataGridView1.Columns.Add("DataGridView1_9", "Feld 9")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 448)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Zeilen:"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(70, 445)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(80, 20)
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(170, 448)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Download beendet:"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(290, 445)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(180, 20)
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(520, 443)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(260, 23)
        Me.Button17.Text = "Als KML exportieren"
        Me.Button17.Visible = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.WebBrowser1)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.ComboBox15)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.ComboBox16)
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TabPage3.Controls.Add(Me.ComboBox17)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.ComboBox18)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.ComboBox19)
        Me.TabPage3.Controls.Add(Me.Button18)
        Me.TabPage3.Controls.Add(Me.Button19)
        Me.TabPage3.Controls.Add(Me.Button20)
        Me.TabPage3.Controls.Add(Me.Button21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "Geozaun"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(12, 12)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(450, 420)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(480, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Zaun-ID:"
        '
        'ComboBox15
        '
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.Location = New System.Drawing.Point(620, 12)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox15.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(480, 45)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Zaun:"
        '
        'ComboBox16
        '
        Me.ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox16.Location = New System.Drawing.Point(620, 42)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox16.Items.AddRange(New Object() {"aus", "an"})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(480, 75)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Radius (Meter):"
        '
        'ComboBox17
        '
        Me.ComboBox17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox17.Location = New System.Drawing.Point(620, 72)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox17.Items.AddRange(New Object() {"100", "200", "500", "1000", "5000"})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(480, 105)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Alarm bei:"
        '
        'ComboBox18
        '
        Me.ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox18.Location = New System.Drawing.Point(620, 102)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox18.Items.AddRange(New Object() {"Befahren", "Verlassen"})
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(480, 135)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Speicherung / Alarm an:"
        '
        'ComboBox19
        '
        Me.ComboBox19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox19.Location = New System.Drawing.Point(620, 132)
        Me.ComboBox19.Name = "ComboBox19"
        Me.ComboBox19.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox19.Items.AddRange(New Object() {"Datenlogger", "Versand (Portal / SMS)", "Datenlogger und Versand"})
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(480, 172)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(310, 23)
        Me.Button18.Text = "Geozaun aus der Karte setzen"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(480, 202)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(310, 23)
        Me.Button19.Text = "Geozaun abfragen"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(480, 232)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(310, 23)
        Me.Button20.Text = "Geozaun dieser ID löschen"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(480, 262)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(310, 23)
        Me.Button21.Text = "Alle Geozäune löschen"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Button23)
        Me.TabPage4.Controls.Add(Me.Button24)
        Me.TabPage4.Controls.Add(Me.WebBrowser2)
        Me.TabPage4.Controls.Add(Me.DataGridView3)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "Live-Position"
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(12, 12)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(160, 23)
        Me.Button23.Text = "NMEA-Ausgabe an"
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(180, 12)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(160, 23)
        Me.Button24.Text = "NMEA-Ausgabe aus"
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Location = New System.Drawing.Point(12, 45)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.Size = New System.Drawing.Size(360, 400)
        '
        'DataGridView3
        '
        Me.DataGridView3.Location = New System.Drawing.Point(380, 45)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(410, 400)
        Me.DataGridView3.Columns.Add("DataGridView3_0", "Empfangen")
        Me.DataGridView3.Columns.Add("DataGridView3_1", "Datum und Zeit")
        Me.DataGridView3.Columns.Add("DataGridView3_2", "Breitengrad")
        Me.DataGridView3.Columns.Add("DataGridView3_3", "Längengrad")
        Me.DataGridView3.Columns.Add("DataGridView3_4", "Geschwindigkeit")
        Me.DataGridView3.Columns.Add("DataGridView3_5", "Kurs")
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label24)
        Me.TabPage5.Controls.Add(Me.ComboBox14)
        Me.TabPage5.Controls.Add(Me.Label25)
        Me.TabPage5.Controls.Add(Me.TextBox3)
        Me.TabPage5.Controls.Add(Me.Label26)
        Me.TabPage5.Controls.Add(Me.TextBox4)
        Me.TabPage5.Controls.Add(Me.Label27)
        Me.TabPage5.Controls.Add(Me.TextBox5)
        Me.TabPage5.Controls.Add(Me.TextBox1)
        Me.TabPage5.Controls.Add(Me.Label28)
        Me.TabPage5.Controls.Add(Me.TextBox24)
        Me.TabPage5.Controls.Add(Me.Button22)
        Me.TabPage5.Controls.Add(Me.Button28)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "APN und Portal"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(12, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Netz / Karte:"
        '
        'ComboBox14
        '
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.Location = New System.Drawing.Point(150, 12)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(250, 21)
        Me.ComboBox14.Items.AddRange(New Object() {"Blau", "simyo", "inTouch", "RTLkom-Mobil", "T-Mobile Prepaid", "inTouch Prepaid", "E-Plus Prepaid", "Nettokom", "GlobeTel", "D2 CallYa", "FYVE"})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "APN:"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(150, 42)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(250, 20)
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(12, 75)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Benutzer:"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(150, 72)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(250, 20)
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 105)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Kennwort:"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(150, 102)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(250, 20)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(150, 132)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(250, 20)
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 185)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Gerätekennung (Portal):"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(150, 182)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(250, 20)
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(150, 212)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(120, 23)
        Me.Button22.Text = "Kennung setzen"
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(280, 212)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(120, 23)
        Me.Button28.Text = "Kennung abfragen"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.DataGridView2)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "Befehlsprotokoll"
        '
        'DataGridView2
        '
        Me.DataGridView2.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(780, 430)
        Me.DataGridView2.Columns.Add("DataGridView2_0", "Zeit")
        Me.DataGridView2.Columns.Add("DataGridView2_1", "Richtung")
        Me.DataGridView2.Columns.Add("DataGridView2_2", "Befehl")
        Me.DataGridView2.Columns.Add("DataGridView2_3", "Nummer")
        Me.DataGridView2.Columns.Add("DataGridView2_4", "Text")
        Me.DataGridView2.Columns.Add("DataGridView2_5", "Status")
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.PictureBox2)
        Me.TabPage7.Controls.Add(Me.Label29)
        Me.TabPage7.Controls.Add(Me.LinkLabel1)
        Me.TabPage7.Controls.Add(Me.Button32)
        Me.TabPage7.Controls.Add(Me.Button33)
        Me.TabPage7.Controls.Add(Me.Label61)
        Me.TabPage7.Controls.Add(Me.Label62)
        Me.TabPage7.Controls.Add(Me.Label64)
        Me.TabPage7.Controls.Add(Me.Label66)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Text = "Links"
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(200, 60)
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(220, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Portal-Demo ohne Kennwort (Klick auf das Feld links)"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 90)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Text = "Tracking-Portal: Preise und Bestellung"
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(12, 115)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(200, 23)
        Me.Button32.Text = "Testzugang zum Portal"
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(220, 115)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(200, 23)
        Me.Button33.Text = "Portal-Demo"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label61.Location = New System.Drawing.Point(12, 160)
        Me.Label61.Name = "Label61"
        Me.Label61.Text = "Symbole: www.flaticon.com"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label62.Location = New System.Drawing.Point(12, 185)
        Me.Label62.Name = "Label62"
        Me.Label62.Text = "Lizenz der Symbole: CC BY 3.0"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label64.Location = New System.Drawing.Point(12, 210)
        Me.Label64.Name = "Label64"
        Me.Label64.Text = "Kartendaten: © OpenStreetMap-Mitwirkende"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label66.Location = New System.Drawing.Point(12, 235)
        Me.Label66.Name = "Label66"
        Me.Label66.Text = "Karten: Google, rechtliche Hinweise"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(810, 510)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Form1"
        Me.Text = "Datenlogger Reader"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
End Class
