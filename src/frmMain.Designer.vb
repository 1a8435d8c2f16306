<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkBravoSE = New System.Windows.Forms.CheckBox()
        Me.chkBravo = New System.Windows.Forms.CheckBox()
        Me.chkBravoXRP = New System.Windows.Forms.CheckBox()
        Me.chkSignatureZ6 = New System.Windows.Forms.CheckBox()
        Me.chkLX400 = New System.Windows.Forms.CheckBox()
        Me.chkBravoXR = New System.Windows.Forms.CheckBox()
        Me.chkLX800 = New System.Windows.Forms.CheckBox()
        Me.chkLX810 = New System.Windows.Forms.CheckBox()
        Me.chkBravoPro = New System.Windows.Forms.CheckBox()
        Me.chkBravo2 = New System.Windows.Forms.CheckBox()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkBravoSE)
        Me.GroupBox1.Controls.Add(Me.chkBravo)
        Me.GroupBox1.Controls.Add(Me.chkBravoXRP)
        Me.GroupBox1.Controls.Add(Me.chkSignatureZ6)
        Me.GroupBox1.Controls.Add(Me.chkLX400)
        Me.GroupBox1.Controls.Add(Me.chkBravoXR)
        Me.GroupBox1.Controls.Add(Me.chkLX800)
        Me.GroupBox1.Controls.Add(Me.chkLX810)
        Me.GroupBox1.Controls.Add(Me.chkBravoPro)
        Me.GroupBox1.Controls.Add(Me.chkBravo2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(274, 145)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Printers"
        '
        'chkBravoSE
        '
        Me.chkBravoSE.AutoSize = True
        Me.chkBravoSE.Enabled = False
        Me.chkBravoSE.Location = New System.Drawing.Point(23, 99)
        Me.chkBravoSE.Name = "chkBravoSE"
        Me.chkBravoSE.Size = New System.Drawing.Size(71, 17)
        Me.chkBravoSE.TabIndex = 4
        Me.chkBravoSE.Text = "Bravo SE"
        Me.chkBravoSE.UseVisualStyleBackColor = True
        '
        'chkBravo
        '
        Me.chkBravo.AutoSize = True
        Me.chkBravo.Enabled = False
        Me.chkBravo.Location = New System.Drawing.Point(24, 30)
        Me.chkBravo.Name = "chkBravo"
        Me.chkBravo.Size = New System.Drawing.Size(54, 17)
        Me.chkBravo.TabIndex = 1
        Me.chkBravo.Text = "Bravo"
        Me.chkBravo.UseVisualStyleBackColor = True
        '
        'chkBravoXRP
        '
        Me.chkBravoXRP.AutoSize = True
        Me.chkBravoXRP.Enabled = False
        Me.chkBravoXRP.Location = New System.Drawing.Point(155, 30)
        Me.chkBravoXRP.Name = "chkBravoXRP"
        Me.chkBravoXRP.Size = New System.Drawing.Size(79, 17)
        Me.chkBravoXRP.TabIndex = 6
        Me.chkBravoXRP.Text = "Bravo XRP"
        Me.chkBravoXRP.UseVisualStyleBackColor = True
        '
        'chkSignatureZ6
        '
        Me.chkSignatureZ6.AutoSize = True
        Me.chkSignatureZ6.Enabled = False
        Me.chkSignatureZ6.Location = New System.Drawing.Point(155, 122)
        Me.chkSignatureZ6.Name = "chkSignatureZ6"
        Me.chkSignatureZ6.Size = New System.Drawing.Size(87, 17)
        Me.chkSignatureZ6.TabIndex = 10
        Me.chkSignatureZ6.Text = "Signature Z6"
        Me.chkSignatureZ6.UseVisualStyleBackColor = True
        '
        'chkLX400
        '
        Me.chkLX400.AutoSize = True
        Me.chkLX400.Enabled = False
        Me.chkLX400.Location = New System.Drawing.Point(155, 53)
        Me.chkLX400.Name = "chkLX400"
        Me.chkLX400.Size = New System.Drawing.Size(60, 17)
        Me.chkLX400.TabIndex = 9
        Me.chkLX400.Text = "LX 400"
        Me.chkLX400.UseVisualStyleBackColor = True
        '
        'chkBravoXR
        '
        Me.chkBravoXR.AutoSize = True
        Me.chkBravoXR.Enabled = False
        Me.chkBravoXR.Location = New System.Drawing.Point(23, 122)
        Me.chkBravoXR.Name = "chkBravoXR"
        Me.chkBravoXR.Size = New System.Drawing.Size(72, 17)
        Me.chkBravoXR.TabIndex = 5
        Me.chkBravoXR.Text = "Bravo XR"
        Me.chkBravoXR.UseVisualStyleBackColor = True
        '
        'chkLX800
        '
        Me.chkLX800.AutoSize = True
        Me.chkLX800.Enabled = False
        Me.chkLX800.Location = New System.Drawing.Point(155, 76)
        Me.chkLX800.Name = "chkLX800"
        Me.chkLX800.Size = New System.Drawing.Size(60, 17)
        Me.chkLX800.TabIndex = 8
        Me.chkLX800.Text = "LX 800"
        Me.chkLX800.UseVisualStyleBackColor = True
        '
        'chkLX810
        '
        Me.chkLX810.AutoSize = True
        Me.chkLX810.Enabled = False
        Me.chkLX810.Location = New System.Drawing.Point(155, 99)
        Me.chkLX810.Name = "chkLX810"
        Me.chkLX810.Size = New System.Drawing.Size(60, 17)
        Me.chkLX810.TabIndex = 7
        Me.chkLX810.Text = "LX 810"
        Me.chkLX810.UseVisualStyleBackColor = True
        '
        'chkBravoPro
        '
        Me.chkBravoPro.AutoSize = True
        Me.chkBravoPro.Enabled = False
        Me.chkBravoPro.Location = New System.Drawing.Point(23, 76)
        Me.chkBravoPro.Name = "chkBravoPro"
        Me.chkBravoPro.Size = New System.Drawing.Size(73, 17)
        Me.chkBravoPro.TabIndex = 3
        Me.chkBravoPro.Text = "Bravo Pro"
        Me.chkBravoPro.UseVisualStyleBackColor = True
        '
        'chkBravo2
        '
        Me.chkBravo2.AutoSize = True
        Me.chkBravo2.Enabled = False
        Me.chkBravo2.Location = New System.Drawing.Point(24, 53)
        Me.chkBravo2.Name = "chkBravo2"
        Me.chkBravo2.Size = New System.Drawing.Size(63, 17)
        Me.chkBravo2.TabIndex = 2
        Me.chkBravo2.Text = "Bravo II"
        Me.chkBravo2.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(151, 172)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(135, 38)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "&Remove Driver Files"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(91, 216)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(112, 33)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(12, 172)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(133, 38)
        Me.btnFind.TabIndex = 3
        Me.btnFind.Text = "&Find Drivers"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AccessibleDescription = "Torlafen Printer Remover"
        Me.AccessibleName = "Torlafen Printer Remover"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 261)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(306, 295)
        Me.MinimumSize = New System.Drawing.Size(306, 295)
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Torlafen Driver Remover"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBravoPro As System.Windows.Forms.CheckBox
    Friend WithEvents chkBravoXR As System.Windows.Forms.CheckBox
    Friend WithEvents chkBravoXRP As System.Windows.Forms.CheckBox
    Friend WithEvents chkBravo2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkLX400 As System.Windows.Forms.CheckBox
    Friend WithEvents chkLX800 As System.Windows.Forms.CheckBox
    Friend WithEvents chkLX810 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSignatureZ6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBravo As System.Windows.Forms.CheckBox
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents chkBravoSE As System.Windows.Forms.CheckBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button

End Class
