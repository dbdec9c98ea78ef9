<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class server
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(server))
        Me.Labela = New System.Windows.Forms.Label
        Me.Labelb = New System.Windows.Forms.Label
        Me.Imagea = New System.Windows.Forms.PictureBox
        Me.Imageb = New System.Windows.Forms.PictureBox
        CType(Me.Imagea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Imageb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Labela
        '
        Me.Labela.AutoSize = True
        Me.Labela.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labela.Location = New System.Drawing.Point(41, 12)
        Me.Labela.Name = "Labela"
        Me.Labela.Size = New System.Drawing.Size(138, 15)
        Me.Labela.TabIndex = 0
        Me.Labela.Text = "Connecting to server"
        '
        'Labelb
        '
        Me.Labelb.AutoSize = True
        Me.Labelb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelb.Location = New System.Drawing.Point(41, 43)
        Me.Labelb.Name = "Labelb"
        Me.Labelb.Size = New System.Drawing.Size(134, 15)
        Me.Labelb.TabIndex = 1
        Me.Labelb.Text = "Registering Product"
        Me.Labelb.Visible = False
        '
        'Imagea
        '
        Me.Imagea.Location = New System.Drawing.Point(12, 7)
        Me.Imagea.Name = "Imagea"
        Me.Imagea.Size = New System.Drawing.Size(25, 25)
        Me.Imagea.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Imagea.TabIndex = 3
        Me.Imagea.TabStop = False
        '
        'Imageb
        '
        Me.Imageb.Location = New System.Drawing.Point(12, 38)
        Me.Imageb.Name = "Imageb"
        Me.Imageb.Size = New System.Drawing.Size(25, 25)
        Me.Imageb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Imageb.TabIndex = 4
        Me.Imageb.TabStop = False
        Me.Imageb.Visible = False
        '
        'server
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(188, 68)
        Me.Controls.Add(Me.Imageb)
        Me.Controls.Add(Me.Imagea)
        Me.Controls.Add(Me.Labelb)
        Me.Controls.Add(Me.Labela)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "server"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.Imagea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Imageb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Labela As System.Windows.Forms.Label
    Friend WithEvents Labelb As System.Windows.Forms.Label
    Friend WithEvents Imagea As System.Windows.Forms.PictureBox
    Friend WithEvents Imageb As System.Windows.Forms.PictureBox
End Class
