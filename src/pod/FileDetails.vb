' Finds which columns of a tab-separated data file hold the chromosome, dbSNP RS ID, genotype call
' and each of four position scales, and lets the user pick which scale supplies the distance
' column. Both constructors set which of the four scale radio buttons are visible from the
' requested scale, store the file name and run Search_File (the three-argument form only when the
' name ends in .xls). Search_File records the column indexes and enables only the buttons whose
' heading was found. A scale click copies that scale's column into Distance and its name into
' SizeScale and enables OK, while the three-argument form chooses the column itself and enables
' OK, so the Load handler's PerformClick can close the dialog with OK as soon as it opens.
Namespace PoD
Public Class FileDetails

    '*************************************************************
    'To provide the user with an easy way to tell the programme
    'what each piece of data represents
    '*************************************************************

    Private Dist As Integer
    ''' <summary>
    ''' Column indexes set by Search_File: each is -1 after a search that did not find its heading,
    ''' and keeps the Integer default of 0 when no search ran.
    ''' </summary>
    Private SNPRS As Integer
    Private iGenotype As Integer
    Private chromo As Integer
    ''' <summary>
    ''' Columns of the marshfield, decode, physical and slm1 scales; Dist is copied from one of
    ''' these four.
    ''' </summary>
    Private cmM As Integer
    Private cmD As Integer
    Private cmP As Integer
    Private cmS As Integer
    Private iErrorRate As Integer
    ''' <summary>
    ''' Set True by every scale click, which is what enables the OK button.
    ''' </summary>
    Private bF As Boolean
    ''' <summary>
    ''' Once set True, nothing in this class sets it back to False.
    ''' </summary>
    Private gError As Boolean
    '***************************************************************
    'File selected
    '***************************************************************
    Private sf As String
    ''' <summary>
    ''' Holds the constructor's Scale argument until a scale click replaces it with an upper-cased
    ''' scale name.
    ''' </summary>
    Private ScaleType As String

#Region "Functions"

    ''' <summary>
    ''' Set when required columns are missing or the file cannot be read, or in the three-argument
    ''' constructor when Scale is not one of the four upper-cased names.
    ''' </summary>
    Public ReadOnly Property FileError() As Boolean
        Get
            Return gError
        End Get
    End Property

    ''' <summary>
    ''' Returns the constructor's Scale text until a scale button is clicked, then an upper-cased
    ''' name such as "DECODE AVG", which is the form both constructors test Scale against.
    ''' </summary>
    Public ReadOnly Property SizeScale() As String
        Get
            Return ScaleType
        End Get
    End Property

    Public ReadOnly Property DataFile() As String
        '***************************************************************
        'name for the file selected
        '***************************************************************
        Get
            Return sf
        End Get
    End Property

    Public ReadOnly Property Chromosome() As Integer
        '***************************************************************
        'Returns - column from file
        '***************************************************************
        Get
            Return chromo
        End Get
    End Property

    Public ReadOnly Property RSName() As Integer
        Get
            Return SNPRS
        End Get
    End Property

    Public ReadOnly Property Genotype() As Integer
        Get
            Return iGenotype
        End Get
    End Property

    ''' <summary>
    ''' Column index of the chosen scale: -1 if that scale's heading was not found, 0 if no search
    ''' ran.
    ''' </summary>
    Public ReadOnly Property Distance() As Integer
        Get
            Return Dist
        End Get
    End Property

    Public ReadOnly Property ErrorRate() As Integer
        Get
            Return iErrorRate
        End Get
    End Property

