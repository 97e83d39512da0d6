''' <summary>
''' Helpers for form input and query text: range checks on typed numbers, quoting text and
''' defaulting numbers for SQL, Jet date literals, case-insensitive lookups in combo and list boxes,
''' and trimming string ends.
''' </summary>
Module modFunctions

    Public Function CheckNumber(ByRef text As String, ByRef Min As Integer, ByRef Max As Integer) As Boolean

        Dim maxLen As Integer 'maximum length of number in text
        Dim MaxTemp As Integer
        ' maxLen is the digit count of Max. For Max = 100 the loop runs 100 → 10 → 1, so maxLen is
        ' 3. That means "100" passes but "0100" fails on length even though its value is 100.
        maxLen = 1
        MaxTemp = Max
        While MaxTemp >= 10
            MaxTemp = MaxTemp \ 10
            maxLen = maxLen + 1
        End While

        If IsNumeric(text) And
            Val(text) >= Min And
            Val(text) <= Max And
            Len(text) <= maxLen Then
            CheckNumber = True
        Else
            CheckNumber = False
        End If
    End Function

    Public Function CheckPercentage(ByRef text As String) As Boolean
        CheckPercentage = CheckNumber(text, 0, 100)
    End Function

    'Return string which can be used as
    'text in DB queries.
    Public Function dbString(ByRef s As String, Optional ByRef nullSubstitute As String = "") As String
        ' The substitute is used only when s is empty and a non-empty substitute is given. Either
        ' way, single quotes are doubled, so it's becomes it''s.
        If nullSubstitute <> "" And s = "" Then
            dbString = Replace(nullSubstitute, "'", "''")
        Else
            dbString = Replace(s, "'", "''")
        End If
    End Function
    Public Function dbNumber(ByRef s As String, Optional ByRef nullSubstitute As Integer = 0) As String
        ' Empty text becomes the substitute, "0" by default; any other text is returned as it is,
        ' without checking.
        If s = "" Then
            dbNumber = nullSubstitute.ToString
        Else
            dbNumber = s
        End If
    End Function
    ''' <summary>
    ''' Jet's date literal, month first, e.g. #07/08/2026 14:00:00# for 8 July: Jet reads it the
    ''' same whatever the regional settings.
    ''' </summary>
    Public Function dbDate(ByVal d As Date) As String
        dbDate = "#" & d.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
    End Function

    Public Function OccursInCombo(ByRef item As String, ByRef combo As ComboBox) As Integer
        Dim i As Integer
        Dim LSitem As String
        ' Both sides go through LCase, so the match ignores case; the result is the first matching
        ' index, or -1 when nothing matches.
        LSitem = LCase(item)
        OccursInCombo = -1
        For i = 0 To combo.Items.Count - 1
            If LCase(CStr(combo.Items(i))) = LSitem Then
                OccursInCombo = i
                Exit For
            End If
        Next
    End Function

    Public Function OccursInListBox(ByRef item As String, ByRef listbox As ListBox) As Integer
        Dim i As Integer
        Dim LSitem As String
        LSitem = LCase(item)
        OccursInListBox = -1
        For i = 0 To listbox.Items.Count - 1
            If LCase(CStr(listbox.Items(i))) = LSitem Then
                OccursInListBox = i
                Exit For
            End If
        Next
    End Function

    Public Sub RemoveFromListBox(ByRef item As String, ByRef listbox As ListBox)
        Dim i As Integer
        For i = 0 To listbox.Items.Count - 1
            ' Unlike OccursInListBox, this match is case-sensitive. Exit For removes only the
            ' first match and also stops the loop, whose bound was fixed before the removal
            ' shifted the items.
            If CStr(listbox.Items(i)) = item Then
                listbox.Items.RemoveAt(i)
                Exit For
            End If
        Next
    End Sub

    Public Function DropTail(ByRef s As String, ByRef tailLen As Short) As String
        ' DropTail("report.doc", 4) gives "report"; tailLen must not exceed the length of s.
        DropTail = Left(s, Len(s) - tailLen)
    End Function
    Public Function DropHead(ByRef s As String, ByRef headLen As Short) As String
        ' DropHead("#12", 1) gives "12"; headLen must not exceed the length of s.
        DropHead = Right(s, Len(s) - headLen)
    End Function


End Module
