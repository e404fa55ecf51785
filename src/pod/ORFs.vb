' Shows a plot for one chromosome, which is supplied from outside, and lets the user mark an X
' range on it by dragging. ReDraw raises NewImage with the 1-based chromosome number, the picture
' box size, four menu flags and the slide size. The plot comes back through TheImage, which keeps
' it in gbtm as the unmarked copy. The mouse handlers draw lines on clones of gbtm, so the
' unmarked copy stays clean, and they record the drag ends in ex. btnView raises DrawData with
' those X values.
Namespace PoD
Public Class ORFs

    Private gbtm As Bitmap
    ''' <summary>
    ''' ex(0) is the X where the drag began and ex(1) the X where it ended; both are 0 until a drag
    ''' sets them.
    ''' </summary>
    Private ex(1) As Integer
    Private bSelect As Boolean
    ''' <summary>
    ''' The slide size sent with NewImage; the menu dialog limits it to 10 to 600.
    ''' </summary>
    Private iSlideSize As Integer = 100

    Public Event NewImage(ByVal Chromosome As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal Lines() As Boolean, ByVal SlideSize As Integer)
    Public Event DrawData(ByVal Chromosome As Integer, ByVal Points() As Integer, ByVal Width As Integer)

    Private Sub ORFs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Going from no selection to index 0 raises SelectedIndexChanged, which runs the first
        ' ReDraw.
        cboChromo.SelectedIndex = 0
        Me.Text = "Chromosome: 1"
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub cboChromo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChromo.SelectedIndexChanged
        ReDraw()
    End Sub
    Private Sub ReDraw()
        ' Index 0 is left False, so the four flags sit at indexes 1 to 4.
        Dim Lines(4) As Boolean
        Lines(1) = miAABB.Checked
        Lines(2) = miHomoVHetero.Checked
        Lines(3) = miNotCalledVCalled.Checked
        Lines(4) = miShowSNPs.Checked
        RaiseEvent NewImage(cboChromo.SelectedIndex + 1, pORF.Width, pORF.Height, Lines, iSlideSize)
        Me.Text = "Chromosome: " & (cboChromo.SelectedIndex + 1).ToString
    End Sub
    Public Sub TheImage(ByVal btm As Bitmap)
        ' The plot it replaces, and a marked copy of it on show, are let go.
        If pORF.Image IsNot gbtm Then pORF.Image.Dispose()
        If gbtm IsNot Nothing Then gbtm.Dispose()
        pORF.Image = btm
        gbtm = btm
    End Sub

    Private Sub pORF_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pORF.MouseDown
        ' TheImage must have run before a click, because gbtm is cloned here.
        Dim bMem As Bitmap = gbtm.Clone
        Dim gr As Graphics = Graphics.FromImage(bMem)
        bSelect = True
        ex(0) = e.X
        gr.DrawLine(Pens.Black, ex(0), 0, ex(0), bMem.Height)
        gr.Dispose()
        ' The previous marked copy is freed, but the clean plot is kept for the next clone.
        If pORF.Image IsNot gbtm Then pORF.Image.Dispose()
        pORF.Image = bMem
    End Sub

    Private Sub pORF_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pORF.MouseMove
        If bSelect = False Then Exit Sub
        Dim bMem As Bitmap = gbtm.Clone
        Dim gr As Graphics = Graphics.FromImage(bMem)
        gr.DrawLine(Pens.Black, ex(0), 0, ex(0), bMem.Height)
        gr.DrawLine(Pens.Black, e.X, 0, e.X, bMem.Height)
        gr.Dispose()
        If pORF.Image IsNot gbtm Then pORF.Image.Dispose()
        pORF.Image = bMem
    End Sub

    Private Sub pORF_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pORF.MouseUp
        If bSelect = False Then Exit Sub
        bSelect = False
        Dim bMem As Bitmap = gbtm.Clone
        Dim gr As Graphics = Graphics.FromImage(bMem)
        gr.DrawLine(Pens.Black, ex(0), 0, ex(0), bMem.Height)
        gr.DrawLine(Pens.Black, e.X, 0, e.X, bMem.Height)
        gr.Dispose()
        If pORF.Image IsNot gbtm Then pORF.Image.Dispose()
        pORF.Image = bMem
        ' ex(1) is set only on release, so ex(0) can be larger than ex(1) after a leftward drag.
        ex(1) = e.X
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        ' The ex array itself is passed, with the box width alongside.
        RaiseEvent DrawData(cboChromo.SelectedIndex + 1, ex, pORF.Width)
    End Sub

    Public Sub CloseMe()
        ' Clicking Quit sends closing through the same handler as the button.
        btnQuit.PerformClick()
    End Sub

    Private Sub btnRedraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedraw.Click
        ReDraw()
    End Sub

    Private Sub miSlideSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSlideSize.Click
        Dim [IF] As New Input_Form("Enter the slide size to be used when aggregating the SNP score" & ControlChars.CrLf & _
                                 "Range = 10 - 600SNPs", iSlideSize.ToString, "Slide size", 600, 10, Input_Form.Value_Type.tInteger)
        [IF].ShowDialog()
        If [IF].DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Try
            ' An unchanged size skips the redraw. If ToInteger throws, the old size stays and
            ' nothing is redrawn.
            If iSlideSize = [IF].ToInteger Then Exit Sub
            iSlideSize = [IF].ToInteger
            ReDraw()
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
