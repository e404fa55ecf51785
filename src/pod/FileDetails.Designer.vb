Namespace PoD
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileDetails))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnOK = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rboSlm1 = New System.Windows.Forms.RadioButton
        Me.rboDecode = New System.Windows.Forms.RadioButton
        Me.rboMarsh = New System.Windows.Forms.RadioButton
        Me.rboPhy = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(268, 108)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rboSlm1)
        Me.GroupBox1.Controls.Add(Me.rboDecode)
        Me.GroupBox1.Controls.Add(Me.rboMarsh)
        Me.GroupBox1.Controls.Add(Me.rboPhy)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(423, 88)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "View options"
        '
        'rboSlm1
        '
        Me.rboSlm1.AutoCheck = False
        Me.rboSlm1.AutoSize = True
        Me.rboSlm1.Enabled = False
        Me.rboSlm1.Location = New System.Drawing.Point(317, 53)
        Me.rboSlm1.Name = "rboSlm1"
        Me.rboSlm1.Size = New System.Drawing.Size(70, 17)
        Me.rboSlm1.TabIndex = 6
        Me.rboSlm1.TabStop = True
        Me.rboSlm1.Text = "slm1 (cM)"
        Me.rboSlm1.UseVisualStyleBackColor = True
        '
        'rboDecode
        '
        Me.rboDecode.AutoCheck = False
        Me.rboDecode.AutoSize = True
        Me.rboDecode.Enabled = False
        Me.rboDecode.Location = New System.Drawing.Point(221, 53)
        Me.rboDecode.Name = "rboDecode"
        Me.rboDecode.Size = New System.Drawing.Size(87, 17)
        Me.rboDecode.TabIndex = 5
        Me.rboDecode.TabStop = True
        Me.rboDecode.Text = "Decode (cM)"
        Me.rboDecode.UseVisualStyleBackColor = True
        '
        'rboMarsh
        '
        Me.rboMarsh.AutoCheck = False
        Me.rboMarsh.AutoSize = True
        Me.rboMarsh.Enabled = False
        Me.rboMarsh.Location = New System.Drawing.Point(123, 52)
        Me.rboMarsh.Name = "rboMarsh"
        Me.rboMarsh.Size = New System.Drawing.Size(97, 17)
        Me.rboMarsh.TabIndex = 4
        Me.rboMarsh.TabStop = True
        Me.rboMarsh.Text = "Marshfield (cM)"
        Me.rboMarsh.UseVisualStyleBackColor = True
        '
        'rboPhy
        '
        Me.rboPhy.AutoCheck = False
        Me.rboPhy.AutoSize = True
        Me.rboPhy.Enabled = False
        Me.rboPhy.Location = New System.Drawing.Point(29, 51)
        Me.rboPhy.Name = "rboPhy"
        Me.rboPhy.Size = New System.Drawing.Size(88, 17)
        Me.rboPhy.TabIndex = 3
        Me.rboPhy.TabStop = True
        Me.rboPhy.Text = "Physical (Mb)"
        Me.rboPhy.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(26, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(163, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Select chromosome position data"
        '
        'FileDetails
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 149)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FileDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File_Details"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rboSlm1 As System.Windows.Forms.RadioButton
    Friend WithEvents rboDecode As System.Windows.Forms.RadioButton
    Friend WithEvents rboMarsh As System.Windows.Forms.RadioButton
    Friend WithEvents rboPhy As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
End Namespace
