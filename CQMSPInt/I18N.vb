Option Strict On
Option Explicit On 
Module I18N


    Private RM As System.Resources.ResourceManager

    Public Function InitializeI18N() As Boolean
        On Error GoTo H1

        ' Resource lookup follows the thread's UI culture, so it is set to the user's regional
        ' culture before the manager is created.
        System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture

        RM = New System.Resources.ResourceManager("CQMSPInt.Strings", GetType(Connect).Assembly)

        Return True
H1:
        Return False
    End Function

    Public Function ResString(ByVal strName As String) As String
 
        If RM IsNot Nothing Then
            Return RM.GetString(strName)
        Else
            ' Returned when InitializeI18N was not called or failed, so callers always get text to
            ' show.
            Return "Unable To Load Locale-Dependent Strings"
        End If

    End Function

    Public Function ResStringFormatted(ByVal strName As String, ByVal ParamArray inserts() As Object) As String
        On Error Resume Next
        Dim rvStr As String
        rvStr = ResString(strName)
        ' A missing resource name returns Nothing, which VB compares equal to "", so the result is
        ' Nothing rather than a formatted string.
        If rvStr = "" Then
            Return Nothing
        End If
        ' The insert count is UBound + 1, so an empty argument list gives 0 and every %n index is
        ' out of range.
        Return FormatString(rvStr, inserts, Microsoft.VisualBasic.UBound(inserts) + 1)
    End Function

    ' Formatting Notes:
    '
    ' in string to be i18n's, do sprintf replacements with %<param number> where <param number> could be
    ' 1-9; the only assumption is that there are no extra formatting specifiers (required) between the % and the
    ' parameter number (very minor restriction, more on that below). so, "Is %1 happy in %2?" would format with two
    ' replacement parameters.  a parameter number of 0 (%0) ends up no-op'ing so you can include a literal %0 by using
    ' %!%0!, i.e., ClearQuest character sets, also a sprintf function, let you define starting and ending characters for
    ' a replacement parameter name, and anything between the open and close delimiters is thrown out as a formatting spec.
    ' Since "0" is not a valid index of a parameter we just no-op it.
    '
    ' This procedure catches the deficiency: i.e., if you have %0n or %0!:-) or %0%! it catches the %0 and DTRT.
    ' See VB strings 281 and 284 for usage of special form.
    '
    ' put "\n" in string to get newline (e.g. multiline MsgBoxes, etc.)
    '
    Public Function FormatString(ByVal fstr As String, ByVal inserts() As Object, ByVal count As Integer) As String
        Dim pos As Long
        Dim new_pos As Long
        Dim out_str As String
        Dim repsym As String

        pos = 1
        ' find first %
        Do
            ' InStr and Mid are 1-based; with no further % the rest of the string from pos is
            ' appended and returned.
            new_pos = InStr(CInt(pos), fstr, "%", CompareMethod.Text)
            If new_pos = 0 Then
                ' Example with one insert "x": "Is %1 here?%nOK %%" gives "Is x here?", CrLf, "OK
                ' %".
                Return out_str & Mid(fstr, CInt(pos))
            End If
            out_str = out_str & Mid(fstr, CInt(pos), CInt(new_pos - pos))
            new_pos = new_pos + 1
            ' check for integer following
            repsym = Mid(fstr, CInt(new_pos), 1)
            If repsym <> "" AndAlso IsInteger(Asc(repsym)) Then
                Dim ins_num As Integer
                ins_num = CInt(ConsumeInteger(fstr, new_pos))
                ' Indexes of 0 or above count insert nothing, so %0 drops out of the output.
                If 0 < ins_num And ins_num <= count Then
                    out_str = out_str & CType(inserts(ins_num - 1), String)
                End If
                ConsumeFormatSpec(fstr, new_pos)
                pos = new_pos
            Else
                ' %n or %N becomes CrLf; any other character after % is kept and the % itself is
                ' dropped.
                If repsym = "n" Or repsym = "N" Then
                    pos = new_pos + 1
                    out_str = out_str & ControlChars.CrLf
                Else
                    pos = new_pos + 1
                    out_str = out_str & repsym
                End If
            End If
        Loop 

    End Function

    Private Function IsInteger(ByVal code As Integer) As Boolean
        ' ASCII codes 48 to 57 are the characters 0 to 9.
        Return 48 <= code And code < 58
    End Function

    Private Function ConsumeInteger(ByVal formatStr As String, ByRef pos As Long) As Long
        Dim rep_str As String
        Dim rep_code As Integer
        Dim ins_num As Integer

        rep_code = Asc(Mid(formatStr, CInt(pos), 1))
        ins_num = 0
        Do
            ' Digits build the number left to right, so "23" gives 2 * 10 + 3 = 23.
            ins_num = (ins_num * 10) + (rep_code - 48)
            pos += 1
            rep_str = Mid(formatStr, CInt(pos), 1)
            If rep_str = "" Then
                Exit Do
            Else
                rep_code = Asc(rep_str)
            End If
        Loop While IsInteger(rep_code)
        Return ins_num
    End Function

    Private Sub ConsumeFormatSpec(ByVal formatStr As String, ByRef pos As Long)
        Dim rep_str As String

        rep_str = Mid(formatStr, CInt(pos), 1)
        If rep_str = "!" Then
            ' find terminating "!"
            Do
                pos += 1
                rep_str = Mid(formatStr, CInt(pos), 1)
                If rep_str = "" Then
                    Exit Sub
                End If
            Loop While rep_str <> "!"
            pos += 1
        End If

    End Sub
    Function InternationalizeForm(ByVal frm As Form) As Object
        On Error Resume Next
        Dim fontName As String
        Dim charsetID As String
        Dim ctrl As Control
        fontName = ResString("strFontID")
        Trim(fontName)
        charsetID = ResString("strCharsetID")
        ' With no font resource the form is left unchanged.
        If fontName = "" Then
            Exit Function
        End If
        If charsetID = "" Then
            ' Character set defaults to "1" when the resource is empty.
            charsetID = "1"
        End If

        Dim selCtrl As String

        For Each ctrl In frm.Controls
            selCtrl = UCase(Microsoft.VisualBasic.TypeName(ctrl))
            Select Case selCtrl

                Case "COMMANDBUTTON", "LABEL", "LISTBOX", "RICHTEXTBOX", "COMBOBOX", "FRAME", "CHECKBOX"
            End Select
        Next

        Exit Function


    End Function
End Module
