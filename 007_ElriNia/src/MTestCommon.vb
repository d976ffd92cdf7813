''' <summary>
''' Provides random test data and comparison helpers for test code. The Generate functions share one
''' pattern: a value drawn from min plus a random offset below the span, using the VB Rnd generator.
''' The Compare functions check two-dimensional Object arrays either position by position or as
''' unordered sets of columns. The Hashtable and Collection checks report through NUnit assertions
''' rather than return values.
''' </summary>
Public Module MTestCommon

    Public Function GenerateNormalString(ByVal min_length As Integer, ByVal max_length As Integer) As String
        Dim intRand As Integer
        Dim intChar As Byte
        Dim chars As Integer
        Dim generated_str As New Text.StringBuilder

        ' Reseeds from the system timer on every call, so strings built in quick succession can
        ' share a seed.
        Randomize()
        chars = max_length - min_length
        If chars <> 0 Then
            ' Int(chars * Rnd()) gives 0 to chars-1, so max_length is exclusive unless it equals
            ' min_length. For example, min 3 and max 8 give lengths 3 to 7.
            chars = Int(chars * Rnd())
        End If
        chars = min_length + chars

        ' Presizing the builder lets the loop assign characters by index instead of appending.
        generated_str.Length = chars

        For intRand = 0 To chars - 1
            ' 26 * Rnd() truncated plus 97 gives codes 97 to 122, the lowercase letters a to z.
            intChar = Int(26 * Rnd()) + 97
            generated_str(intRand) = Chr(intChar)
        Next
        Return generated_str.ToString()

    End Function


    Public Function GenerateString(ByVal min_length As Integer, ByVal max_length As Integer) As String
        Dim intRand As Integer
        Dim intChar As Byte
        Dim chars As Integer
        Dim generated_str As String

        chars = max_length - min_length
        If chars <> 0 Then
            Randomize()
            chars = Int(chars * Rnd())
        End If
        chars = min_length + chars

        For intRand = 0 To chars - 1
            ' Codes run from 1 to 254, so no character is Chr(0). Because generated_str starts as
            ' Nothing, a zero length returns Nothing.
            intChar = Int(254 * Rnd()) + 1
            generated_str = generated_str & Chr(intChar)
        Next
        Return generated_str

    End Function

    Public Function GenerateInteger(ByVal min_length As Integer, ByVal max_length As Integer) As Integer
        Dim chars As Integer

        chars = max_length - min_length
        If chars <> 0 Then
            Randomize()
            ' Uses the same span rule as the string generators. For example, 10 and 15 yield 10 to
            ' 14.
            chars = Int(chars * Rnd())
        End If
        chars = min_length + chars

        Return chars

    End Function

    Public Function GenerateLong(ByVal min_length As Long, ByVal max_length As Long) As Long
        Dim chars As Long

        chars = max_length - min_length
        If chars <> 0 Then
            Randomize()
            chars = Int(chars * Rnd())
        End If
        chars = min_length + chars

        Return chars

    End Function


    Public Function CompareIdenticalArrays(ByRef array_one As Object(,), ByRef array_two As Object(,), ByRef details As String) As Boolean
        Dim row As Integer
        Dim col As Integer
        CompareIdenticalArrays = False
        details = ""

        ' The first dimension is checked before the second, so details names only the first size
        ' difference found.
        If UBound(array_one, 1) <> UBound(array_two, 1) Then
            details = "array widths not equal: " & UBound(array_one, 1) & " <> " & UBound(array_two, 1)
            Exit Function
        End If
        If UBound(array_one, 2) <> UBound(array_two, 2) Then
            details = "array lengths not equal: " & UBound(array_one, 2) & " <> " & UBound(array_two, 2)
            Exit Function
        End If

        For col = 0 To UBound(array_one, 2)
            For row = 0 To UBound(array_one, 1)
                ' Values are compared as strings, so the number 1 and the string "1" count as
                ' equal.
                If CStr(array_one(row, col)) <> CStr(array_two(row, col)) Then
                    details = "Missmatch on Row:" & col & " Col:" & row & " with values " & array_one(row, col) & " <> " & array_two(row, col)
                    Exit Function
                End If
            Next
        Next
        CompareIdenticalArrays = True
    End Function

    Public Function CompareSimilarArrays(ByRef array_one As Object(,), ByRef array_two As Object(,), ByRef details As String) As Boolean
        Dim hash_one As New Hashtable, hash_two As New Hashtable
        Dim elem As DictionaryEntry
        Dim hash_details As String
        Dim col As Integer, row As Integer
        details = ""

        CompareSimilarArrays = False

        If UBound(array_one, 1) <> UBound(array_two, 1) Then
            details = "array widths not equal: " & UBound(array_one, 1) & " <> " & UBound(array_two, 1)
            Exit Function
        End If
        If UBound(array_one, 2) <> UBound(array_two, 2) Then
            details = "array lengths not equal: " & UBound(array_one, 2) & " <> " & UBound(array_two, 2)
            Exit Function
        End If

        ' create the hashes
        For col = 0 To UBound(array_one, 2)
            hash_details = ""
            For row = 0 To UBound(array_one, 1)
                hash_details = hash_details & CStr(array_one(row, col)) & ":"
            Next
            ' A missing key reads as Nothing, and Nothing + 1 evaluates to 1, so the first
            ' occurrence of a key starts its count at 1.
            hash_one(hash_details) = hash_one(hash_details) + 1
        Next
        For col = 0 To UBound(array_two, 2)
            hash_details = ""
            For row = 0 To UBound(array_two, 1)
                hash_details = hash_details & CStr(array_two(row, col)) & ":"
            Next
            hash_two(hash_details) = hash_two(hash_details) + 1
        Next
        ' Comparing distinct-key counts first and then each count makes the check multiset
        ' equality. Two equal columns in one array must match two equal columns in the other.
        If hash_one.Count <> hash_two.Count Then
            details = "Hash counts don't match"
            Exit Function
        End If
        For Each elem In hash_one
            If hash_two(elem.Key) <> elem.Value Then
                details = "Missmatch in elem.Key count:" & hash_two(elem.Key) & " <> " & elem.Value
                Exit Function
            End If
        Next
        CompareSimilarArrays = True
    End Function

    Public Sub CompareHashes(ByRef hash_one As Hashtable, ByRef hash_two As Hashtable)
        Dim elem As DictionaryEntry
        Dim e As IDictionaryEnumerator

        ' Passes when both hashtables are Nothing or both are set.
        NUnit.Framework.Assert.AreEqual(Not hash_one Is Nothing, Not hash_two Is Nothing, "One of the hashes is nothing while the other is not")

        If Not hash_one Is Nothing And Not hash_two Is Nothing Then
            e = hash_one.GetEnumerator
            While e.MoveNext
                elem = e.Current
                ' A key missing from hash_two reads as Nothing and fails this check unless
                ' hash_one also stores Nothing for it. With the count check below, this compares
                ' key sets.
                NUnit.Framework.Assert.AreEqual(hash_one(elem.Key), hash_two(elem.Key), "Key value mismatch")
            End While
            NUnit.Framework.Assert.AreEqual(hash_one.Count, hash_two.Count, "Hash counts mismatch")
        End If

    End Sub

    Public Sub CompareCollections(ByRef collection_one As Collection, ByRef collection_two As Collection)
        Dim cnt As Integer
        Dim col As Integer

        NUnit.Framework.Assert.AreEqual(Not collection_one Is Nothing, Not collection_two Is Nothing, "One of the collections is nothing while the other is not")

        If Not collection_one Is Nothing And Not collection_two Is Nothing Then
            cnt = collection_one.Count
            NUnit.Framework.Assert.AreEqual(collection_one.Count, collection_two.Count, "Collection counts mismatch")
            ' VB Collection indexes start at 1, so the loop runs from 1 to Count.
            For col = 1 To cnt
                NUnit.Framework.Assert.AreEqual(collection_one(col), collection_two(col), "collection value mismatch")
            Next
        End If

    End Sub

    Public Function GenerateBoolean() As Boolean
        Dim rand As Integer
        ' Assigning the Single to an Integer rounds it to 0 to 100, and values 51 to 100 give
        ' True. Randomize is not called here, so results follow the current Rnd seed.
        rand = 100 * Rnd()
        If rand > 50 Then
            GenerateBoolean = True
        Else
            GenerateBoolean = False
        End If
    End Function

End Module
