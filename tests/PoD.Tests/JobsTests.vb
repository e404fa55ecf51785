Imports PoD

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test a job through Form1 as a user drives it.</summary>
Public Class JobsTests

    ''' <summary>Chooses both files and runs Analyse, returning the scales FileDetails offered.</summary>
    Friend Shared Function Analysed(ByVal f As Form1, Optional ByVal affectedFile As String = Nothing) As List(Of String)
        ' Dialogs.Physical fills this list when FileDetails opens. It records the text of each
        ' scale button that is enabled there.
        Dim offered As New List(Of String)
        ' The answers are used in the order the dialogs open: the affected file (the given path,
        ' or a newly written pool), then the unaffected pool, then FileDetails, where Physical is
        ' chosen. Leaving the Using block stops the timer, so any dialog opened later goes
        ' unanswered.
        Using d As New Dialogs(Dialogs.Pick(If(affectedFile, Data.Affected())), Dialogs.Pick(Data.Unaffected()), Dialogs.Physical(offered))
            f.btnAffected.PerformClick()
            f.btnUnaffected.PerformClick()
            ' PerformClick runs the handler synchronously. A modal dialog pumps messages while it
            ' is open, so the Dialogs timer can answer it before this call returns.
            f.btnAnalyse.PerformClick()
        End Using
        Return offered
    End Function

    Friend Shared Function View(ByVal f As Form1) As ORFs
        f.btnView.PerformClick()
        ' DoEvents lets the new ORFs window finish showing before it is looked up. Single fails
        ' the test if no ORFs window is open, or more than one.
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of ORFs).Single
    End Function

    <Fact>
    Sub StartOpensForm1()
        ' app.Run blocks until the main form closes. The timer therefore closes Form1 as soon as
        ' it is visible, which lets Run return.
        Dim app As New My.MyApplication
        Dim shown As Form = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   shown = Application.OpenForms.OfType(Of Form1).FirstOrDefault
                                   If shown IsNot Nothing AndAlso shown.Visible Then shown.Close()
                               End Sub
            t.Start()
            app.Run(New String() {})
        End Using
        ' shown keeps the last form the timer found, so this checks that startup opened a Form1.
        Assert.IsType(Of Form1)(shown)
    End Sub

    <Fact>
    Sub ChooseFilesRefusesDuplicateAndEnablesAnalyse()
        ' Answers: the affected pool, the same path again for the unaffected button, Close for the
        ' warning this raises, then the real unaffected pool. Titles(2) is the warning's title.
        Using f As New Form1, d As New Dialogs(Dialogs.Pick(Data.Affected()), Dialogs.Pick(Path.Combine(Data.Dir, "affected.xls")), Dialogs.Close, Dialogs.Pick(Data.Unaffected()))
            f.Show()
            f.btnAffected.PerformClick()
            Assert.False(f.btnAnalyse.Enabled)
            f.btnUnaffected.PerformClick()
            Assert.Equal("Duplicate entry", d.Titles(2))
            Assert.False(f.btnAnalyse.Enabled)
            f.btnUnaffected.PerformClick()
            Assert.Equal(Path.Combine(Data.Dir, "affected.xls"), f.lblAffected.Text)
            Assert.Equal(Path.Combine(Data.Dir, "unaffected.xls"), f.lblUnaffected.Text)
            Assert.True(f.btnAnalyse.Enabled)
        End Using
    End Sub

    <Fact>
    Sub AnalyseOffersFoundScalesAndEnablesView()
        Using f As New Form1
            f.Show()
            Dim offered = Analysed(f)
            ' Only enabled scales are recorded. The generated header has Physical Position and
            ' marshfield avg columns, so just these two scales are offered, in this order.
            Assert.Equal({"Physical (Mb)", "Marshfield (cM)"}, offered.ToArray)
            Assert.True(f.btnView.Enabled)
        End Using
    End Sub

    <Fact>
    Sub ViewPlotsChromosomeAndTakesSlideSize()
        Using f As New Form1
            f.Show()
            Analysed(f)
            Dim v = View(f)
            Dim bm = DirectCast(v.pORF.Image, Bitmap)
            ' The scale line runs across at y = 20.
            Assert.Equal(Color.Black.ToArgb, bm.GetPixel(bm.Width \ 2, 20).ToArgb)
            ' Choosing a chromosome draws a new bitmap and retitles the window.
            v.cboChromo.SelectedIndex = 2
            Assert.Equal("Chromosome: 3", v.Text)
            Assert.NotSame(bm, v.pORF.Image)
            ' SNP dots are blue, on the row below the scale; the Options menu turns them off.
            Dim dots = Function() Enumerable.Range(0, v.pORF.Width).Count(Function(x) DirectCast(v.pORF.Image, Bitmap).GetPixel(x, 30).ToArgb = Color.Blue.ToArgb)
            Assert.True(dots() > 0)
            v.miShowSNPs.PerformClick()
            v.btnRedraw.PerformClick()
            Assert.Equal(0, dots())
            ' The slide size prompt first gets "5", which is refused. The Input Error message is
            ' closed, and then "20" is accepted. Distinct over the first three titles leaves
            ' prompt then error.
            Using d As New Dialogs(Sub(i)
                                       DirectCast(i, Input_Form).txtInput.Text = "5"
                                       DirectCast(i, Input_Form).OK_Button.PerformClick()
                                   End Sub, Dialogs.Close,
                                   Sub(i)
                                       DirectCast(i, Input_Form).txtInput.Text = "20"
                                       DirectCast(i, Input_Form).OK_Button.PerformClick()
                                   End Sub)
                v.miSlideSize.PerformClick()
                Assert.Equal({"Slide size", "Input Error"}, d.Titles.Take(3).Distinct.ToArray)
            End Using
            v.Close()
        End Using
    End Sub

    <Fact>
    Sub DragThenViewDataWritesTheRegion()
        Using f As New Form1
            f.Show()
            Analysed(f)
            Dim v = View(f)
            Dim w = v.pORF.Width
            Dim out = Path.Combine(Data.Dir, "region.xls")
            ' The drag runs leftward, from 20% to 10% of the width. The export still covers the
            ' span between the two points.
            Dialogs.Mouse(v.pORF, "OnMouseDown", w * 2 \ 10)
            Dim marked = v.pORF.Image
            Dialogs.Mouse(v.pORF, "OnMouseMove", w \ 10)
            ' Each step of the drag lets go of the picture it replaces.
            Assert.Throws(Of ArgumentException)(Function() marked.Width)
            Dialogs.Mouse(v.pORF, "OnMouseUp", w \ 10)
            Using d As New Dialogs(Dialogs.Pick(out))
                v.btnView.PerformClick()
            End Using
            ' Chromosome 22 ends at 150000022, the longest, so the drag spans a tenth of it.
            Dim lo = (w \ 10) * 150000022.0 / w, hi = (w * 2 \ 10) * 150000022.0 / w
            Dim rows = File.ReadAllLines(out)
            Dim want = Enumerable.Range(0, 150).Select(Function(i) (i + 1) * 1000000.0 + 1).Where(Function(p) p > lo AndAlso p < hi).ToArray
            ' Field 1 of each exported row is the position.
            Assert.Equal(want, rows.Select(Function(r) CDbl(r.Split(ControlChars.Tab)(1))).ToArray)
            v.Close()
        End Using
    End Sub

    <Fact>
    Sub ClosingViewEnablesViewAndNewFileClosesIt()
        Using f As New Form1
            f.Show()
            Analysed(f)
            Dim v = View(f)
            ' View stays disabled while the viewer is open, and Quit turns it back on.
            Assert.False(f.btnView.Enabled)
            v.btnQuit.PerformClick()
            Assert.True(f.btnView.Enabled)
            v = View(f)
            ' Picking a new affected file disposes the open viewer and leaves View off until the
            ' next Analyse.
            Using d As New Dialogs(Dialogs.Pick(Data.Affected()))
                f.btnAffected.PerformClick()
            End Using
            Assert.True(v.IsDisposed)
            Assert.False(f.btnView.Enabled)
        End Using
    End Sub
End Class
