' Loads two tab-delimited SNP genotype files, one marked affected and one unaffected, into 22
' per-chromosome arrays, runs a per-SNP calculation, and then serves data to a viewer window. The
' two file buttons record paths and call buttons(), which enables Analyse once both are set.
' Analyse calls Affected, which reads its file twice to size, fill, trim, sort and de-tie the
' arrays. It then calls Unaffected, which finds each row's existing record by position and name
' and adds its genotype, and finally runs CalculatePool on every record. Affected must run before
' Unaffected, because AddGenotype searches the sorted arrays that Affected builds. The ORFs viewer
' raises NewImage and DrawData events, which draw a sliding-window chart and export the SNPs in a
' selected range; ScaleType, chosen in the FileDetails dialogs, is shared by the de-tie step and
' the chart ruler.
Imports System.ComponentModel
Namespace PoD
Public Class Form1
    ' Put each of the SNP records into an array

    Private c1(0) As SNP
    ''' <summary>
    ''' c1 through c22 hold the records for chromosomes 1 to 22. Each starts as a one-element array
    ''' with no record in it. GetData, AddtoArray and AddGenotype map a chromosome number to its
    ''' array with Select Case, so adding a chromosome means changing every one of those methods.
    ''' </summary>
    Private c2(0) As SNP
    Private c3(0) As SNP
    Private c4(0) As SNP
    Private c5(0) As SNP
    Private c6(0) As SNP
    Private c7(0) As SNP
    Private c8(0) As SNP
    Private c9(0) As SNP
    Private c10(0) As SNP
    Private c11(0) As SNP
    Private c12(0) As SNP
    Private c13(0) As SNP
    Private c14(0) As SNP
    Private c15(0) As SNP
    Private c16(0) As SNP
    Private c17(0) As SNP
    Private c18(0) As SNP
    Private c19(0) As SNP
    Private c20(0) As SNP
    Private c21(0) As SNP
    Private c22(0) As SNP


    ''' <summary>
    ''' sAffected and sUnaffected hold the full chosen paths, and Analyse is enabled only when both
    ''' are non-empty. ScaleType is reset to "None" at each analysis, passed into each FileDetails
    ''' dialog and replaced by its SizeScale. The value "PHYSICAL POSITION" changes the tie-nudge
    ''' step and the chart ruler.
    ''' </summary>
    Private sAffected, sUnaffected, ScaleType As String
    ''' <summary>
    ''' Stays Nothing until View is first clicked, which is why each CloseMe call on it sits inside
    ''' its own Try.
    ''' </summary>
    Private WithEvents view As ORFs

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Make the button to get the affected data file "

    ''' <summary>
    ''' The code treats an empty string and the text "Cancel" from FileString as no selection and
    ''' leaves the state alone. A path equal to the unaffected one is refused, so one file can never
    ''' fill both roles.
    ''' </summary>
    Private Sub btnAffected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAffected.Click
        ' This sub locates the data file and displays the file name on the form
        Dim DataFile As String
        ' Find the data file to open
        DataFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Select Fathers data file", "SNP data file (*.xls)|*.xls")
        ' What has been found 
        If DataFile = "" Then
            ' No data file found so exit
        ElseIf DataFile = "Cancel" Then
            ' The cancel button has been pressed so exit
        ElseIf DataFile = sUnaffected Then
            ' Can not have the sam file checked twice
            MsgBox("This file is already identified as the Unaffected file", MsgBoxStyle.Information, "Duplicate entry")
        Else
            ' Shows only the part after the last backslash, so "C:\data\a.xls" gives "a.xls". A
            ' path with no backslash gives -1 + 1 = 0 and is shown whole.
            lblAffected.Text = DataFile.Substring(DataFile.LastIndexOf("\") + 1)
            sAffected = DataFile

            ' Re-checks Analyse and closes any open viewer, because the viewer's data came from
            ' the earlier file choice.
            buttons()
        End If
    End Sub

    ''' <summary>
    ''' Enables Analyse only when both paths are set, then closes the viewer and disables View. As a
    ''' result, View can only come back after a fresh analysis or after the viewer is closed.
    ''' </summary>
    Private Sub buttons()
        ' Check if the anylise button can be used
        If sAffected <> "" AndAlso sUnaffected <> "" Then
            btnAnalyse.Enabled = True
        Else
            btnAnalyse.Enabled = False
        End If
        ' Before any viewer exists, view is Nothing, so this call throws and the empty Catch
        ' carries on.
        Try
            view.CloseMe()
        Catch ex As Exception
        End Try
        ' No longer need the view button
        btnView.Enabled = False
    End Sub


#End Region
#Region " Make the button to get the unaffected data file "

    ''' <summary>
    ''' Mirrors btnAffected_Click for the unaffected path, refusing a path already chosen as
    ''' affected.
    ''' </summary>
    Private Sub btnUnaffected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnaffected.Click
        ' This sub locates the data file and displays the file name on the form
        Dim DataFile As String
        ' Find the data file to open
        DataFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Select Fathers data file", "SNP data file (*.xls)|*.xls")
        ' What has been found 
        If DataFile = "" Then
            ' No data file found so exit
        ElseIf DataFile = "Cancel" Then
            ' The cancel button has been pressed so exit
        ElseIf DataFile = sAffected Then
            ' Can not have the sam file checked twice
            MsgBox("This file is already identified as the Affected file", MsgBoxStyle.Information, "Duplicate entry")
        Else
            lblUnaffected.Text = DataFile.Substring(DataFile.LastIndexOf("\") + 1)
            sUnaffected = DataFile
            buttons()
        End If
    End Sub

#End Region
#Region " Make the button to analyse the data to work out the inheritance pattern"

    ''' <summary>
    ''' Disables the form for the whole run. The Finally re-enables it on every exit, including the
    ''' Exit Sub branches and any exception shown in the message box. View is enabled only if both
    ''' files loaded and every record was calculated.
    ''' </summary>
    Private Sub btnAnalyse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnalyse.Click
        Try

            Dim SNPs() As SNP
            Dim i, j As Integer
            ' Resets the scale so the affected dialog starts with no choice. That dialog's
            ' SizeScale then carries into the unaffected dialog.
            ScaleType = "None"
            Me.Enabled = False
            Try
                view.CloseMe()
            Catch ex As Exception
            End Try

            ' A failed or cancelled affected load stops the run before any unaffected data is
            ' read.
            If Not Affected(sAffected) Then
                ' The affected genotypes are not identified
                Me.Enabled = True
                Exit Sub
            End If
            ' If the unaffected load fails, the arrays still hold the affected records, but no
            ' pool calculation runs and View stays disabled.
            If Not Unaffected(sUnaffected) Then Exit Sub

            ' A chromosome with no records has an empty array whose upper bound is -1, so its
            ' inner loop runs zero times.
            For i = 1 To 22
                SNPs = GetData(i)
                For j = 0 To SNPs.GetUpperBound(0)

                    SNPs(j).CalculatePool()

                Next
            Next i

            btnView.Enabled = True

        Catch ex As Exception
            MsgBox("The analysis could not be completed." & vbCrLf & ex.Message, MsgBoxStyle.Information, "Error.")
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Builds the per-chromosome arrays in two passes over the file. The first pass counts accepted
    ''' rows per chromosome so each array can be sized once. The second pass creates a SNP for each
    ''' accepted row with a non-zero distance and stores it in the next free slot. DataArraySort
    ''' then trims, sorts and de-ties the arrays. Returns False, after a message where there is an
    ''' error, for an empty path, a cancelled dialog or a read failure.
    ''' </summary>
    Private Function Affected(ByVal DadsFile As String) As Boolean
        Dim sr As IO.StreamReader = Nothing
        Dim fd As FileDetails
        Dim RSName, Chromosome, Distance, Genotype As Integer
        Dim SNP As SNP
        Dim DataFileD, RS, v() As String
        Dim D() As String
        Dim Chromo As Integer
        Dim LastC() As Integer
        Dim DataFile As String
        Try
            ' Return True if the file passes or False if the file(s) fail

            DataFile = DadsFile
            ' An empty path returns False before any dialog is shown.
            If DataFile = "" Then
                ' Get out of the sub if no datafile specified
                Return False
            End If
            '' Need to know what form the data file is
            fd = New FileDetails(ScaleType, DataFile)
            ' The modal FileDetails dialog supplies the path actually read and the column indexes
            ' for the name, genotype, chromosome and distance. Every later v(...) lookup uses
            ' these indexes.
            fd.ShowDialog()
            If fd.DialogResult = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            ' Lets the form repaint after the dialog closes, before the long reads begin.
            My.Application.DoEvents()

            ReDim v(0)
            ReDim D(2)
            DataFileD = fd.DataFile
            ScaleType = fd.SizeScale
            RSName = fd.RSName
            Genotype = fd.Genotype
            Chromosome = fd.Chromosome
            Distance = fd.Distance
            ' For Fathers file

            sr = IO.File.OpenText(DataFileD)
            ' Now deal with the valid data

            ReDim LastC(22)


            ' Read through the file so can calculate how big the array should be
            Do While (sr.Peek() > 0)
                ' Peek returns -1 at the end of the stream, which ends the loop.
                D(0) = sr.ReadLine

                ' Trailing whitespace is trimmed first, so a line ending in spaces gives no extra
                ' empty column.
                v = D(0).TrimEnd.Split(ControlChars.Tab)
                ' Accepts a row only if it has at least five fields, a non-blank name and a
                ' chromosome cell other than "CHROMOSOME", which drops a header row. A column
                ' index beyond the row's fields throws here, outside the inner Try, so the outer
                ' Catch ends the whole load with False.
                If v.GetUpperBound(0) > 3 AndAlso v(RSName).ToString.Trim <> "" AndAlso v(Chromosome).ToUpper(Globalization.CultureInfo.InvariantCulture).Trim <> "CHROMOSOME" Then
                    ' Valid line of data at this point
                    Try
                        ' Rows whose chromosome starts with X are not counted.
                        If v(Chromosome) <> "" Then
                            If v(Chromosome).ToUpper.StartsWith("X") Then
                                ' Skip the X genotype
                            Else
                                ' Implicit conversion to Integer: a value such as "Y" or "MT"
                                ' throws, and a number above 22 overflows LastC, so the empty
                                ' Catch skips either row. Counts stored in LastC(0) are never used
                                ' for sizing.
                                Chromo = v(Chromosome).ToString.Trim
                                LastC(Chromo) = LastC(Chromo) + 1

                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Loop
            ' Closed here because the file is reopened from the start for the second pass.
            sr.Close()

            ' Sizes each array from the first-pass counts. LastC is then cleared so the second
            ' pass can reuse it as a next-free-slot counter.
            ReDimArray(LastC)
            ReDim LastC(22)


            ' The second pass applies the same acceptance tests as the first.
            sr = IO.File.OpenText(DataFileD)

            ' Need to read through the file again to fill the arrays
            Do While (sr.Peek() > 0)
                D(0) = sr.ReadLine
                v = D(0).TrimEnd.Split(ControlChars.Tab)
                If v.GetUpperBound(0) > 3 AndAlso v(RSName).ToString.Trim <> "" AndAlso v(Chromosome).ToUpper(Globalization.CultureInfo.InvariantCulture).Trim <> "CHROMOSOME" Then
                    ' Valid line of data at this point
                    Try
                        If v(Chromosome) <> "" Then
                            If v(Chromosome).ToUpper.StartsWith("X") Then
                                ' Skip the X genotype
                            Else
                                ' Rows with a zero distance were counted but are not stored, so an
                                ' array can end with empty slots. For example, chromosome 3 with
                                ' 10 counted rows, 2 of them at distance 0, is sized to upper
                                ' bound 9 and filled to index 7. DataArraySort later trims it to
                                ' upper bound 7. A non-numeric distance throws and the row is
                                ' skipped.
                                If CType(v(Distance).ToString.Trim, Single) <> 0 Then
                                    ' Upper-cases the name and keeps stripping a zero after "RS"
                                    ' until none is left. For example, "rs007" becomes "RS07" and
                                    ' then "RS7". Unaffected applies the same rule so that names
                                    ' from both files compare equal.
                                    RS = v(RSName).Trim.ToUpper
                                    Do
                                        RS = RS.Replace("RS0", "RS").Trim
                                    Loop While RS.IndexOf("RS0") <> -1

                                    SNP = New SNP(v(Distance), RS, v(Genotype))
                                    Chromo = v(Chromosome).ToString.Trim

                                    ' The counter is raised first, so the first record on a
                                    ' chromosome goes to slot 0 and the count ends equal to the
                                    ' number stored.
                                    LastC(Chromo) = LastC(Chromo) + 1
                                    AddtoArray(Chromo, SNP, LastC(Chromo) - 1)

                                End If
                            End If
                        End If
                    Catch ex As OutOfMemoryException
                        ' After this message the loop goes on to the next line of the file.
                        MsgBox("The program has run out of the memory available to it reading file " & vbCrLf & _
                        DataFileD & vbCrLf & _
                        "The program will stop reading the files and try to continue", MsgBoxStyle.Information, "Memory error")
                    Catch ex As Exception
                    End Try
                Else
                    ' Not a valid record to try to analyse
                End If
            Loop
            sr.Close()

            ' Passes the second-pass counts, which are the real numbers of stored records.
            DataArraySort(LastC)
        Catch ex As OutOfMemoryException
            MsgBox("The program has run out of the memory available to it calculating the IBD overlap.", MsgBoxStyle.Information, "Memory error")
            Return False
        Catch ex As Security.SecurityException
            MsgBox("Windows will not let the programme read a file" & vbCrLf & _
            "Try running the programme from the desk top.", MsgBoxStyle.Information, "Error.")
            Return False
        Catch ex As Exception
            MsgBox("Could not get data from file!" & vbCrLf & ex.Message, MsgBoxStyle.Information, "Error.")
            Return False
        Finally
            ' Runs on every exit, so the reader opened for either pass is closed even after an
            ' error.
            If sr IsNot Nothing Then sr.Close()
        End Try
        Return True
    End Function


#End Region

    ''' <summary>
    ''' Returns the largest upper bound across the 22 arrays, never less than 0. For example, bounds
    ''' 9, 3 and -1 give 9.
    ''' </summary>
    Private Function Maxlength() As Integer
        Dim i As Integer = 0

        If i < c1.GetUpperBound(0) Then i = c1.GetUpperBound(0)
        If i < c2.GetUpperBound(0) Then i = c2.GetUpperBound(0)
        If i < c3.GetUpperBound(0) Then i = c3.GetUpperBound(0)
        If i < c4.GetUpperBound(0) Then i = c4.GetUpperBound(0)
        If i < c5.GetUpperBound(0) Then i = c5.GetUpperBound(0)
        If i < c6.GetUpperBound(0) Then i = c6.GetUpperBound(0)
        If i < c7.GetUpperBound(0) Then i = c7.GetUpperBound(0)
        If i < c8.GetUpperBound(0) Then i = c8.GetUpperBound(0)
        If i < c9.GetUpperBound(0) Then i = c9.GetUpperBound(0)
        If i < c10.GetUpperBound(0) Then i = c10.GetUpperBound(0)
        If i < c11.GetUpperBound(0) Then i = c11.GetUpperBound(0)
        If i < c12.GetUpperBound(0) Then i = c12.GetUpperBound(0)
        If i < c13.GetUpperBound(0) Then i = c13.GetUpperBound(0)
        If i < c14.GetUpperBound(0) Then i = c14.GetUpperBound(0)
        If i < c15.GetUpperBound(0) Then i = c15.GetUpperBound(0)
        If i < c16.GetUpperBound(0) Then i = c16.GetUpperBound(0)
        If i < c17.GetUpperBound(0) Then i = c17.GetUpperBound(0)
        If i < c18.GetUpperBound(0) Then i = c18.GetUpperBound(0)
        If i < c19.GetUpperBound(0) Then i = c19.GetUpperBound(0)
        If i < c20.GetUpperBound(0) Then i = c20.GetUpperBound(0)
        If i < c21.GetUpperBound(0) Then i = c21.GetUpperBound(0)
        If i < c22.GetUpperBound(0) Then i = c22.GetUpperBound(0)

        Return i

    End Function

    ''' <summary>
    ''' Takes the last element of each array as that chromosome's greatest position, which depends
    ''' on the ascending order DataArraySort produces. The result gives one shared horizontal scale,
    ''' so every chromosome is drawn at the same units per pixel.
    ''' </summary>
    Private Function MaxChromomlength() As Single
        Dim i As Double = 0

        If i < c1(c1.GetUpperBound(0)).cm Then i = c1(c1.GetUpperBound(0)).cm
        If i < c2(c2.GetUpperBound(0)).cm Then i = c2(c2.GetUpperBound(0)).cm
        If i < c3(c3.GetUpperBound(0)).cm Then i = c3(c3.GetUpperBound(0)).cm
        If i < c4(c4.GetUpperBound(0)).cm Then i = c4(c4.GetUpperBound(0)).cm
        If i < c5(c5.GetUpperBound(0)).cm Then i = c5(c5.GetUpperBound(0)).cm
        If i < c6(c6.GetUpperBound(0)).cm Then i = c6(c6.GetUpperBound(0)).cm
        If i < c7(c7.GetUpperBound(0)).cm Then i = c7(c7.GetUpperBound(0)).cm
        If i < c8(c8.GetUpperBound(0)).cm Then i = c8(c8.GetUpperBound(0)).cm
        If i < c9(c9.GetUpperBound(0)).cm Then i = c9(c9.GetUpperBound(0)).cm
        If i < c10(c10.GetUpperBound(0)).cm Then i = c10(c10.GetUpperBound(0)).cm
        If i < c11(c11.GetUpperBound(0)).cm Then i = c11(c11.GetUpperBound(0)).cm
        If i < c12(c12.GetUpperBound(0)).cm Then i = c12(c12.GetUpperBound(0)).cm
        If i < c13(c13.GetUpperBound(0)).cm Then i = c13(c13.GetUpperBound(0)).cm
        If i < c14(c14.GetUpperBound(0)).cm Then i = c14(c14.GetUpperBound(0)).cm
        If i < c15(c15.GetUpperBound(0)).cm Then i = c15(c15.GetUpperBound(0)).cm
        If i < c16(c16.GetUpperBound(0)).cm Then i = c16(c16.GetUpperBound(0)).cm
        If i < c17(c17.GetUpperBound(0)).cm Then i = c17(c17.GetUpperBound(0)).cm
        If i < c18(c18.GetUpperBound(0)).cm Then i = c18(c18.GetUpperBound(0)).cm
        If i < c19(c19.GetUpperBound(0)).cm Then i = c19(c19.GetUpperBound(0)).cm
        If i < c20(c20.GetUpperBound(0)).cm Then i = c20(c20.GetUpperBound(0)).cm
        If i < c21(c21.GetUpperBound(0)).cm Then i = c21(c21.GetUpperBound(0)).cm
        If i < c22(c22.GetUpperBound(0)).cm Then i = c22(c22.GetUpperBound(0)).cm

        Return i
    End Function


    ''' <summary>
    ''' Returns the stored array itself, not a copy, so changes made through the result, such as
    ''' CalculatePool, affect the stored records. Any number outside 1 to 22, including 0, returns
    ''' c1.
    ''' </summary>
    Private Function GetData(ByVal chromo As Integer) As SNP()
        Select Case chromo
            Case 1
                Return c1
            Case 2
                Return c2
            Case 3
                Return c3
            Case 4
                Return c4
            Case 5
                Return c5
            Case 6
                Return c6
            Case 7
                Return c7
            Case 8
                Return c8
            Case 9
                Return c9
            Case 10
                Return c10
            Case 11
                Return c11
            Case 12
                Return c12
            Case 13
                Return c13
            Case 14
                Return c14
            Case 15
                Return c15
            Case 16
                Return c16
            Case 17
                Return c17
            Case 18
                Return c18
            Case 19
                Return c19
            Case 20
                Return c20
            Case 21
                Return c21
            Case 22
                Return c22
            Case Else
                Return c1
        End Select
    End Function


    ''' <summary>
    ''' Merges the unaffected genotypes into the records Affected built, in a single pass. Each
    ''' accepted row with a non-zero distance is normalised and passed to AddGenotype. Rows with no
    ''' matching record are silently ignored. The form is disabled here, and the caller's Finally
    ''' re-enables it.
    ''' </summary>
    Private Function Unaffected(ByVal MumsFile As String) As Boolean
        Dim sr As IO.StreamReader = Nothing
        Dim fd As FileDetails
        Dim RSName, Chromosome, Distance, Genotype As Integer
        Dim RS, v() As String
        Dim D() As String
        Dim DataFile As String
        Try
            Me.Enabled = False
            ' Unlike Affected, this code calls no ShowDialog. It reads DialogResult, FileError and
            ' the column settings straight after construction, and the extra True argument is
            ' passed to FileDetails.
            fd = New FileDetails(ScaleType, MumsFile, True)

            ' Cancel or a file error returns False, leaving the arrays exactly as Affected left
            ' them.
            If fd.DialogResult = Windows.Forms.DialogResult.Cancel OrElse fd.FileError Then
                Return False
            End If

            ReDim v(0)
            ReDim D(2)
            DataFile = fd.DataFile
            ScaleType = fd.SizeScale
            RSName = fd.RSName
            Genotype = fd.Genotype
            Chromosome = fd.Chromosome
            Distance = fd.Distance



            sr = IO.File.OpenText(DataFile)

            ' Read through the file and add the genotypes to the existing records
            Do While (sr.Peek() > 0)
                D(0) = sr.ReadLine
                v = D(0).TrimEnd.Split(ControlChars.Tab)
                ' Applies the same row acceptance tests as Affected, so both files are filtered
                ' alike.
                If v.GetUpperBound(0) > 3 AndAlso v(RSName).ToString.Trim <> "" AndAlso v(Chromosome).ToUpper(Globalization.CultureInfo.InvariantCulture).Trim <> "CHROMOSOME" Then
                    ' Valid line of data at this point
                    Try
                        If v(Chromosome) <> "" Then
                            If v(Chromosome).ToUpper.StartsWith("X") Then
                                ' Skip the X genotype
                            Else
                                If CType(v(Distance).ToString.Trim, Single) <> 0 Then

                                    ' Uses the same zero-stripping as Affected, so "rs007" here
                                    ' matches the stored "RS7".
                                    RS = v(RSName).Trim.ToUpper
                                    Do
                                        RS = RS.Replace("RS0", "RS").Trim
                                    Loop While RS.IndexOf("RS0") <> -1
                                    ' If line is valid
                                    AddGenotype(RS, v(Chromosome).ToString.Trim, CType(v(Distance), Double), v(Genotype))
                                End If
                            End If
                        End If
                    Catch ex As OutOfMemoryException
                        MsgBox("The program has run out of the memory available to it reading file " & vbCrLf & _
                        DataFile & vbCrLf & _
                        "The program will stop reading the files and try to continue", MsgBoxStyle.Information, "Memory error")
                        ' Running out of memory here returns True, so the analysis carries on with
                        ' the genotypes merged so far.
                        Return True
                    Catch ex As Exception
                    End Try
                Else
                    ' Not a valid record to try to analyse
                End If
            Loop
            sr.Close()

        Catch ex As OutOfMemoryException
            MsgBox("The program has run out of the memory available to it calculating the IBD overlap.", MsgBoxStyle.Information, "Memory error")
            Return False
        Catch ex As Security.SecurityException
            MsgBox("Windows will not let the programme read a file" & vbCrLf & _
            "Try running the programme from the desk top.", MsgBoxStyle.Information, "Error.")
            Return False
        Catch ex As Exception
            MsgBox("Could not get data from file!" & vbCrLf & ex.Message, MsgBoxStyle.Information, "Error.")
            Return False
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Resets every chromosome array to a single empty slot.
    ''' </summary>
    Private Sub ReDimArray()
        ReDim c1(0)
        ReDim c2(0)
        ReDim c3(0)
        ReDim c4(0)
        ReDim c5(0)
        ReDim c6(0)
        ReDim c7(0)
        ReDim c8(0)
        ReDim c9(0)
        ReDim c10(0)
        ReDim c11(0)
        ReDim c12(0)
        ReDim c13(0)
        ReDim c14(0)
        ReDim c15(0)
        ReDim c16(0)
        ReDim c17(0)
        ReDim c18(0)
        ReDim c19(0)
        ReDim c20(0)
        ReDim c21(0)
        ReDim c22(0)
    End Sub

    ''' <summary>
    ''' Sizes each array so it holds limits(n) elements for chromosome n, leaving limits(0) out. A
    ''' count of 0 gives ReDim to -1, which is an empty array.
    ''' </summary>
    Private Sub ReDimArray(ByVal limits() As Integer)
        ReDim Preserve c1(limits(1) - 1)
        ReDim c2(limits(2) - 1)
        ReDim c3(limits(3) - 1)
        ReDim c4(limits(4) - 1)
        ReDim c5(limits(5) - 1)
        ReDim c6(limits(6) - 1)
        ReDim c7(limits(7) - 1)
        ReDim c8(limits(8) - 1)
        ReDim c9(limits(9) - 1)
        ReDim c10(limits(10) - 1)
        ReDim c11(limits(11) - 1)
        ReDim c12(limits(12) - 1)
        ReDim c13(limits(13) - 1)
        ReDim c14(limits(14) - 1)
        ReDim c15(limits(15) - 1)
        ReDim c16(limits(16) - 1)
        ReDim c17(limits(17) - 1)
        ReDim c18(limits(18) - 1)
        ReDim c19(limits(19) - 1)
        ReDim c20(limits(20) - 1)
        ReDim c21(limits(21) - 1)
        ReDim c22(limits(22) - 1)
    End Sub

    ''' <summary>
    ''' Sorts each array with SNP's own IComparable ordering, with no comparer passed.
    ''' </summary>
    Private Sub DataArraySort()
        Array.Sort(Of SNP)(c1)
        Array.Sort(Of SNP)(c2)
        Array.Sort(Of SNP)(c3)
        Array.Sort(Of SNP)(c4)
        Array.Sort(Of SNP)(c5)
        Array.Sort(Of SNP)(c6)
        Array.Sort(Of SNP)(c7)
        Array.Sort(Of SNP)(c8)
        Array.Sort(Of SNP)(c9)
        Array.Sort(Of SNP)(c10)
        Array.Sort(Of SNP)(c11)
        Array.Sort(Of SNP)(c12)
        Array.Sort(Of SNP)(c13)
        Array.Sort(Of SNP)(c14)
        Array.Sort(Of SNP)(c15)
        Array.Sort(Of SNP)(c16)
        Array.Sort(Of SNP)(c17)
        Array.Sort(Of SNP)(c18)
        Array.Sort(Of SNP)(c19)
        Array.Sort(Of SNP)(c10)
        Array.Sort(Of SNP)(c21)
        Array.Sort(Of SNP)(c22)
        Array.Sort(Of SNP)(c20)
    End Sub
    ''' <summary>
    ''' Trims each array to its stored count so no empty slots are left to sort or scan. It then
    ''' sorts each array with TwoDSort and makes positions strictly increasing. The tie loops assume
    ''' that after sorting, each element's cm is not below its predecessor's.
    ''' </summary>
    Private Sub DataArraySort(ByVal Indexes() As Integer)

        ReDim Preserve c1(Indexes(1) - 1)
        ReDim Preserve c2(Indexes(2) - 1)
        ReDim Preserve c3(Indexes(3) - 1)
        ReDim Preserve c4(Indexes(4) - 1)
        ReDim Preserve c5(Indexes(5) - 1)
        ReDim Preserve c6(Indexes(6) - 1)
        ReDim Preserve c7(Indexes(7) - 1)
        ReDim Preserve c8(Indexes(8) - 1)
        ReDim Preserve c9(Indexes(9) - 1)
        ReDim Preserve c10(Indexes(10) - 1)
        ReDim Preserve c11(Indexes(11) - 1)
        ReDim Preserve c12(Indexes(12) - 1)
        ReDim Preserve c13(Indexes(13) - 1)
        ReDim Preserve c14(Indexes(14) - 1)
        ReDim Preserve c15(Indexes(15) - 1)
        ReDim Preserve c16(Indexes(16) - 1)
        ReDim Preserve c17(Indexes(17) - 1)
        ReDim Preserve c18(Indexes(18) - 1)
        ReDim Preserve c19(Indexes(19) - 1)
        ReDim Preserve c20(Indexes(20) - 1)
        ReDim Preserve c21(Indexes(21) - 1)
        ReDim Preserve c22(Indexes(22) - 1)
        Dim ts As New TwoDSort
        Array.Sort(c1, ts)
        Array.Sort(c2, ts)
        Array.Sort(c3, ts)
        Array.Sort(c4, ts)
        Array.Sort(c5, ts)
        Array.Sort(c6, ts)
        Array.Sort(c7, ts)
        Array.Sort(c8, ts)
        Array.Sort(c9, ts)
        Array.Sort(c10, ts)
        Array.Sort(c11, ts)
        Array.Sort(c12, ts)
        Array.Sort(c13, ts)
        Array.Sort(c14, ts)
        Array.Sort(c15, ts)
        Array.Sort(c16, ts)
        Array.Sort(c17, ts)
        Array.Sort(c18, ts)
        Array.Sort(c19, ts)
        Array.Sort(c10, ts)
        Array.Sort(c21, ts)
        Array.Sort(c22, ts)
        Array.Sort(c20, ts)
        'Removes the issue of repeated locations
        Dim i As Integer
        Dim Pos As Single
        ' The step is 1 for physical positions and 0.00001 otherwise. With physical positions 500,
        ' 500, 501 the result is 500, 501, 502, because each element is compared with its
        ' already-adjusted neighbour.
        If ScaleType = "PHYSICAL POSITION" Then
            Pos = 1
        Else
            Pos = 0.00001
        End If

        ' Starts at 1 so each element is compared with the one before it. Arrays with zero or one
        ' element skip the loop. The inner Do keeps adding the step until the value is strictly
        ' above its predecessor.
        For i = 1 To c1.GetUpperBound(0)
            If c1(i).cm <= c1(i - 1).cm Then
                Do
                    c1(i).cm = c1(i).cm + Pos
                Loop While c1(i).cm <= c1(i - 1).cm
            End If

        Next

        For i = 1 To c2.GetUpperBound(0)
            If c2(i).cm <= c2(i - 1).cm Then
                Do
                    c2(i).cm = c2(i).cm + Pos
                Loop While c2(i).cm <= c2(i - 1).cm
            End If

        Next

        For i = 1 To c3.GetUpperBound(0)
            If c3(i).cm <= c3(i - 1).cm Then
                Do
                    c3(i).cm = c3(i).cm + Pos
                Loop While c3(i).cm <= c3(i - 1).cm
            End If

        Next

        For i = 1 To c4.GetUpperBound(0)
            If c4(i).cm <= c4(i - 1).cm Then
                Do
                    c4(i).cm = c4(i).cm + Pos
                Loop While c4(i).cm <= c4(i - 1).cm
            End If

        Next

        For i = 1 To c5.GetUpperBound(0)
            If c5(i).cm <= c5(i - 1).cm Then
                Do
                    c5(i).cm = c5(i).cm + Pos
                Loop While c5(i).cm <= c5(i - 1).cm
            End If

        Next

        For i = 1 To c6.GetUpperBound(0)
            If c6(i).cm <= c6(i - 1).cm Then
                Do
                    c6(i).cm = c6(i).cm + Pos
                Loop While c6(i).cm <= c6(i - 1).cm
            End If

        Next

        For i = 1 To c7.GetUpperBound(0)
            If c7(i).cm <= c7(i - 1).cm Then
                Do
                    c7(i).cm = c7(i).cm + Pos
                Loop While c7(i).cm <= c7(i - 1).cm
            End If

        Next

        For i = 1 To c8.GetUpperBound(0)
            If c8(i).cm <= c8(i - 1).cm Then
                Do
                    c8(i).cm = c8(i).cm + Pos
                Loop While c8(i).cm <= c8(i - 1).cm
            End If

        Next

        For i = 1 To c9.GetUpperBound(0)
            If c9(i).cm <= c9(i - 1).cm Then
                Do
                    c9(i).cm = c9(i).cm + Pos
                Loop While c9(i).cm <= c9(i - 1).cm
            End If

        Next

        For i = 1 To c10.GetUpperBound(0)
            If c10(i).cm <= c10(i - 1).cm Then
                Do
                    c10(i).cm = c10(i).cm + Pos
                Loop While c10(i).cm <= c10(i - 1).cm
            End If

        Next

        For i = 1 To c11.GetUpperBound(0)
            If c11(i).cm <= c11(i - 1).cm Then
                Do
                    c11(i).cm = c11(i).cm + Pos
                Loop While c11(i).cm <= c11(i - 1).cm
            End If

        Next

        For i = 1 To c12.GetUpperBound(0)
            If c12(i).cm <= c12(i - 1).cm Then
                Do
                    c12(i).cm = c12(i).cm + Pos
                Loop While c12(i).cm <= c12(i - 1).cm
            End If

        Next

        For i = 1 To c13.GetUpperBound(0)
            If c13(i).cm <= c13(i - 1).cm Then
                Do
                    c13(i).cm = c13(i).cm + Pos
                Loop While c13(i).cm <= c13(i - 1).cm
            End If

        Next

        For i = 1 To c14.GetUpperBound(0)
            If c14(i).cm <= c14(i - 1).cm Then
                Do
                    c14(i).cm = c14(i).cm + Pos
                Loop While c14(i).cm <= c14(i - 1).cm
            End If

        Next

        For i = 1 To c15.GetUpperBound(0)
            If c15(i).cm <= c15(i - 1).cm Then
                Do
                    c15(i).cm = c15(i).cm + Pos
                Loop While c15(i).cm <= c15(i - 1).cm
            End If

        Next

        For i = 1 To c16.GetUpperBound(0)
            If c16(i).cm <= c16(i - 1).cm Then
                Do
                    c16(i).cm = c16(i).cm + Pos
                Loop While c16(i).cm <= c16(i - 1).cm
            End If

        Next

        For i = 1 To c17.GetUpperBound(0)
            If c17(i).cm <= c17(i - 1).cm Then
                Do
                    c17(i).cm = c17(i).cm + Pos
                Loop While c17(i).cm <= c17(i - 1).cm
            End If

        Next

        For i = 1 To c18.GetUpperBound(0)
            If c18(i).cm <= c18(i - 1).cm Then
                Do
                    c18(i).cm = c18(i).cm + Pos
                Loop While c18(i).cm <= c18(i - 1).cm
            End If

        Next

        For i = 1 To c19.GetUpperBound(0)
            If c19(i).cm <= c19(i - 1).cm Then
                Do
                    c19(i).cm = c19(i).cm + Pos
                Loop While c19(i).cm <= c19(i - 1).cm
            End If

        Next

        For i = 1 To c20.GetUpperBound(0)
            If c20(i).cm <= c20(i - 1).cm Then
                Do
                    c20(i).cm = c20(i).cm + Pos
                Loop While c20(i).cm <= c20(i - 1).cm
            End If

        Next

        For i = 1 To c21.GetUpperBound(0)
            If c21(i).cm <= c21(i - 1).cm Then
                Do
                    c21(i).cm = c21(i).cm + Pos
                Loop While c21(i).cm <= c21(i - 1).cm
            End If

        Next

        ' Chromosome 22 gets the same tie rule as the others, so after this loop every array has
        ' strictly increasing cm values.
        For i = 1 To c22.GetUpperBound(0)
            If c22(i).cm <= c22(i - 1).cm Then
                Do
                    c22(i).cm = c22(i).cm + Pos
                Loop While c22(i).cm <= c22(i - 1).cm
            End If

        Next

    End Sub

    ''' <summary>
    ''' Stores the record at the given slot of its chromosome's array. A chromosome outside 1 to 22
    ''' matches no Case and the record is dropped. A slot beyond the array's bound throws into the
    ''' caller's empty Catch.
    ''' </summary>
    Private Sub AddtoArray(ByVal Chromo As Integer, ByVal cm As SNP, ByVal index As Integer)
        Select Case Chromo
            Case 2
                c2(index) = cm
            Case 1
                c1(index) = cm
            Case 3
                c3(index) = cm
            Case 4
                c4(index) = cm
            Case 5
                c5(index) = cm
            Case 6
                c6(index) = cm
            Case 7
                c7(index) = cm
            Case 8
                c8(index) = cm
            Case 9
                c9(index) = cm
            Case 10
                c10(index) = cm
            Case 11
                c11(index) = cm
            Case 12
                c12(index) = cm
            Case 13
                c13(index) = cm
            Case 14
                c14(index) = cm
            Case 15
                c15(index) = cm
            Case 16
                c16(index) = cm
            Case 17
                c17(index) = cm
            Case 18
                c18(index) = cm
            Case 19
                c19(index) = cm
            Case 20
                c20(index) = cm
            Case 21
                c21(index) = cm
            Case 22
                c22(index) = cm
        End Select
    End Sub

    ''' <summary>
    ''' Finds the record with a given name close to a given position in a sorted chromosome array
    ''' and adds the genotype to it. A halving-step search first narrows down an index, then a
    ''' linear scan of up to about 20 slots moves toward Place. The scan stops once it passes Place,
    ''' since the array is sorted. Ties were nudged apart when the array was built, so a matching
    ''' record can sit a little away from Place, which is why neighbours are scanned.
    ''' </summary>
    Private Sub AddGenotype(ByVal SNPRS As String, ByVal Chromosome As Integer, ByVal Place As Double, ByVal Genotype As String)
        Dim a() As SNP

        Select Case Chromosome
            Case 2
                a = c2
            Case 1
                a = c1
            Case 3
                a = c3
            Case 4
                a = c4
            Case 5
                a = c5
            Case 6
                a = c6
            Case 7
                a = c7
            Case 8
                a = c8
            Case 9
                a = c9
            Case 10
                a = c10
            Case 11
                a = c11
            Case 12
                a = c12
            Case 13
                a = c13
            Case 14
                a = c14
            Case 15
                a = c15
            Case 16
                a = c16
            Case 17
                a = c17
            Case 18
                a = c18
            Case 19
                a = c19
            Case 20
                a = c20
            Case 21
                a = c21
            Case 22
                a = c22
            Case Else
                a = c1
        End Select
        Dim i, Last, halfjump, index As Integer
        Dim Found As Boolean

        ' With Last = 99 the search starts at i = 49 with a jump of 24. The jumps then shrink to
        ' 12, 6, 3, 1 and 0, so i can reach at most 95, and the later scan covers the rest.
        Last = a.GetUpperBound(0)
        i = Last \ 2
        halfjump = Last \ 4

        Try
            Do
                index = i
                ' Each probe moves toward Place by the current jump. An exact match of cm sets
                ' Found and stops the loop.
                If a(i).cm > Place Then
                    i = i - halfjump
                ElseIf a(i).cm < Place Then
                    i = i + halfjump
                Else
                    ' This could be the one which needs looking at
                    Found = True
                End If
                halfjump = halfjump \ 2
                ' Once the jump has reached 0, i no longer changes, so the loop ends after at most
                ' about log2(Last) probes.
                If index = i Then
                    ' This is now stable so exit the loop
                    Exit Do
                End If
            Loop While Not Found

        Catch ex As Exception
            ' If a probe fell outside the array, i is clamped back to the nearest end.
            If i < 0 Then
                i = 0
            ElseIf i > a.GetUpperBound(0) Then
                i = Last
            End If
        End Try

        ' start here as this should now be approximately the right place
        If a(i).SNPRS = SNPRS Then
            '   Found it
            a(i).ADDResult(Genotype)
            Exit Sub
        ElseIf a(i).cm > Place Then
            ' This is higher than where we want it so should start looking lower
            halfjump = i - 20
            If halfjump < 0 Then
                halfjump = -1
            End If
            Do While i > halfjump
                If a(i).SNPRS = SNPRS Then
                    ' Found it
                    a(i).ADDResult(Genotype)
                    Exit Sub
                ElseIf a(i).cm < Place Then
                    Exit Sub
                End If
                i = i - 1
            Loop
        ElseIf a(i).cm < Place Then
            ' Scans upward to i + 20, including that bound, clamped to Last; for example, i = 90
            ' with Last = 99 scans 90 to 99. It stops early once cm rises above Place.
            halfjump = i + 20
            If halfjump > Last Then
                halfjump = Last
            End If
            Do While i < halfjump + 1
                If a(i).SNPRS = SNPRS Then
                    ' Found it
                    a(i).ADDResult(Genotype)
                    Exit Sub
                ElseIf a(i).cm > Place Then
                    Exit Sub
                End If
                i = i + 1
            Loop
        Else
            ' Evidently equals, should look at points either side
            i = i + 20
            If i > Last Then
                i = Last
            End If
            Do While i > -1
                If a(i).SNPRS = SNPRS Then
                    ' Found it
                    a(i).ADDResult(Genotype)
                    Exit Sub
                ElseIf a(i).cm < Place Then
                    Exit Sub
                End If
                i = i - 1
            Loop
        End If


    End Sub

#Region " Make the data in the Graph Show "

    ''' <summary>
    ''' Opens a new viewer window on each click. The button stays disabled until that viewer raises
    ''' FormClosing.
    ''' </summary>
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click

        Dim i As Integer = 1

        Try
            view = New ORFs
            view.Show()

        Catch ex As Exception
        End Try
        btnView.Enabled = False

    End Sub

#End Region

#Region " Make the data in the Graph Show "

#Region " What to do when the view wants some new data "

    ''' <summary>
    ''' Handles the viewer's export request, in which Points holds two pixel x positions on a chart
    ''' Width pixels wide. Pixels are turned back into positions by dividing by Width /
    ''' MaxChromomlength, the same scale DataMap draws with. For example, Width 1000 with a longest
    ''' chromosome of 250 gives a scale of 4, so points 400 and 100 select positions 25 to 100. The
    ''' chosen file gets one line per SNP strictly inside that range.
    ''' </summary>
    Private Sub view_DrawData(ByVal Chromosome As Integer, ByVal Points() As Integer, ByVal Width As Integer) Handles view.DrawData
        Dim TotalCM As Single
        Dim Outputarray() As SNP
        Dim MaxPoint, MinPoint As Single
        Dim scale As Double

        TotalCM = MaxChromomlength()
        Outputarray = GetData(Chromosome)
        scale = Width / TotalCM

        Dim File As String
        Dim a As Integer
        Dim sw As IO.StreamWriter = Nothing

        File = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, _
        "Enter the name of the output file", "tab-delimited file (*.xls)|*.xls|Webpage (*.htm)|*.htm")
        If File = "" Then
            ' No data file found so exit, might be new data file to look at
        ElseIf File = "Cancel" Then
            ' The cancel button has been pressed so exit
        Else
            Try
                sw = New IO.StreamWriter(File)

                ' Sorting makes Points(0) the lower bound whatever the drag direction. Only the
                ' first two entries are used.
                Array.Sort(Points) 'Need to know
                MinPoint = Points(0) / scale
                MaxPoint = Points(1) / scale


                ' Writes HTML only when ".htm" is the last four characters, in any case. So
                ' "out.HTM" is written as HTML, while "out.html" fails the test and gets
                ' tab-delimited lines.
                If File.ToLower.LastIndexOf(".htm") = File.Length - 4 Then
                    sw.WriteLine("<html><header><title>SAM data for " & MinPoint.ToString & " - " & MaxPoint.ToString & _
                    "</title></header><body>")
                    sw.WriteLine("<table>")
                    ' All of the printing needs to be done as a table
                    ' get the SNPs from the array
                    For a = 0 To Outputarray.GetUpperBound(0)
                        ' Strict comparisons leave out SNPs lying exactly on either end point.
                        If Outputarray(a).cm > MinPoint And Outputarray(a).cm < MaxPoint Then
                            sw.WriteLine(Outputarray(a).WebLine)
                        End If
                    Next
                    sw.WriteLine("</table></body></html>")

                Else
                    ' All of the printing needs to be done as a table
                    ' get the SNPs from the array
                    For a = 0 To Outputarray.GetUpperBound(0)
                        If Outputarray(a).cm > MinPoint And Outputarray(a).cm < MaxPoint Then
                            sw.WriteLine(Outputarray(a).Line)
                        End If
                    Next
                End If
            Catch ex As Exception
                MsgBox("Could not write the file " & File & vbCrLf & ex.Message, MsgBoxStyle.Information, "Error.")
            Finally
                ' sw is still Nothing if the writer could not be created, so Close is wrapped in
                ' its own Try.
                Try
                    sw.Close()
                Catch ex As Exception

                End Try
            End Try
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Re-enables View when the viewer closes, which allows a new window to be opened.
    ''' </summary>
    Private Sub view_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles view.FormClosing
        btnView.Enabled = True
    End Sub

#Region " So can draw the image "
    ''' <summary>
    ''' Renders the requested chromosome and hands the bitmap back to the viewer through TheImage.
    ''' </summary>
    Public Sub NewImage(ByVal Chromosome As Integer, ByVal width As Integer, ByVal height As Integer, ByVal Lines() As Boolean, ByVal SlideSize As Integer) Handles view.NewImage
        ' This part of the program loads all of the SNP data to a page and displays it as a graph and associated links.
        Dim bm As Bitmap
        bm = DataMap(Chromosome, width, height, Lines, SlideSize)
        view.TheImage(bm)


    End Sub


    ''' <summary>
    ''' Draws one chromosome onto a white bitmap. The top band, from y 0 to 20, holds coloured ticks
    ''' for each Remark category switched on in Lines, with blue dots at y 30 and a ruler across y
    ''' 20. Below them runs a polyline of sliding-window sums of byRemark. Horizontal positions use
    ''' the longest chromosome's length, so all chromosomes share one scale.
    ''' </summary>
    Private Function DataMap(ByVal Chromosome As Integer, ByVal width As Integer, ByVal height As Integer, ByVal Lines() As Boolean, ByVal SlideSize As Integer) As Bitmap

        Dim bm As New Bitmap(width, height, Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bm)
        ' Make a clear background
        g.Clear(Color.White)

        Dim Chromo() As SNP
        Dim i, Sum, Max As Integer
        Dim maxCM As Single

        maxCM = MaxChromomlength()
        ' This bit of code gets the data
        Chromo = GetData(Chromosome)

        Dim OUTArray() As Coord
        ' I want to remove the problem of sorted arrays could not produce the appropriate ordering.
        ReDim OUTArray(Chromo.GetUpperBound(0))

        ' Copies each position and remark into a Coord so the window sums can be stored in Y
        ' without changing the SNP records.
        For i = 0 To Chromo.GetUpperBound(0)
            OUTArray(i) = New Coord(Chromo(i).cm, Chromo(i).Remark)
        Next

        ' Work out the starting point for the sums, if necessary
        Dim Start As Integer
        Dim max2 As Double
        ' When the window is not smaller than the array's upper bound, only a notice is drawn and
        ' no sums are made. max2 then stays 0, so the polyline lies flat on the bottom edge.
        If Chromo.GetUpperBound(0) <= SlideSize Then
            ' Slidesize is larger than the number of SNPs so need to say something
            Dim f As New Font("Times New Roman", 10)
            g.DrawString("Slide larger than the number of SNPs on this chromosome (" & _
            Chromo.GetUpperBound(0).ToString & " SNPs)", f, Brushes.Black, 10, 45)
            f.Dispose()

        Else
            ' Work out the push forward
            Start = SlideSize \ 2

            ' The first window covers slots 0 to SlideSize - 1, and its sum is stored at the
            ' window's centre. For example, SlideSize 5 with Start 2 stores the sum of slots 0 to
            ' 4 at slot 2.
            For i = 0 To SlideSize - 1
                Sum = Sum + OUTArray(i).byRemark
            Next
            Max = Sum
            OUTArray(SlideSize - 1 - Start).Y = Sum
            For i = SlideSize To Chromo.GetUpperBound(0)
                ' Each step adds the entering slot and subtracts the leaving one. For example, i =
                ' 5 gives the sum of slots 1 to 5, stored at slot 3. Slots within Start of either
                ' end keep their initial Y.
                Sum = Sum + (CInt(OUTArray(i).byRemark) - OUTArray(i - SlideSize).byRemark)
                OUTArray(i - Start).Y = Sum
                If Sum > Max Then Max = Sum
            Next

            ' Scales the largest sum to height - 30 pixels, capped at 1 so small sums are never
            ' stretched. Height 330 with Max 600 gives 0.5, and Max 100 gives 3, capped to 1. A
            ' Max of 0 gives infinity, which the cap also reduces to 1.
            max2 = CType((height - 30) / Max, Single)
            ' Do not want to expand this to make it bigger
            If max2 > 1 Then max2 = 1

        End If

        ' Need to be able to convert the values from being in cm's to width of the page
        Dim cm As Double
        ' Pixels per position unit; for example, a width of 1000 over a longest chromosome of 250
        ' gives 4.
        cm = CType(width / maxCM, Double)


        ' Lines(3) turns on the orange ticks for remark 1, Lines(2) the pink for remark 2, and
        ' Lines(1) the red for remark 3. Each tick is drawn from y 20 up to the top edge.
        If Lines(3) Then
            For i = 0 To OUTArray.GetUpperBound(0)
                If OUTArray(i).byRemark = 1 Then
                    g.DrawLine(Pens.Orange, CSng(OUTArray(i).X * cm), 20, CSng(OUTArray(i).X * cm), 0)
                End If
            Next
        End If
        If Lines(2) Then
            For i = 0 To OUTArray.GetUpperBound(0)
                If OUTArray(i).byRemark = 2 Then
                    g.DrawLine(Pens.Pink, CSng(OUTArray(i).X * cm), 20, CSng(OUTArray(i).X * cm), 0)
                End If
            Next
        End If
        If Lines(1) Then
            For i = 0 To OUTArray.GetUpperBound(0)
                If OUTArray(i).byRemark = 3 Then
                    g.DrawLine(Pens.Red, CSng(OUTArray(i).X * cm), 20, CSng(OUTArray(i).X * cm), 0)
                End If
            Next
        End If

        ' Marks every other SNP with a small dot just below the ruler.
        If Lines(4) Then
            For i = 0 To OUTArray.GetUpperBound(0) Step 2
                g.FillEllipse(Brushes.Blue, CSng(OUTArray(i).X * cm) - 1, 30, 2, 2)
            Next
        End If


        ' For physical positions, ticks fall every 5,000,000 from 0 to 250,000,000 whatever the
        ' chromosome's length, and any beyond the width fall off the bitmap. Otherwise ticks fall
        ' every 5 units up to the longest chromosome.
        If ScaleType.ToUpper = "Physical Position".ToUpper Then
            ' Want the scale set up for the physical position on the chromosome
            For i = 0 To 250000000 Step 5000000
                g.DrawLine(Pens.Black, CInt(i * cm), 30, CInt(i * cm), 20)
            Next

        Else
            For i = 0 To CInt(maxCM) Step 5
                g.DrawLine(Pens.Black, CInt(i * cm), 30, CInt(i * cm), 20)
            Next
        End If

        ' At this point we have a table of the pointer location which are the data points to draw
        ' Draw the scale in
        g.DrawLine(Pens.Black, 0, 20, width, 20)


        ' Joins consecutive SNPs with y = height - Y * max2, so larger sums sit higher. The
        ' largest sum reaches y 30, level with the dot row.
        For i = 1 To OUTArray.GetUpperBound(0)
            g.DrawLine(Pens.Black, CSng(OUTArray(i - 1).X * cm), height - CSng(OUTArray(i - 1).Y * max2), CSng(OUTArray(i).X * cm), height - CSng(OUTArray(i).Y * max2))
        Next
        ' Only the Graphics object is released here. The bitmap goes to the caller, which passes
        ' it to the viewer.
        g.Dispose()

        Return bm

    End Function
#End Region

#End Region

End Class
End Namespace
