''' <summary>
''' Writes pooled genotype files as a user feeds them: tab-separated, a header row, 22 chromosomes.
''' </summary>
Friend Module Data
    Friend ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "podtests" & Guid.NewGuid.ToString("N"))).FullName

    ''' <summary>SNP i of chromosome c sits at (i + 1) * 1e6 + c; genotype(c, i) gives its call.</summary>
    Function Pool(ByVal name As String, ByVal genotype As Func(Of Integer, Integer, String), Optional ByVal header As String = "dbSNP RS ID" & vbTab & "Chromosome" & vbTab & "Physical Position" & vbTab & "marshfield avg" & vbTab & "Sample CALL") As String
        Dim file = Path.Combine(Dir, name)
        Using sw As New StreamWriter(file)
            sw.WriteLine(header)
            For c = 1 To 22
                For i = 0 To 149
                    sw.WriteLine(String.Join(vbTab, "rs" & (c * 1000 + i), c, (i + 1) * 1000000 + c, (i + 1) * 0.5, genotype(c, i)))
                Next
            Next
        End Using
        Return file
    End Function

    ''' <summary>A period of 3 against the unaffected pool's 4, so remarks fall as well as rise across the window's edge.</summary>
    Function Affected() As String
        Return Pool("affected.xls", Function(c, i) {"AA", "BB", "AB"}(i Mod 3))
    End Function

    Function Unaffected() As String
        Return Pool("unaffected.xls", Function(c, i) {"AA", "AA", "AA", "BB"}(i Mod 4))
    End Function
End Module
