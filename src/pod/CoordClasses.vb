' Holds genotype records for markers in two pools and a comparer that orders them. An SNP is built
' with its position, name and first call. ADDResult adds the second call, and CalculatePool turns
' the pair into a remark code. Line prints the record as a tab-separated row and WebLine as an
' HTML table row. TwoDSort orders SNP objects by position, then by name, and Coord is a separate
' position-and-remark pair.
Namespace PoD
Public Class Coord
    Friend X As Double
    Friend Y As Single
    Friend byRemark As Byte

    ''' <summary>
    ''' The constructor leaves Y at 0.
    ''' </summary>
    Sub New(ByVal NewX As Double, ByVal Remark As Byte)
        X = NewX
        byRemark = Remark
    End Sub

End Class


Public Class SNP
    Friend cm As Double
    Friend SNPRS As String
    ''' <summary>
    ''' Genotype codes used by both calls are 1 for AA, 2 for BB, 3 for AB, and 0 for any other
    ''' text, including an empty one.
    ''' </summary>
    Dim byAffected As Byte
    Dim byUnaffected As Byte
    Dim p1 As Byte
    Dim p2 As Byte
    ''' <summary>
    ''' bRemark stays 0 until CalculatePool runs, and Line and WebLine print it as it stands, so
    ''' CalculatePool must follow ADDResult for the remark to match the calls.
    ''' </summary>
    Dim bRemark As Byte

    Sub New(ByVal Dist As Double, ByVal Name As String, ByVal Score As String)
        cm = Dist
        SNPRS = Name
        ' Upper-casing with the invariant culture makes matching case-insensitive, so "ab" counts
        ' as AB; a Nothing Score throws here, after cm and SNPRS are set.
        Select Case Score.ToUpper(System.Globalization.CultureInfo.InvariantCulture)
            Case "AB"
                byAffected = 3
            Case "AA"
                byAffected = 1
            Case "BB"
                byAffected = 2
            Case Else
                byAffected = 0
        End Select
        p1 = 1  '0 for not found, 1 for Found once, +1 for each pool.
    End Sub

    Sub ADDResult(ByVal Genotype As String)
        Select Case Genotype.ToUpper(System.Globalization.CultureInfo.InvariantCulture)
            Case "AB"
                byUnaffected = 3
            Case "AA"
                byUnaffected = 1
            Case "BB"
                byUnaffected = 2
            Case Else
                byUnaffected = 0
        End Select
        p2 = 1
    End Sub

    ''' <summary>
    ''' The fields are name, position, the two genotype texts, two empty columns and the remark; the
    ''' three tabs before the remark create the empty columns.
    ''' </summary>
    Function Line() As String
        Dim temp As String
        temp = SNPRS & vbTab & cm.ToString
        Select Case byAffected
            Case 0
                temp = temp & vbTab & "--"
            Case 1
                temp = temp & vbTab & "AA"
            Case 2
                temp = temp & vbTab & "BB"
            Case 3
                temp = temp & vbTab & "AB"
        End Select

        Select Case byUnaffected
            Case 0
                temp = temp & vbTab & "--"
            Case 1
                temp = temp & vbTab & "AA"
            Case 2
                temp = temp & vbTab & "BB"
            Case 3
                temp = temp & vbTab & "AB"
        End Select
        temp = temp & vbTab & vbTab
        Return temp & vbTab & bRemark.ToString

    End Function

    ''' <summary>
    ''' The name cell is coloured by remark: 3 is red, 2 is pink, 0 is plain, and 1 or any other
    ''' value is orange. Each called genotype cell gets a fixed colour per code, "--" cells stay
    ''' plain, and an empty cell comes before the remark cell.
    ''' </summary>
    Function WebLine() As String
        Dim temp As String

        If bRemark = 3 Then
            temp = "<tr><td bgcolor='red'>" & SNPRS & "</td><td>" & cm.ToString
        ElseIf bRemark = 2 Then
            temp = "<tr><td bgcolor='Pink'>" & SNPRS & "</td><td>" & cm.ToString
        ElseIf bRemark = 0 Then
            temp = "<tr><td>" & SNPRS & "</td><td>" & cm.ToString
        Else
            temp = "<tr><td bgcolor='orange'>" & SNPRS & "</td><td>" & cm.ToString
        End If

        Select Case byAffected
            Case 0
                temp = temp & "</td><td>--"
            Case 1
                temp = temp & "</td><td bgcolor=4682B4>AA"
            Case 2
                temp = temp & "</td><td bgcolor=98FB98>BB"
            Case 3
                temp = temp & "</td><td bgcolor=FF4500>AB"
        End Select

        Select Case byUnaffected
            Case 0
                temp = temp & "</td><td>--"
            Case 1
                temp = temp & "</td><td bgcolor=4682B4>AA"
            Case 2
                temp = temp & "</td><td bgcolor=98FB98>BB"
            Case 3
                temp = temp & "</td><td bgcolor=FF4500>AB"
        End Select
        temp = temp & "</td><td></td><td>"
        Return temp & bRemark.ToString & "</td></tr>"
    End Function
    ''' <summary>
    ''' Equal calls, or two missing calls, give 0. Exactly one missing call gives 1, one
    ''' heterozygous and one homozygous call give 2, and AA against BB gives 3. Example: "AA" (1)
    ''' with "bb" (2) gives 3, which WebLine shows in red.
    ''' </summary>
    Sub CalculatePool()
        Select Case byAffected
            Case 0
                Select Case byUnaffected
                    Case 0
                        bRemark = 0
                    Case 1
                        bRemark = 1
                    Case 2
                        bRemark = 1
                    Case 3
                        bRemark = 1
                    Case Else
                        bRemark = 0
                End Select
            Case 1
                Select Case byUnaffected
                    Case 0
                        bRemark = 1
                    Case 1
                        bRemark = 0
                    Case 2
                        bRemark = 3
                    Case 3
                        bRemark = 2
                    Case Else
                End Select
            Case 2
                Select Case byUnaffected
                    Case 0
                        bRemark = 1
                    Case 1
                        bRemark = 3
                    Case 2
                        bRemark = 0
                    Case 3
                        bRemark = 2
                    Case Else
                        bRemark = 0
                End Select
            Case 3
                Select Case byUnaffected
                    Case 0
                        bRemark = 1
                    Case 1
                        bRemark = 2
                    Case 2
                        bRemark = 2
                    Case 3
                        bRemark = 0
                    Case Else
                        bRemark = 0
                End Select
            Case Else
                bRemark = 0
        End Select

    End Sub

    ReadOnly Property Remark() As Byte
        Get
            Remark = bRemark
        End Get
    End Property


End Class

Public Class TwoDSort : Implements IComparer

    ''' <summary>
    ''' A Nothing SNP sorts before any non-null one, and an argument that is not an SNP makes CType
    ''' throw.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare

        Dim v1 As SNP = CType(x, SNP)
        Dim v2 As SNP = CType(y, SNP)

        ' Handle the case of nulls
        If v1 Is Nothing OrElse v2 Is Nothing Then
            If Not v2 Is Nothing Then
                Return -1
            ElseIf Not v1 Is Nothing Then
                Return 1
            Else
                Return 0
            End If
        End If

        ' Equal positions fall back to the names. The SNP whose name sorts first is reported as
        ' greater; the same name on the same position is equal.
        If v1.cm = v2.cm Then
            Dim w(1) As String
            w(0) = v1.SNPRS
            w(1) = v2.SNPRS
            Dim c As String()
            c = w
            ' Sorting the two-name array shows which name comes first under the default string
            ' ordering; w and c refer to the same array.
            System.Array.Sort(c)
            If v1.SNPRS = v2.SNPRS Then
                Return 0
            ElseIf c(0) = v1.SNPRS Then
                Return 1
            Else
                Return -1
            End If
        ElseIf v1.cm > 500 Then
            ' Only v1.cm selects this branch. Above 500 the difference is cast to whole units, so
            ' 600.3 against 600.0 gives CInt(0.3) = 0 and the pair counts as equal.
            Return CInt(v1.cm - v2.cm)
        Else
            ' Scaling by a million keeps small differences from rounding to zero: 1.5 against 1.2
            ' gives 300000.
            Return CInt((v1.cm - v2.cm) * 1000000)
        End If


    End Function
End Class
End Namespace
