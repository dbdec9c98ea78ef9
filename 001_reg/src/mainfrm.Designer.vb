<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainfrm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.keybox = New System.Windows.Forms.TextBox()
        Me.submit = New System.Windows.Forms.Button()
        Me.trialbut = New System.Windows.Forms.Button()
        Me.purchasebut = New System.Windows.Forms.Button()
        Me.problembut = New System.Windows.Forms.Button()
        Me.checkwb = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Product Key:"
        '
        'keybox
        '
        Me.keybox.Location = New System.Drawing.Point(93, 6)
        Me.keybox.Name = "keybox"
        Me.keybox.Size = New System.Drawing.Size(242, 20)
        Me.keybox.TabIndex = 1
        '
        'submit
        '
        Me.submit.Location = New System.Drawing.Point(113, 32)
        Me.submit.Name = "submit"
        Me.submit.Size = New System.Drawing.Size(134, 29)
        Me.submit.TabIndex = 2
        Me.submit.Text = "Submit"
        Me.submit.UseVisualStyleBackColor = True
        '
        'trialbut
        '
        Me.trialbut.Location = New System.Drawing.Point(12, 75)
        Me.trialbut.Name = "trialbut"
        Me.trialbut.Size = New System.Drawing.Size(98, 26)
        Me.trialbut.TabIndex = 3
        Me.trialbut.Text = "Get A Trial Key"
        Me.trialbut.UseVisualStyleBackColor = True
        '
        'purchasebut
        '
        Me.purchasebut.Location = New System.Drawing.Point(124, 75)
        Me.purchasebut.Name = "purchasebut"
        Me.purchasebut.Size = New System.Drawing.Size(111, 26)
        Me.purchasebut.TabIndex = 4
        Me.purchasebut.Text = "Purchase Product"
        Me.purchasebut.UseVisualStyleBackColor = True
        '
        'problembut
        '
        Me.problembut.Location = New System.Drawing.Point(249, 75)
        Me.problembut.Name = "problembut"
        Me.problembut.Size = New System.Drawing.Size(86, 26)
        Me.problembut.TabIndex = 5
        Me.problembut.Text = "Problem?"
        Me.problembut.UseVisualStyleBackColor = True
        '
        'checkwb
        '
        Me.checkwb.Location = New System.Drawing.Point(3, 32)
        Me.checkwb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.checkwb.Name = "checkwb"
        Me.checkwb.Size = New System.Drawing.Size(20, 20)
        Me.checkwb.TabIndex = 6
        Me.checkwb.Visible = False
        '
        'mainfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(347, 117)
        Me.Controls.Add(Me.checkwb)
        Me.Controls.Add(Me.problembut)
        Me.Controls.Add(Me.purchasebut)
        Me.Controls.Add(Me.trialbut)
        Me.Controls.Add(Me.submit)
        Me.Controls.Add(Me.keybox)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "mainfrm"
        Me.Text = "ElriRel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents keybox As System.Windows.Forms.TextBox
    Friend WithEvents submit As System.Windows.Forms.Button
    Friend WithEvents trialbut As System.Windows.Forms.Button
    Friend WithEvents purchasebut As System.Windows.Forms.Button
    Friend WithEvents problembut As System.Windows.Forms.Button
    Friend WithEvents checkwb As System.Windows.Forms.WebBrowser
End Class