#End Region

    '***************************************************************
    'user has selected to OK the column details
    '***************************************************************
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' ShowDialog hands this DialogResult back to the caller, which then reads the column
        ' properties.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    '***************************************************************
    'cancel the form
    '***************************************************************
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    '***************************************************************
    'evaluating the four toggle boxes
    'This sub stores the appropriate column for the selected scale
    '***************************************************************
    Private Sub rboDist(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rboSlm1.Click, rboPhy.Click, rboMarsh.Click, rboDecode.Click
        ' Clearing all four and checking only the sender leaves exactly one scale checked, however
        ' the buttons are grouped on the form.
        rboDecode.Checked = False
        rboMarsh.Checked = False
        rboPhy.Checked = False
        rboSlm1.Checked = False
        DirectCast(sender, RadioButton).Checked = True
        ' Each scale maps to its own column; for example, with "decode avg" found in column 5, a
        ' click on rboDecode makes Distance 5 and SizeScale "DECODE AVG".
        If rboSlm1.Checked Then
            Dist = cmS
            ScaleType = ("slm1 avg").ToUpper(Globalization.CultureInfo.InvariantCulture)
        ElseIf rboPhy.Checked Then
            Dist = cmP
            ScaleType = ("Physical Position").ToUpper(Globalization.CultureInfo.InvariantCulture)
        ElseIf rboDecode.Checked Then
            Dist = cmD
            ScaleType = ("decode avg").ToUpper(Globalization.CultureInfo.InvariantCulture)
        ElseIf rboMarsh.Checked Then
            Dist = cmM
            ScaleType = ("marshfield avg").ToUpper(Globalization.CultureInfo.InvariantCulture)
        End If
        bF = True
        If bF Then
            btnOK.Enabled = True
        End If
    End Sub

    '***************************************************************
    'parse the file to see what columns exist
    '***************************************************************
    Private Sub Search_File()
        Dim bMarshfieldExist, bPhysicalExist, bDecodeExist, bSlm1Exist As Boolean
        Dim fdstring As String
        Dim i As Integer
        Dim SNPFile As IO.StreamReader
        Dim Errormessage As String = ""
        Dim FileLineArr() As String
        Dim FileLine(0) As String
        ' One slot for each of the first three lines of the file, the only lines searched for
        ' headings.
        ReDim FileLineArr(2)

        ' Starting every index at -1 is what lets the checks after the scan tell an absent heading
        ' from column 0.
        iGenotype = -1
        SNPRS = -1
        chromo = -1
        cmM = -1
        cmP = -1
        cmD = -1
        cmS = -1

        Try
            ' A file with fewer than three lines gives Nothing from ReadLine, and the Split below
            ' then throws into the general Catch, which sets gError.
            SNPFile = IO.File.OpenText(sf)
            FileLineArr(0) = SNPFile.ReadLine
            FileLineArr(1) = SNPFile.ReadLine
            FileLineArr(2) = SNPFile.ReadLine
            SNPFile.Close()
            '*****************************************************************
            'SECTION 1
            FileLine = FileLineArr(0).Split(Chr(9))
            ' Headings are matched trimmed and case-insensitive; for a line "Chromosome<tab>dbSNP
            ' RS ID<tab>Physical Position<tab>Allele1 Call", chromo = 0, SNPRS = 1, cmP = 2 and
            ' iGenotype = 3.
            For i = 0 To FileLine.GetUpperBound(0)
                If FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "Chromosome".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    chromo = i
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "marshfield avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmM = i
                    bMarshfieldExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "Physical Position".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmP = i
                    bPhysicalExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "decode avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmD = i
                    bDecodeExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "slm1 avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmS = i
                    bSlm1Exist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "dbSNP RS ID".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    SNPRS = i
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture).IndexOf("CALL") <> -1 And FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture).IndexOf("ZONE") = -1 Then
                    iGenotype = i
                End If
            Next
            '*****************************************************************
            'SECTION 2
            FileLine = FileLineArr(1).Split(Chr(9))
            ' Same tests on the second line; a heading found here overwrites any index taken from
            ' the first line.
            For i = 0 To FileLine.GetUpperBound(0)
                If FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "Chromosome".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    chromo = i
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "marshfield avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmM = i
                    bMarshfieldExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "Physical Position".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmP = i
                    bPhysicalExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "decode avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmD = i
                    bDecodeExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "slm1 avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmS = i
                    bSlm1Exist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "dbSNP RS ID".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    SNPRS = i
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture).IndexOf("CALL") <> -1 And FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture).IndexOf("ZONE") = -1 Then
                    iGenotype = i
                End If
            Next
            '*****************************************************************
            'SECTION 3
            FileLine = FileLineArr(2).Split(Chr(9))
            ' Third line; its matches overwrite those of the first two lines, so the last line
            ' holding a heading decides its column.
            For i = 0 To FileLine.GetUpperBound(0)
                If FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "Chromosome".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    chromo = i
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "marshfield avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmM = i
                    bMarshfieldExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "Physical Position".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmP = i
                    bPhysicalExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "decode avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmD = i
                    bDecodeExist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "slm1 avg".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    cmS = i
                    bSlm1Exist = True
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture) = "dbSNP RS ID".ToUpper(Globalization.CultureInfo.InvariantCulture) Then
                    SNPRS = i
                ElseIf FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture).IndexOf("CALL") <> -1 And FileLine(i).ToString.Trim.ToUpper(Globalization.CultureInfo.InvariantCulture).IndexOf("ZONE") = -1 Then
                    iGenotype = i
                End If
            Next
            '*****************************************************************
            fdstring = ""
            If chromo = -1 Then
                If fdstring = "" Then
                    fdstring = "Chromosome"
                Else
                    fdstring = fdstring & ControlChars.NewLine & "Chromosome"
                End If
            End If
            ' Position counts as missing only when none of the four scale headings was found; any
            ' one of them is enough.
            If cmP = -1 And cmM = -1 And cmD = -1 And cmS = -1 Then
                If fdstring = "" Then
                    fdstring = "Position"
                Else
                    fdstring = fdstring & ControlChars.NewLine & "Position"
                End If
            End If
            If SNPRS = -1 Then
                If fdstring = "" Then
                    fdstring = "dbSNP RS ID"
                Else
                    fdstring = fdstring & ControlChars.NewLine & "dbSNP RS ID"
                End If
            End If
            ' Genotype returns iGenotype, so this is the genotype-column check.
            If Genotype = -1 Then
                If fdstring = "" Then
                    fdstring = "Genotype"
                Else
                    fdstring = fdstring & ControlChars.NewLine & "Genotype"
                End If
            End If
            ' For example, a file with only Chromosome and Physical Position headings reports
            ' "dbSNP RS ID" and "Genotype" on separate lines; Exit Sub then leaves the radio
            ' buttons' enabled state untouched.
            If fdstring <> "" Then
                fdstring = "This file does not contain all the data needed please include the following data:" & ControlChars.NewLine & fdstring
                MsgBox(fdstring, MsgBoxStyle.Exclamation, "File error")
                gError = True
                Exit Sub
            End If
        Catch pe As Security.Policy.PolicyException
            MsgBox("Windows would not let the programme open the file" & ControlChars.NewLine & "Try running the programme from the desk top.", MsgBoxStyle.Information, "Error.")
            gError = True
        Catch ex As Exception
            gError = True
            ' Errormessage is still "" here, so this branch always shows the exception text and
            ' leaves before the radio buttons are set.
            If Errormessage = "" Then
                MsgBox("Could not get data from file!" & ControlChars.NewLine & ex.Message, MsgBoxStyle.Information, "Error.")
                Exit Sub
            End If
        End Try
        ' A scale can be picked only if its button is both visible (set by the constructor) and
        ' enabled here because its heading exists.
        rboSlm1.Enabled = bSlm1Exist
        rboMarsh.Enabled = bMarshfieldExist
        rboDecode.Enabled = bDecodeExist
        rboPhy.Enabled = bPhysicalExist
    End Sub

    Public Sub New(ByVal Scale As String, ByVal FileName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ScaleType = Scale
        ' Scale is compared with upper-cased names, so "PHYSICAL POSITION" shows only rboPhy while
        ' "Physical Position" falls to Case Else and shows all four buttons.
        Select Case Scale
            Case "marshfield avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = False
                rboMarsh.Visible = True
                rboDecode.Visible = False
                rboPhy.Visible = False
            Case "Physical Position".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = False
                rboMarsh.Visible = False
                rboDecode.Visible = False
                rboPhy.Visible = True
            Case "decode avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = False
                rboMarsh.Visible = False
                rboDecode.Visible = True
                rboPhy.Visible = False
            Case "slm1 avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = True
                rboMarsh.Visible = False
                rboDecode.Visible = False
                rboPhy.Visible = False
            Case Else
                rboSlm1.Visible = True
                rboMarsh.Visible = True
                rboDecode.Visible = True
                rboPhy.Visible = True
        End Select
        ' sf must be set before Search_File, which opens the file by this name.
        sf = FileName
        Search_File()
    End Sub

    Public Sub New(ByVal Scale As String, ByVal FileName As String, ByVal silent As Boolean)
        '****************************************************************
        'For use on a silent or look up of details
        '****************************************************************
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ScaleType = Scale
        Select Case Scale
            Case "marshfield avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = False
                rboMarsh.Visible = True
                rboDecode.Visible = False
                rboPhy.Visible = False
            Case "Physical Position".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = False
                rboMarsh.Visible = False
                rboDecode.Visible = False
                rboPhy.Visible = True
            Case "decode avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = False
                rboMarsh.Visible = False
                rboDecode.Visible = True
                rboPhy.Visible = False
            Case "slm1 avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                rboSlm1.Visible = True
                rboMarsh.Visible = False
                rboDecode.Visible = False
                rboPhy.Visible = False
            Case Else
                rboSlm1.Visible = True
                rboMarsh.Visible = True
                rboDecode.Visible = True
                rboPhy.Visible = True
        End Select
        sf = FileName
        ' ToLower makes the test case-insensitive; "data.XLS" has ".xls" at index 4, which equals
        ' 8 - 4, so it is searched, while "data.txt" gives -1 and is not, leaving every column
        ' index at 0.
        If FileName.ToLower.IndexOf(".xls") = FileName.Length - 4 Then
            Search_File()
        End If
        ' Unlike the two-argument form, the distance column is taken straight from the Scale
        ' argument instead of a user click.
        Select Case Scale
            Case "marshfield avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                Dist = cmM
            Case "Physical Position".ToUpper(Globalization.CultureInfo.InvariantCulture)
                Dist = cmP
            Case "decode avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                Dist = cmD
            Case "slm1 avg".ToUpper(Globalization.CultureInfo.InvariantCulture)
                Dist = cmS
            Case Else
                gError = True
        End Select
        ' Enabling OK here is what lets the Load handler's PerformClick close the form without
        ' user input.
        btnOK.Enabled = True
    End Sub

    Private Sub FileDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' PerformClick raises Click only when the button is enabled and visible, so the form
        ' closes with OK at once when a constructor has enabled btnOK.
        btnOK.PerformClick()
    End Sub

End Class
End Namespace
