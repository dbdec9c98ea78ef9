<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.sdays = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.save = New System.Windows.Forms.Button()
        Me.sevent = New System.Windows.Forms.TextBox()
        Me.memo = New System.Windows.Forms.TextBox()
        Me.search = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Deletebutton = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.datebox = New System.Windows.Forms.MaskedTextBox()
        Me.deletelist = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.everyyear = New System.Windows.Forms.CheckBox()
        Me.togo = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.min = New System.Windows.Forms.PictureBox()
        Me.ext = New System.Windows.Forms.PictureBox()
        Me.eventview = New System.Windows.Forms.ListView()
        Me.eventname = New System.Windows.Forms.ColumnHeader()
        Me.dates = New System.Windows.Forms.ColumnHeader()
        Me.sdate = New System.Windows.Forms.MaskedTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.syear = New System.Windows.Forms.MaskedTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(351, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(121, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Search for events within"
        '
        'sdays
        '
        Me.sdays.Location = New System.Drawing.Point(475, 75)
        Me.sdays.Name = "sdays"
        Me.sdays.Size = New System.Drawing.Size(27, 20)
        Me.sdays.TabIndex = 23
        Me.sdays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(351, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Search for event"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(351, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Search for events on"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Event"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Date"
        '
        'save
        '
        Me.save.Location = New System.Drawing.Point(84, 161)
        Me.save.Name = "save"
        Me.save.Size = New System.Drawing.Size(87, 32)
        Me.save.TabIndex = 18
        Me.save.Text = "Save Event"
        Me.save.UseVisualStyleBackColor = True
        '
        'sevent
        '
        Me.sevent.Location = New System.Drawing.Point(354, 165)
        Me.sevent.Name = "sevent"
        Me.sevent.Size = New System.Drawing.Size(246, 20)
        Me.sevent.TabIndex = 17
        '
        'memo
        '
        Me.memo.Location = New System.Drawing.Point(17, 81)
        Me.memo.Name = "memo"
        Me.memo.Size = New System.Drawing.Size(234, 20)
        Me.memo.TabIndex = 15
        '
        'search
        '
        Me.search.Location = New System.Drawing.Point(434, 188)
        Me.search.Name = "search"
        Me.search.Size = New System.Drawing.Size(87, 32)
        Me.search.TabIndex = 13
        Me.search.Text = "Search"
        Me.search.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(511, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "days"
        '
        'Deletebutton
        '
        Me.Deletebutton.Location = New System.Drawing.Point(109, 347)
        Me.Deletebutton.Name = "Deletebutton"
        Me.Deletebutton.Size = New System.Drawing.Size(87, 32)
        Me.Deletebutton.TabIndex = 27
        Me.Deletebutton.Text = "Delete"
        Me.Deletebutton.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(75, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Enter a new event"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(82, 275)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 16)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Delete an existing event"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(136, 304)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Event"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(422, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 16)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Search for events"
        '
        'datebox
        '
        Me.datebox.Location = New System.Drawing.Point(54, 36)
        Me.datebox.Mask = "##/##/####"
        Me.datebox.Name = "datebox"
        Me.datebox.Size = New System.Drawing.Size(70, 20)
        Me.datebox.TabIndex = 36
        '
        'deletelist
        '
        Me.deletelist.FormattingEnabled = True
        Me.deletelist.Location = New System.Drawing.Point(36, 320)
        Me.deletelist.Name = "deletelist"
        Me.deletelist.Size = New System.Drawing.Size(249, 21)
        Me.deletelist.Sorted = True
        Me.deletelist.TabIndex = 40
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.everyyear)
        Me.Panel1.Controls.Add(Me.togo)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.datebox)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.save)
        Me.Panel1.Controls.Add(Me.memo)
        Me.Panel1.Location = New System.Drawing.Point(25, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(263, 205)
        Me.Panel1.TabIndex = 41
        '
        'everyyear
        '
        Me.everyyear.AutoSize = True
        Me.everyyear.Checked = True
        Me.everyyear.CheckState = System.Windows.Forms.CheckState.Checked
        Me.everyyear.Location = New System.Drawing.Point(17, 133)
        Me.everyyear.Name = "everyyear"
        Me.everyyear.Size = New System.Drawing.Size(183, 17)
        Me.everyyear.TabIndex = 42
        Me.everyyear.Text = "Notify me of this event every year"
        Me.everyyear.UseVisualStyleBackColor = True
        '
        'togo
        '
        Me.togo.Location = New System.Drawing.Point(142, 110)
        Me.togo.Name = "togo"
        Me.togo.Size = New System.Drawing.Size(32, 20)
        Me.togo.TabIndex = 41
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(177, 113)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 13)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "days to go"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(14, 113)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(125, 13)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Notify me when there are"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(131, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "DD/MM/YYYY"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(429, 230)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 16)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "View all events"
        '
        'min
        '
        Me.min.BackColor = System.Drawing.Color.Transparent
        Me.min.BackgroundImage = Global.Date_Reminder.My.Resources.Resources.ming
        Me.min.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.min.Location = New System.Drawing.Point(566, 11)
        Me.min.Name = "min"
        Me.min.Size = New System.Drawing.Size(25, 21)
        Me.min.TabIndex = 44
        Me.min.TabStop = False
        '
        'ext
        '
        Me.ext.BackColor = System.Drawing.Color.Transparent
        Me.ext.BackgroundImage = Global.Date_Reminder.My.Resources.Resources.xg
        Me.ext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ext.Location = New System.Drawing.Point(594, 11)
        Me.ext.Name = "ext"
        Me.ext.Size = New System.Drawing.Size(25, 21)
        Me.ext.TabIndex = 45
        Me.ext.TabStop = False
        '
        'eventview
        '
        Me.eventview.BackColor = System.Drawing.SystemColors.Window
        Me.eventview.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.eventname, Me.dates})
        Me.eventview.FullRowSelect = True
        Me.eventview.Location = New System.Drawing.Point(303, 249)
        Me.eventview.MultiSelect = False
        Me.eventview.Name = "eventview"
        Me.eventview.Size = New System.Drawing.Size(343, 160)
        Me.eventview.TabIndex = 46
        Me.eventview.UseCompatibleStateImageBehavior = False
        Me.eventview.View = System.Windows.Forms.View.Details
        '
        'eventname
        '
        Me.eventname.Text = "Event"
        Me.eventname.Width = 251
        '
        'dates
        '
        Me.dates.Text = "Date"
        Me.dates.Width = 71
        '
        'sdate
        '
        Me.sdate.Location = New System.Drawing.Point(463, 100)
        Me.sdate.Mask = "##/##"
        Me.sdate.Name = "sdate"
        Me.sdate.Size = New System.Drawing.Size(38, 20)
        Me.sdate.TabIndex = 47
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(506, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "DD/MM"
        '
        'syear
        '
        Me.syear.Location = New System.Drawing.Point(462, 126)
        Me.syear.Mask = "####"
        Me.syear.Name = "syear"
        Me.syear.Size = New System.Drawing.Size(39, 20)
        Me.syear.TabIndex = 49
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(506, 130)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 13)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "YYYY"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(670, 426)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.syear)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.sdate)
        Me.Controls.Add(Me.eventview)
        Me.Controls.Add(Me.ext)
        Me.Controls.Add(Me.min)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.deletelist)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Deletebutton)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.sdays)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.sevent)
        Me.Controls.Add(Me.search)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Date reminder"
        Me.TransparencyKey = System.Drawing.Color.Lavender
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents sdays As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents save As System.Windows.Forms.Button
    Friend WithEvents sevent As System.Windows.Forms.TextBox
    Friend WithEvents memo As System.Windows.Forms.TextBox
    Friend WithEvents search As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Deletebutton As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents datebox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents deletelist As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents min As System.Windows.Forms.PictureBox
    Friend WithEvents ext As System.Windows.Forms.PictureBox
    Friend WithEvents togo As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents eventview As System.Windows.Forms.ListView
    Friend WithEvents eventname As System.Windows.Forms.ColumnHeader
    Friend WithEvents dates As System.Windows.Forms.ColumnHeader
    Friend WithEvents sdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents everyyear As System.Windows.Forms.CheckBox
    Friend WithEvents syear As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label

End Class
