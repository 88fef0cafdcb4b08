' Scores text and themes controls: WordEntropy and LogRatioScore each split their input on the
' separator characters from StringTable.bst and return one number, ApplyTheme walks a control tree
' recursively, and ArrayComparer hashes arrays element by element. The functions share no state,
' so they can be called in any order.
Partial Friend Module DataTools
    Public Function WordEntropy(ByVal text As String) As Double
        ' Empty entries are dropped, so repeated separators do not produce empty words.
        Dim words() As String = text.Split(StringTable.bst(-1928303288).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        Dim counts As New Dictionary(Of String, Int32)(StringComparer.Ordinal)
        Dim index As Long = 0
        Try
            Dim word As String
            Dim count As Integer
            ' Counting is ordinal and case-sensitive. If it throws, the message is shown and
            ' entropy is computed from whatever was counted so far.
            For index = 0 To words.Length - 1
                word = words(index)
                count = 0
                counts.TryGetValue(word, count)
                counts(word) = count + 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Dim entropy As Double = 0
        Dim total As Int32 = words.Length
        Dim result As Double = 0

        ' Shannon entropy in bits of the word frequencies. For "a a b", the counts are a:2 and b:1
        ' out of 3, giving -(2/3·log2(2/3) + 1/3·log2(1/3)) ≈ 0.918. With no words, the loop does
        ' not run and 0 is returned.
        For Each pair In counts
            Dim pairCount As Int32 = pair.Value
            Dim share As Double = (pairCount / total)
            entropy = entropy - (share * (Math.Log(share) / Math.Log(2)))
        Next
        result = entropy

        Return result
    End Function

    Public Sub ApplyTheme(ByVal control As System.Windows.Forms.Control, ByVal backColor As System.Drawing.Color, ByVal foreColor As System.Drawing.Color)
        control.BackColor = backColor
        control.ForeColor = foreColor
        ' Buttons, text boxes, list boxes, tool strips, list views and combo boxes get a white
        ' background, and that white is also passed down to their own children. Every other child
        ' keeps the caller's backColor. The foreground color is the same at every depth.
        Dim inputBackColor As Color = Color.White

        For Each child As Control In control.Controls
            If TypeOf child Is Button Then
                ApplyTheme(child, inputBackColor, foreColor)
            Else
                If TypeOf child Is TextBox Then
                    ApplyTheme(child, inputBackColor, foreColor)
                Else
                    If TypeOf child Is ListBox Then
                        ApplyTheme(child, inputBackColor, foreColor)
                    Else
                        If TypeOf child Is ToolStrip Then
                            ApplyTheme(child, inputBackColor, foreColor)
                        Else
                            If TypeOf child Is ListView Then
                                ApplyTheme(child, inputBackColor, foreColor)
                            Else
                                If TypeOf child Is ComboBox Then
                                    ApplyTheme(child, inputBackColor, foreColor)
                                Else
                                    ApplyTheme(child, backColor, foreColor)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Public Function LogRatioScore(ByVal text As String) As Double
        Dim parts() As String = text.Split(StringTable.bst(-1928303288).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        Dim lastIndex As Integer = parts.Length - 1
        ' Index 0 of parts is never read, so the pairs and triples start from the second token.
        ' Val turns a non-numeric token into 0.
        Dim pairs(lastIndex, 2) As Double
        Dim triples(lastIndex, 3) As Double
        For i As Integer = 1 To parts.Length - 2
            pairs(i, 1) = Val(parts(i))
            pairs(i, 2) = Val(parts(i + 1))

        Next
        For i As Integer = 1 To parts.Length - 3
            triples(i, 1) = Val(parts(i))
            triples(i, 2) = Val(parts(i + 1))
            triples(i, 3) = Val(parts(i + 2))
        Next

        Dim j As Long = 0
        Dim pairLimit As Int32 = lastIndex - 1
        Dim tripleLimit As Int32 = lastIndex - 2
        Dim pairMatches(pairLimit) As Double
        Dim tripleMatches(tripleLimit) As Double
        ' Each pair counts how many pairs, itself included, are within 1 of it in both values. For
        ' "0 5 6 7", the pairs are (5,6) and (6,7), and each gets 2 matches.
        For i As Integer = 1 To lastIndex - 1
            For j = 1 To lastIndex - 1
                If Math.Abs(pairs(i, 1) - pairs(j, 1)) <= 1 And Math.Abs(pairs(i, 2) - pairs(j, 2)) <= 1 Then
                    pairMatches(i) += 1
                End If
            Next
        Next
        For i As Integer = 1 To lastIndex - 2
            For j = 1 To lastIndex - 2
                If Math.Abs(triples(i, 1) - pairs(j, 1)) <= 1 And Math.Abs(triples(i, 2) - triples(j, 2)) <= 1 And Math.Abs(triples(i, 3) - triples(j, 3)) <= 1 Then
                    tripleMatches(i) += 1
                End If
            Next
        Next

        Dim pairHistogram As New Dictionary(Of Int32, Int32)
        Dim tripleHistogram As New Dictionary(Of Int32, Int32)
        ' Builds a histogram that maps each match count to the number of pairs with that count.
        For i As Integer = 1 To lastIndex - 1
            Dim key As String = pairMatches(i)
            Dim existing As Int32 = 0

            pairHistogram.TryGetValue(key, existing)
            pairHistogram(key) = existing + 1
        Next
        For i As Integer = 1 To lastIndex - 2
            Dim key As String = tripleMatches(i)
            Dim existing As Int32 = 0
            tripleHistogram.TryGetValue(key, existing)
            tripleHistogram(key) = existing + 1
        Next
        j = 0
        Dim pairMean As Double = 0
        Dim tripleMean As Double = 0
        ' Each histogram bucket adds count times key, divided by the number of pairs. After the
        ' division below, the result is the mean fraction of pairs matched. For the example above,
        ' the histogram is {2:2}, which gives 2·(2/2)/2 = 1.
        For Each pairEntry In pairHistogram
            pairMean += pairEntry.Value * (pairEntry.Key / (lastIndex - 1))
        Next
        For Each tripleEntry In tripleHistogram
            tripleMean += tripleEntry.Value * (tripleEntry.Key / (lastIndex - 2))
        Next
        pairMean /= lastIndex - 1
        tripleMean /= lastIndex - 2

        Dim ratio As Double = 0
        ' The score is the natural log of the pair mean over the triple mean.
        ratio = Math.Log(pairMean / tripleMean)

        Return ratio
    End Function

    Partial Public NotInheritable Class ArrayComparer(Of T0)
        Implements IEqualityComparer(Of T0())

        ''' <summary>
        ''' Hashes each array element. By default this comes from EqualityComparer(Of T0).Default.
        ''' </summary>
        Private ReadOnly _elementComparer As IEqualityComparer(Of T0)

        Public Sub New()
            Me.New(EqualityComparer(Of T0).Default)
        End Sub

        Public Sub New(ByVal comparer As IEqualityComparer(Of T0))
            _elementComparer = comparer
        End Sub

        Public Overloads Function GetHashCode(ByVal values() As T0) As Integer Implements IEqualityComparer(Of T0()).GetHashCode
            Dim hash As Int32 = 17
            Try
                For Each item As T0 In values
                    ' Shifts the running hash left by 5, subtracts 1, and XORs in the element's
                    ' hash, so the order of elements changes the result. Any exception is written
                    ' to the console, and the hash built so far is returned.
                    hash = ((hash << 5) - 1) Xor _elementComparer.GetHashCode(item)
                Next
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try

            Return hash
        End Function
    End Class

End Module
