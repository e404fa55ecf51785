' Shows a dialog with one text box and validates the entry when OK is pressed, according to the
' type chosen at construction. The numeric constructor takes value bounds and a Value_Type, while
' the string constructor takes length bounds and fixes the type to tString; both store the bounds
' in dmax and dmin. On a valid entry, OK_Button_Click stores the accepted text in sValue, sets
' DialogResult.OK and closes. On an invalid entry it shows a message and leaves the dialog open,
' and callers read the result through the conversion properties afterwards.
Namespace PoD
Public Class Input_Form
    Dim sPrompt As String
    Dim sTitle As String
    Dim sValue As String
    Dim VT As Value_Type
    ''' <summary>
    ''' These are inclusive bounds: value limits from the first constructor, or text-length limits
    ''' from the second.
    ''' </summary>
    Dim dmax, dmin As Double
    Enum Value_Type
        tSingle
        tInteger
        tString
        email
        tDouble
    End Enum

    ''' <summary>
    ''' These properties convert sValue on each read, so after Cancel they convert the initial
    ''' Value, and text that is not numeric makes the conversion throw.
    ''' </summary>
    ReadOnly Property ToInteger() As Integer
        Get
            Return CInt(sValue)
        End Get
    End Property

    ReadOnly Property ToSingle() As Single
        Get
            Return CSng(sValue)
        End Get
    End Property

    ReadOnly Property ToDouble() As Double
        Get
            Return CDbl(sValue)
        End Get
    End Property

    ReadOnly Property TextToString() As String
        Get
            Return sValue
        End Get
    End Property

    Sub New(ByVal Prompt As String, ByVal Value As String, ByVal Title As String, _
            ByVal Maximum As Double, ByVal Minimum As Double, ByVal Data_Type As Value_Type)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        sPrompt = Prompt
        sTitle = Title
        sValue = Value
        VT = Data_Type
        Me.Text = Title
        lblText.Text = sPrompt
        txtInput.Text = Value
        dmax = Maximum
        dmin = Minimum

        ' Only Maximum is compared with the type's limits. For tDouble the exception is thrown
        ' only for an infinite Maximum, and tString or email bounds passed here are not checked.
        Select Case VT
            Case Value_Type.tInteger
                If dmax > System.Int32.MaxValue Or dmax < System.Int32.MinValue Then
                    Throw New System.Exception("Out of range of a integer")
                End If
            Case Value_Type.tSingle
                If dmax > System.Single.MaxValue Or dmax < System.Single.MinValue Then
                    Throw New System.Exception("Out of range of a single")
                End If
            Case Value_Type.tDouble
                If dmax > System.Double.MaxValue Or dmax < System.Double.MinValue Then
                    Throw New System.Exception("Out of range of a double")
                End If
        End Select

    End Sub

    Sub New(ByVal Prompt As String, ByVal Value As String, _
            ByVal Maximum_length As Integer, ByVal Minimum_length As Integer, _
            ByVal Title As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        sPrompt = Prompt
        sTitle = Title
        sValue = Value
        VT = Value_Type.tString
        Me.Text = Title
        lblText.Text = sPrompt
        txtInput.Text = Value
        ' Lengths are measured after trimming, in OK_Button_Click.
        dmax = Maximum_length
        dmin = Minimum_length

    End Sub


    ''' <summary>
    ''' A failed check sets no DialogResult, so the dialog stays open for another try.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Select Case VT
            Case Value_Type.tInteger
                Try
                    Dim i As Integer
                    ' CInt rounds a decimal entry, so with bounds 1 to 10 the text "10.4" gives
                    ' 10, passes, and is stored as typed; ToInteger later returns 10. A
                    ' non-numeric entry throws into the same range message.
                    i = CInt(txtInput.Text.Trim)
                    If i < dmin Or i > dmax Then Throw New System.Exception("Range")
                    sValue = txtInput.Text.Trim
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    MsgBox("You entered a number out of the required range" & vbCrLf _
                            & "(" & CStr(CInt(dmin)) & " - " & CStr(CInt(dmax)) & ")", _
                            MsgBoxStyle.Information, "Input Error")
                End Try
            Case Value_Type.tSingle, Value_Type.tDouble
                Try
                    Dim s As Double
                    ' For tSingle the text is narrowed to Single first, so the range test sees the
                    ' value after Single rounding.
                    s = If(VT = Value_Type.tSingle, CSng(txtInput.Text.Trim), CDbl(txtInput.Text.Trim))
                    If s < dmin Or s > dmax Then Throw New System.Exception("Range")
                    ' The stored text is the number's own formatting, a Single's for tSingle, which
                    ' may differ from what was typed.
                    sValue = If(VT = Value_Type.tSingle, CSng(s).ToString, s.ToString)
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    MsgBox("You entered a number out of the required range" & vbCrLf _
                            & "(" & CStr(CSng(dmin)) & " - " & CStr(CSng(dmax)) & ")", _
                            MsgBoxStyle.Information, "Input Error")
                End Try
            Case Value_Type.tString
                Try
                    Dim l As Integer
                    l = txtInput.Text.Trim.Length
                    ' sValue takes the trimmed text only once its length passes, so a refused
                    ' entry leaves the initial Value.
                    If l < 1 Or l < dmin Or l > dmax Then Throw New System.Exception("Range")
                    sValue = txtInput.Text.Trim
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    MsgBox("The text is not the expected length" & vbCrLf _
                            & "(" & CStr(CInt(dmin)) & " - " & CStr(CInt(dmax)) & ")", _
                            MsgBoxStyle.Information, "Input Error")
                End Try
            ' Accepted with no check of the text.
            Case Value_Type.email
                Try
                    sValue = txtInput.Text.Trim
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()

                Catch ex As Exception
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Cancel leaves sValue at the initial Value.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reapplies the constructor's control setup from the stored fields and moves input focus to
    ''' the text box.
    ''' </summary>
    Private Sub Input_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = sTitle
        lblText.Text = sPrompt
        txtInput.Text = sValue
        txtInput.Focus()
    End Sub

End Class
End Namespace
