<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class problem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(problem))
        Me.btn_send = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.namebox = New System.Windows.Forms.TextBox
        Me.email = New System.Windows.Forms.TextBox
        Me.message = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.wb = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'btn_send
        '
        Me.btn_send.Location = New System.Drawing.Point(63, 367)
        Me.btn_send.Name = "btn_send"
        Me.btn_send.Size = New System.Drawing.Size(120, 41)
        Me.btn_send.TabIndex = 1
        Me.btn_send.Text = "Send"
        Me.btn_send.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(189, 367)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(120, 41)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'namebox
        '
        Me.namebox.Location = New System.Drawing.Point(15, 28)
        Me.namebox.Name = "namebox"
        Me.namebox.Size = New System.Drawing.Size(364, 20)
        Me.namebox.TabIndex = 3
        '
        'email
        '
        Me.email.Location = New System.Drawing.Point(15, 70)
        Me.email.Name = "email"
        Me.email.Size = New System.Drawing.Size(364, 20)
        Me.email.TabIndex = 4
        '
        'message
        '
        Me.message.Location = New System.Drawing.Point(15, 109)
        Me.message.Multiline = True
        Me.message.Name = "message"
        Me.message.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.message.Size = New System.Drawing.Size(364, 241)
        Me.message.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Email Address:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Problem:"
        '
        'wb
        '
        Me.wb.Location = New System.Drawing.Point(15, 367)
        Me.wb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb.Name = "wb"
        Me.wb.Size = New System.Drawing.Size(20, 20)
        Me.wb.TabIndex = 9
        Me.wb.Visible = False
        '
        'problem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(391, 417)
        Me.Controls.Add(Me.wb)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.message)
        Me.Controls.Add(Me.email)
        Me.Controls.Add(Me.namebox)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_send)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "problem"
        Me.Text = "Problem?"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_send As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents namebox As System.Windows.Forms.TextBox
    Friend WithEvents email As System.Windows.Forms.TextBox
    Friend WithEvents message As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents wb As System.Windows.Forms.WebBrowser
End Class
