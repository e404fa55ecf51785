Imports PoD

''' <summary>The rules the PoD jobs rest on.</summary>
Public Class RulesTests

    ''' <summary>
    ''' Each case sets an affected and an unaffected call and expects a remark from 0 to 3. Equal
    ''' calls give 0, a "--" call against AB gives 1, AB against BB gives 2, and BB against
    ''' lowercase "aa" gives 3.
    ''' </summary>
    <Theory>
    <InlineData("AA", "AA", 0)>
    <InlineData("--", "AB", 1)>
    <InlineData("AB", "BB", 2)>
    <InlineData("BB", "aa", 3)>
    Sub RemarkScaleComparesThePools(ByVal affected As String, ByVal unaffected As String, ByVal remark As Byte)
        ' The affected call is given at construction and the unaffected one through ADDResult.
        ' CalculatePool runs before Remark and Line are read, and Line must end with a tab and
        ' then the remark.
        Dim s As New SNP(5, "RS1", affected)
        s.ADDResult(unaffected)
        s.CalculatePool()
        Assert.Equal(remark, s.Remark)
        Assert.EndsWith(vbTab & remark, s.Line)
    End Sub

    <Fact>
    Sub ColumnsAreFoundOnAnyOfTheFirstThreeLines()
        ' The column names sit on the second line, under a title line. The scale is asked for in
        ' capitals but matched to "slm1 avg" at index 3. "Call Zone" at index 4 is passed over for
        ' "AA CALL" at index 5.
        Dim file = Data.Pool("late.xls", Function(c, i) "AA", "Pooled run" & vbCrLf & "Chromosome" & vbTab & "dbSNP RS ID" & vbTab & "decode avg" & vbTab & "slm1 avg" & vbTab & "Call Zone" & vbTab & "AA CALL")
        Dim fd As New FileDetails("SLM1 AVG", file, True)
        Assert.Equal({0, 1, 3, 5}, {fd.Chromosome, fd.RSName, fd.Distance, fd.Genotype})
        Assert.False(fd.FileError)
    End Sub

    <Fact>
    Sub MissingColumnsShowFileErrorAndLeaveViewOff()
        ' This header has no Chromosome, Physical Position or CALL column names. The error message
        ' must end by listing the three missing columns, one per line.
        Dim bad = Data.Pool("bad.xls", Function(c, i) "AA", "dbSNP RS ID" & vbTab & "Chrom" & vbTab & "Position" & vbTab & "x" & vbTab & "Genotype")
        ' Answers: the bad file, the unaffected pool, Close for the File error message, then
        ' Cancel in FileDetails, so no analysis runs.
        Using f As New Form1, d As New Dialogs(Dialogs.Pick(bad), Dialogs.Pick(Data.Unaffected()), Dialogs.Close, Sub(fd) DirectCast(fd, FileDetails).Cancel_Button.PerformClick())
            f.Show()
            f.btnAffected.PerformClick()
            f.btnUnaffected.PerformClick()
            f.btnAnalyse.PerformClick()
            Assert.Equal("File error", d.Titles(2))
            Assert.EndsWith("Chromosome" & vbNewLine & "Position" & vbNewLine & "Genotype", d.Messages(2))
            Assert.False(f.btnView.Enabled)
        End Using
    End Sub

    <Fact>
    Sub AnUnaffectedFileThatCannotBeReadIsReportedOnceAndLeavesViewOff()
        Dim shortFile = Path.Combine(Data.Dir, "short.xls")
        ' The file holds only a header line, with no SNP rows.
        File.WriteAllText(shortFile, "dbSNP RS ID" & vbTab & "Chromosome" & vbTab & "Physical Position" & vbTab & "Sample CALL" & vbCrLf)
        ' After Physical is chosen, two Close answers wait. If the failure were reported twice,
        ' Titles would record both messages, and the single-title check below would fail.
        Using f As New Form1, d As New Dialogs(Dialogs.Pick(Data.Affected()), Dialogs.Pick(shortFile), Dialogs.Physical(New List(Of String)), Dialogs.Close, Dialogs.Close)
            f.Show()
            f.btnAffected.PerformClick()
            f.btnUnaffected.PerformClick()
            f.btnAnalyse.PerformClick()
            ' Skip(3) drops the two file dialogs and FileDetails. Exactly one later dialog may
            ' appear, titled "Error.".
            Assert.Equal({"Error."}, d.Titles.Skip(3).ToArray)
            Assert.False(f.btnView.Enabled)
        End Using
    End Sub

    ''' <summary>Exports chromosome 1 whole, dragging across the plot, to the given file.</summary>
    Private Shared Function Export(ByVal affectedFile As String, ByVal out As String) As String()
        Using f As New Form1
            f.Show()
            JobsTests.Analysed(f, affectedFile)
            Dim v = JobsTests.View(f)
            ' Pressing at x = 0 and releasing at the full width selects the whole plot.
            Dialogs.Mouse(v.pORF, "OnMouseDown", 0)
            Dialogs.Mouse(v.pORF, "OnMouseUp", v.pORF.Width)
            Using d As New Dialogs(Dialogs.Pick(out))
                v.btnView.PerformClick()
            End Using
            v.Close()
        End Using
        Return File.ReadAllLines(out)
    End Function

    <Fact>
    Sub SnpsAreSortedAndRepeatedPositionsMadeToRise()
        Dim file = Path.Combine(Data.Dir, "repeats.xls")
        Dim lines = IO.File.ReadAllLines(Data.Affected()).ToList
        ' Chromosome 1's first three rows given last-first, the last two on one position.
        lines.RemoveRange(1, 3)
        lines.InsertRange(1, {"rs1002" & vbTab & "1" & vbTab & "2000001" & vbTab & "1" & vbTab & "AA",
                              "rs1001" & vbTab & "1" & vbTab & "2000001" & vbTab & "1" & vbTab & "AA",
                              "rs1000" & vbTab & "1" & vbTab & "1000001" & vbTab & "1" & vbTab & "AA"})
        IO.File.WriteAllLines(file, lines)
        Dim rows = Export(file, Path.Combine(Data.Dir, "sorted.xls"))
        ' Of two SNPs on one position, the name that sorts first goes second.
        Assert.Equal({"RS1000 1000001", "RS1002 2000001", "RS1001 2000002", "RS1003 4000001"}, rows.Take(4).Select(Function(r) String.Join(" ", r.Split(ControlChars.Tab).Take(2))).ToArray)
    End Sub

    <Fact>
    Sub RegionExportsAsAnHtmlTable()
        ' The .htm extension makes the region export as HTML rather than tab-separated rows.
        Dim rows = Export(Data.Affected(), Path.Combine(Data.Dir, "region.htm"))
        Assert.StartsWith("<html><header><title>SAM data for ", rows(0))
        Assert.Equal("<table>", rows(1))
        ' Rows 2 and 3 hold chromosome 1's first two SNPs. At i = 0 both pools call AA, giving
        ' remark 0. At i = 1 the affected pool calls BB against AA, giving remark 3, and that
        ' row's name cell is marked red.
        Assert.Equal("<tr><td>RS1000</td><td>1000001</td><td bgcolor=4682B4>AA</td><td bgcolor=4682B4>AA</td><td></td><td>0</td></tr>", rows(2))
        Assert.Equal("<tr><td bgcolor='red'>RS1001</td><td>2000001</td><td bgcolor=98FB98>BB</td><td bgcolor=4682B4>AA</td><td></td><td>3</td></tr>", rows(3))
        Assert.Equal("</table></body></html>", rows.Last)
    End Sub

    <Fact>
    Sub SlideSizeTakesTheTopOfItsRangeAndNoMore()
        ' The Shown handler types "601" before the first answer presses OK. "601" is refused with
        ' an Input Error message, which is closed, and then "600" is accepted.
        Using i As New Input_Form("Slide", "100", "Slide size", 600, 10, Input_Form.Value_Type.tInteger),
              d As New Dialogs(Sub(f) i.OK_Button.PerformClick(), Dialogs.Close, Sub(f)
                                                                                   i.txtInput.Text = "600"
                                                                                   i.OK_Button.PerformClick()
                                                                               End Sub)
            AddHandler i.Shown, Sub() i.txtInput.Text = "601"
            Assert.Equal(DialogResult.OK, i.ShowDialog())
            Assert.Equal("Input Error", d.Titles(1))
            Assert.Equal(600, i.ToInteger)
        End Using
    End Sub

    ''' <summary>Types into the prompt and presses OK; what stays open after that is closed.</summary>
    Private Shared Function Entered(ByVal i As Input_Form, ByVal text As String) As Input_Form
        Using d As New Dialogs(Sub(f)
                                   i.txtInput.Text = text
                                   i.OK_Button.PerformClick()
                               End Sub, Dialogs.Close, Dialogs.Close)
            ' ShowDialog blocks until the prompt closes. The two Close answers cover an error
            ' message and, after a refused entry, the prompt itself.
            i.ShowDialog()
        End Using
        Return i
    End Function

    <Fact>
    Sub EachTypeOfEntryIsKeptOnlyWhenAccepted()
        ' "2.25" is accepted as a double, so DialogResult is OK.
        Dim d = Entered(New Input_Form("Size", "1", "Size", 10, 0, Input_Form.Value_Type.tDouble), "2.25")
        Assert.Equal(DialogResult.OK, d.DialogResult)
        Assert.Equal(2.25, d.ToDouble)
        ' "ab" is refused for this text prompt. The prompt is closed with Cancel, and its value
        ' stays at the starting "abc".
        Dim t = Entered(New Input_Form("Name", "abc", 5, 3, "Name"), "ab")
        Assert.Equal(DialogResult.Cancel, t.DialogResult)
        Assert.Equal("abc", t.TextToString)
        Assert.Equal("a@b.org", Entered(New Input_Form("Mail", "", "Mail", 0, 0, Input_Form.Value_Type.email), "a@b.org").TextToString)
    End Sub
End Class
