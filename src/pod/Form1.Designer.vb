Namespace PoD
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUnaffected As System.Windows.Forms.Label
    Friend WithEvents lblAffected As System.Windows.Forms.Label
    Friend WithEvents btnUnaffected As System.Windows.Forms.Button
    Friend WithEvents btnAffected As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAnalyse As System.Windows.Forms.Button
    Friend WithEvents btnView As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblUnaffected = New System.Windows.Forms.Label
        Me.lblAffected = New System.Windows.Forms.Label
        Me.btnUnaffected = New System.Windows.Forms.Button
        Me.btnAffected = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnAnalyse = New System.Windows.Forms.Button
        Me.btnView = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblUnaffected)
        Me.GroupBox1.Controls.Add(Me.lblAffected)
        Me.GroupBox1.Controls.Add(Me.btnUnaffected)
        Me.GroupBox1.Controls.Add(Me.btnAffected)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(268, 122)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pooled data files"
        '
        'lblUnaffected
        '
        Me.lblUnaffected.Location = New System.Drawing.Point(6, 90)
        Me.lblUnaffected.Name = "lblUnaffected"
        Me.lblUnaffected.Size = New System.Drawing.Size(256, 23)
        Me.lblUnaffected.TabIndex = 6
        Me.lblUnaffected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAffected
        '
        Me.lblAffected.Location = New System.Drawing.Point(6, 39)
        Me.lblAffected.Name = "lblAffected"
        Me.lblAffected.Size = New System.Drawing.Size(256, 23)
        Me.lblAffected.TabIndex = 5
        Me.lblAffected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUnaffected
        '
        Me.btnUnaffected.Location = New System.Drawing.Point(176, 64)
        Me.btnUnaffected.Name = "btnUnaffected"
        Me.btnUnaffected.Size = New System.Drawing.Size(86, 23)
        Me.btnUnaffected.TabIndex = 4
        Me.btnUnaffected.Text = "Select"
        Me.btnUnaffected.UseVisualStyleBackColor = True
        '
        'btnAffected
        '
        Me.btnAffected.Location = New System.Drawing.Point(176, 11)
        Me.btnAffected.Name = "btnAffected"
        Me.btnAffected.Size = New System.Drawing.Size(86, 23)
        Me.btnAffected.TabIndex = 3
        Me.btnAffected.Text = "Select"
        Me.btnAffected.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Select unaffected data file"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select Affected data file"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.btnAnalyse)
        Me.GroupBox3.Controls.Add(Me.btnView)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 140)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(268, 75)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Calculate"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Analyse the data files"
        '
        'btnAnalyse
        '
        Me.btnAnalyse.Enabled = False
        Me.btnAnalyse.Location = New System.Drawing.Point(176, 19)
        Me.btnAnalyse.Name = "btnAnalyse"
        Me.btnAnalyse.Size = New System.Drawing.Size(86, 23)
        Me.btnAnalyse.TabIndex = 0
        Me.btnAnalyse.Text = "Analyse"
        Me.btnAnalyse.UseVisualStyleBackColor = True
        '
        'btnView
        '
        Me.btnView.Enabled = False
        Me.btnView.Location = New System.Drawing.Point(175, 46)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(86, 23)
        Me.btnView.TabIndex = 3
        Me.btnView.Text = "View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(277, 225)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "PoD"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
