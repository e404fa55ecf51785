Namespace PoD
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ORFs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ORFs))
        Me.btnQuit = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pORF = New System.Windows.Forms.PictureBox
        Me.cboChromo = New System.Windows.Forms.ComboBox
        Me.btnView = New System.Windows.Forms.Button
        Me.btnRedraw = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SNPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.miAABB = New System.Windows.Forms.ToolStripMenuItem
        Me.miHomoVHetero = New System.Windows.Forms.ToolStripMenuItem
        Me.miNotCalledVCalled = New System.Windows.Forms.ToolStripMenuItem
        Me.miShowSNPs = New System.Windows.Forms.ToolStripMenuItem
        Me.miSlideSize = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        CType(Me.pORF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnQuit
        '
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.Location = New System.Drawing.Point(448, 212)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 0
        Me.btnQuit.Text = "Close"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.pORF)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(511, 179)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'pORF
        '
        Me.pORF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pORF.Location = New System.Drawing.Point(3, 16)
        Me.pORF.Name = "pORF"
        Me.pORF.Size = New System.Drawing.Size(505, 160)
        Me.pORF.TabIndex = 0
        Me.pORF.TabStop = False
        '
        'cboChromo
        '
        Me.cboChromo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboChromo.FormattingEnabled = True
        Me.cboChromo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22"})
        Me.cboChromo.Location = New System.Drawing.Point(12, 214)
        Me.cboChromo.Name = "cboChromo"
        Me.cboChromo.Size = New System.Drawing.Size(50, 21)
        Me.cboChromo.TabIndex = 2
        '
        'btnView
        '
        Me.btnView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnView.Location = New System.Drawing.Point(149, 212)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(75, 23)
        Me.btnView.TabIndex = 3
        Me.btnView.Text = "View data"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'btnRedraw
        '
        Me.btnRedraw.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRedraw.Location = New System.Drawing.Point(68, 212)
        Me.btnRedraw.Name = "btnRedraw"
        Me.btnRedraw.Size = New System.Drawing.Size(75, 23)
        Me.btnRedraw.TabIndex = 5
        Me.btnRedraw.Text = "Redraw"
        Me.btnRedraw.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(543, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SNPToolStripMenuItem, Me.miShowSNPs, Me.miSlideSize})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'SNPToolStripMenuItem
        '
        Me.SNPToolStripMenuItem.CheckOnClick = True
        Me.SNPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miAABB, Me.miHomoVHetero, Me.miNotCalledVCalled})
        Me.SNPToolStripMenuItem.Name = "SNPToolStripMenuItem"
        Me.SNPToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SNPToolStripMenuItem.Text = "SNP scores"
        '
        'miAABB
        '
        Me.miAABB.Checked = True
        Me.miAABB.CheckOnClick = True
        Me.miAABB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miAABB.Name = "miAABB"
        Me.miAABB.Size = New System.Drawing.Size(239, 22)
        Me.miAABB.Text = "AA versus BB"
        '
        'miHomoVHetero
        '
        Me.miHomoVHetero.Checked = True
        Me.miHomoVHetero.CheckOnClick = True
        Me.miHomoVHetero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miHomoVHetero.Name = "miHomoVHetero"
        Me.miHomoVHetero.Size = New System.Drawing.Size(239, 22)
        Me.miHomoVHetero.Text = "Homozygous versus heterozygous"
        '
        'miNotCalledVCalled
        '
        Me.miNotCalledVCalled.Checked = True
        Me.miNotCalledVCalled.CheckOnClick = True
        Me.miNotCalledVCalled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miNotCalledVCalled.Name = "miNotCalledVCalled"
        Me.miNotCalledVCalled.Size = New System.Drawing.Size(239, 22)
        Me.miNotCalledVCalled.Text = "Not called versus called"
        '
        'miShowSNPs
        '
        Me.miShowSNPs.Checked = True
        Me.miShowSNPs.CheckOnClick = True
        Me.miShowSNPs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miShowSNPs.Name = "miShowSNPs"
        Me.miShowSNPs.Size = New System.Drawing.Size(152, 22)
        Me.miShowSNPs.Text = "Show SNPs"
        '
        'miSlideSize
        '
        Me.miSlideSize.Name = "miSlideSize"
        Me.miSlideSize.Size = New System.Drawing.Size(152, 22)
        Me.miSlideSize.Text = "Slide size"
        '
        'ORFs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 249)
        Me.Controls.Add(Me.btnRedraw)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.cboChromo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(551, 266)
        Me.Name = "ORFs"
        Me.Text = "Chromosome: "
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.pORF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pORF As System.Windows.Forms.PictureBox
    Friend WithEvents cboChromo As System.Windows.Forms.ComboBox
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents btnRedraw As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SNPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAABB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miHomoVHetero As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miNotCalledVCalled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowSNPs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSlideSize As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
