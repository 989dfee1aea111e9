''' <summary>
''' Pulls the value that follows "Key=" out of a text and stops at a terminator: Keys stops at
''' "&amp;", Keyss at a carriage return and line feed pair, and KeyF at a caller-given separator.
''' Each uses only the first match found by InStr and returns "" when the key is absent or the text
''' is empty. If no terminator follows, the rest of the text is returned. For example,
''' Keys("a=1&amp;b=2", "b") finds "b=" at position 5, skips two characters and returns "2".
''' </summary>
Public Class Request

#Region "Request"

    Function Keys(Content As String, Key As String) As String
        Dim Num As Integer = Key.Length + 1
        Dim s, s1 As String
        Dim n As Integer
        If InStr(Content, Key & "=") > 0 And Content <> "" Then
            s = Mid(Content, InStr(Content, Key & "=") + Num)
            n = InStr(s, "&")
            If n = 0 Then
                s1 = s
            Else
                s1 = Mid(s, 1, n - 1)
            End If
        Else
            s1 = ""
        End If
        Return s1
    End Function

    Public Function Keyss(Content As String, Key As String)

        Dim Num As Integer = Key.Length + 1
        Dim s, s1 As String
        Dim n As Integer
        If InStr(Content, Key & "=") > 0 And Content <> "" Then
            s = Mid(Content, InStr(Content, Key & "=") + Num)
            n = InStr(s, Chr(13) & Chr(10))
            If n = 0 Then
                s1 = s
            Else
                s1 = Mid(s, 1, n - 1)
            End If
        Else
            s1 = ""
        End If
        Return s1
    End Function

    Function KeyF(Content As String, Key As String, Separator As String)

        Dim Num As Integer = Key.Length + 1
        Dim s, s1 As String
        Dim n As Integer
        If InStr(Content, Key & "=") > 0 And Content <> "" Then
            s = Mid(Content, InStr(Content, Key & "=") + Num)
            n = InStr(s, Separator)
            If n = 0 Then
                s1 = s
            Else
                s1 = Mid(s, 1, n - 1)
            End If
        Else
            s1 = ""
        End If
        Return s1
    End Function


#End Region


End Class
