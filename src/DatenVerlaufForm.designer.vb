<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatenVerlaufForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.BisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchliessenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.WertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SatzToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.KurveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxVertikal = New System.Windows.Forms.CheckBox()
        Me.CheckBoxHorizontal = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        'Panel2
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.GroupBox9)
        Me.Panel2.Controls.Add(Me.GroupBox8)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1028, 506)
        Me.Panel2.TabIndex = 9
        Me.Panel2.Visible = False
        'GroupBox9
        Me.GroupBox9.Controls.Add(Me.TextBox11)
        Me.GroupBox9.Controls.Add(Me.Label11)
        Me.GroupBox9.Controls.Add(Me.ComboBox2)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 292)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(589, 82)
        Me.GroupBox9.TabIndex = 3
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "X-Achse"
        'TextBox11
        Me.TextBox11.Location = New System.Drawing.Point(156, 50)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(92, 20)
        Me.TextBox11.TabIndex = 2
        Me.TextBox11.Text = "1"
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(136, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Abtastintervall in Sekunden"
        'ComboBox2
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(9, 19)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(239, 21)
        Me.ComboBox2.TabIndex = 0
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.TextBox10)
        Me.GroupBox8.Controls.Add(Me.TextBox9)
        Me.GroupBox8.Controls.Add(Me.TextBox8)
        Me.GroupBox8.Controls.Add(Me.TextBox7)
        Me.GroupBox8.Controls.Add(Me.TextBox6)
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.Button12)
        Me.GroupBox8.Controls.Add(Me.Button11)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Controls.Add(Me.ListBox2)
        Me.GroupBox8.Controls.Add(Me.ListBox1)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 7)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(589, 269)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Y-Achsen"
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(345, 225)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(178, 39)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Falls Eingabe gesperrt, bitte einmal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in das Diagramm klicken und beim " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PopUp-Menu auf Schliessen geh" &
    "en."
        Me.Label12.Visible = False
        'TextBox10
        Me.TextBox10.Location = New System.Drawing.Point(344, 193)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(149, 20)
        Me.TextBox10.TabIndex = 13
        'TextBox9
        Me.TextBox9.Location = New System.Drawing.Point(344, 168)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(149, 20)
        Me.TextBox9.TabIndex = 12
        'TextBox8
        Me.TextBox8.Location = New System.Drawing.Point(99, 221)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(149, 20)
        Me.TextBox8.TabIndex = 11
        'TextBox7
        Me.TextBox7.Location = New System.Drawing.Point(99, 193)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(149, 20)
        Me.TextBox7.TabIndex = 10
        'TextBox6
        Me.TextBox6.Location = New System.Drawing.Point(99, 168)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(149, 20)
        Me.TextBox6.TabIndex = 9
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Marker"
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 196)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Max"
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Min"
        'Button12
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(267, 98)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(49, 28)
        Me.Button12.TabIndex = 5
        Me.Button12.Text = "<-"
        Me.Button12.UseVisualStyleBackColor = True
        'Button11
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Location = New System.Drawing.Point(267, 55)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(49, 28)
        Me.Button11.TabIndex = 4
        Me.Button11.Text = "->"
        Me.Button11.UseVisualStyleBackColor = True
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(343, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "rechts"
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "links"
        'ListBox2
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(344, 32)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(239, 121)
        Me.ListBox2.TabIndex = 1
        'ListBox1
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(9, 32)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(239, 121)
        Me.ListBox1.TabIndex = 0
        'Panel3
        Me.Panel3.Controls.Add(Me.Button10)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 462)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1028, 44)
        Me.Panel3.TabIndex = 1
        'Button10
        Me.Button10.Location = New System.Drawing.Point(11, 11)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(84, 26)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "OK"
        Me.Button10.UseVisualStyleBackColor = True
        'BisToolStripMenuItem
        Me.BisToolStripMenuItem.Name = "BisToolStripMenuItem"
        Me.BisToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.BisToolStripMenuItem.Text = "bis"
        'SchliessenToolStripMenuItem
        Me.SchliessenToolStripMenuItem.Name = "SchliessenToolStripMenuItem"
        Me.SchliessenToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SchliessenToolStripMenuItem.Text = "Schliessen"
        'VonToolStripMenuItem
        Me.VonToolStripMenuItem.Name = "VonToolStripMenuItem"
        Me.VonToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.VonToolStripMenuItem.Text = "von"
        'Button1
        Me.Button1.Location = New System.Drawing.Point(755, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(73, 27)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Copy"
        Me.Button1.UseVisualStyleBackColor = True
        'Splitter1
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 506)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1028, 3)
        Me.Splitter1.TabIndex = 8
        Me.Splitter1.TabStop = False
        'TextBox3
        Me.TextBox3.Location = New System.Drawing.Point(202, 13)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(63, 20)
        Me.TextBox3.TabIndex = 1
        'HScrollBar1
        Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 0)
        Me.HScrollBar1.Maximum = 1000
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(1258, 16)
        Me.HScrollBar1.SmallChange = 10
        Me.HScrollBar1.TabIndex = 4
        'WertToolStripMenuItem
        Me.WertToolStripMenuItem.Name = "WertToolStripMenuItem"
        Me.WertToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.WertToolStripMenuItem.Text = "ToolStripMenuItem1"
        'SatzToolStripMenuItem
        Me.SatzToolStripMenuItem.Name = "SatzToolStripMenuItem"
        Me.SatzToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SatzToolStripMenuItem.Text = "Satz"
        'ContextMenuStrip1
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KurveToolStripMenuItem, Me.WertToolStripMenuItem, Me.SatzToolStripMenuItem, Me.VonToolStripMenuItem, Me.BisToolStripMenuItem, Me.SchliessenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(171, 136)
        'KurveToolStripMenuItem
        Me.KurveToolStripMenuItem.Name = "KurveToolStripMenuItem"
        Me.KurveToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.KurveToolStripMenuItem.Text = "ToolStripMenuItem1"
        'TextBox4
        Me.TextBox4.Location = New System.Drawing.Point(297, 13)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(63, 20)
        Me.TextBox4.TabIndex = 2
        'Button8
        Me.Button8.Location = New System.Drawing.Point(12, 16)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(72, 22)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "Speichern"
        Me.Button8.UseVisualStyleBackColor = True
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.Button7)
        Me.GroupBox6.Controls.Add(Me.RadioButton5)
        Me.GroupBox6.Controls.Add(Me.RadioButton4)
        Me.GroupBox6.Controls.Add(Me.RadioButton3)
        Me.GroupBox6.Location = New System.Drawing.Point(505, 11)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(213, 47)
        Me.GroupBox6.TabIndex = 13
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Skalierte Werte"
        'Button7
        Me.Button7.Location = New System.Drawing.Point(153, 13)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(46, 22)
        Me.Button7.TabIndex = 3
        Me.Button7.Text = "spec."
        Me.Button7.UseVisualStyleBackColor = True
        'RadioButton5
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(96, 16)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton5.TabIndex = 2
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "spec."
        Me.RadioButton5.UseVisualStyleBackColor = True
        'RadioButton4
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(51, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(33, 17)
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "ja"
        Me.RadioButton4.UseVisualStyleBackColor = True
        'RadioButton3
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(45, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "nein"
        Me.RadioButton3.UseVisualStyleBackColor = True
        'Button9
        Me.Button9.Location = New System.Drawing.Point(127, 16)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(72, 22)
        Me.Button9.TabIndex = 15
        Me.Button9.Text = "Laden"
        Me.Button9.UseVisualStyleBackColor = True
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.GroupBox7)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.GroupBox1)
        Me.GroupBox4.Controls.Add(Me.GroupBox2)
        Me.GroupBox4.Controls.Add(Me.Button3)
        Me.GroupBox4.Controls.Add(Me.CheckedListBox1)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 20)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(737, 119)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Darstellung"
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.Button9)
        Me.GroupBox7.Controls.Add(Me.Button8)
        Me.GroupBox7.Location = New System.Drawing.Point(505, 63)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(213, 47)
        Me.GroupBox7.TabIndex = 16
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Konfiguration"
        'Button2
        Me.Button2.Location = New System.Drawing.Point(230, 89)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(69, 21)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Reset"
        Me.Button2.UseVisualStyleBackColor = True
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.CheckBoxVertikal)
        Me.GroupBox1.Controls.Add(Me.CheckBoxHorizontal)
        Me.GroupBox1.Location = New System.Drawing.Point(305, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(172, 52)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gitterlinien"
        'CheckBoxVertikal
        Me.CheckBoxVertikal.AutoSize = True
        Me.CheckBoxVertikal.Location = New System.Drawing.Point(86, 19)
        Me.CheckBoxVertikal.Name = "CheckBoxVertikal"
        Me.CheckBoxVertikal.Size = New System.Drawing.Size(60, 17)
        Me.CheckBoxVertikal.TabIndex = 1
        Me.CheckBoxVertikal.Text = "vertikal"
        Me.CheckBoxVertikal.UseVisualStyleBackColor = True
        'CheckBoxHorizontal
        Me.CheckBoxHorizontal.AutoSize = True
        Me.CheckBoxHorizontal.Location = New System.Drawing.Point(6, 19)
        Me.CheckBoxHorizontal.Name = "CheckBoxHorizontal"
        Me.CheckBoxHorizontal.Size = New System.Drawing.Size(71, 17)
        Me.CheckBoxHorizontal.TabIndex = 0
        Me.CheckBoxHorizontal.Text = "horizontal"
        Me.CheckBoxHorizontal.UseVisualStyleBackColor = True
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(230, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(247, 41)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datenbereich"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(129, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "bis"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "von"
        'TextBox2
        Me.TextBox2.Location = New System.Drawing.Point(155, 17)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(66, 20)
        Me.TextBox2.TabIndex = 2
        'TextBox1
        Me.TextBox1.Location = New System.Drawing.Point(39, 16)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(66, 20)
        Me.TextBox1.TabIndex = 1
        'Button3
        Me.Button3.Location = New System.Drawing.Point(230, 58)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(69, 21)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "Anzeigen"
        Me.Button3.UseVisualStyleBackColor = True
        'CheckedListBox1
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(9, 16)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(213, 94)
        Me.CheckedListBox1.TabIndex = 8
        'Button5
        Me.Button5.Location = New System.Drawing.Point(983, 105)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(73, 27)
        Me.Button5.TabIndex = 12
        Me.Button5.Text = "Orig. Werte"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(171, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Wert"
        'TextBox5
        Me.TextBox5.Location = New System.Drawing.Point(207, 49)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(74, 20)
        Me.TextBox5.TabIndex = 5
        'PictureBox1
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1028, 509)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(276, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "bis"
        'Button6
        Me.Button6.Location = New System.Drawing.Point(308, 48)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(52, 20)
        Me.Button6.TabIndex = 7
        Me.Button6.Text = "setzen"
        Me.Button6.UseVisualStyleBackColor = True
        'ComboBox1
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 16)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(145, 21)
        Me.ComboBox1.TabIndex = 9
        'Button4
        Me.Button4.Location = New System.Drawing.Point(904, 112)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(73, 27)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Autoregr."
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        'Panel1
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.HScrollBar1)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 509)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1028, 160)
        Me.Panel1.TabIndex = 6
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.TextBox5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.GroupBox3.Controls.Add(Me.TextBox3)
        Me.GroupBox3.Location = New System.Drawing.Point(892, 20)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(366, 79)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Simulation"
        Me.GroupBox3.Visible = False
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.RadioButton2)
        Me.GroupBox5.Controls.Add(Me.RadioButton1)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 39)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(146, 34)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        'RadioButton2
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(73, 11)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(61, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Plateau"
        Me.RadioButton2.UseVisualStyleBackColor = True
        'RadioButton1
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 11)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(59, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Rampe"
        Me.RadioButton1.UseVisualStyleBackColor = True
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(171, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "von"
        'DatenVerlaufForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 669)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "DatenVerlaufForm"
        Me.Text = "Datenverlauf"
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents BisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchliessenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents WertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SatzToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents KurveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxVertikal As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHorizontal As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
