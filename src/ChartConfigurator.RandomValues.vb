' Returns three random whole numbers through nbuf1, nbuf2 and nbuf3, redrawing each until it
' differs from the first itemCount entries of its own static history array, then recording it
' there.
Partial Module ChartConfigurator


    Sub GenerateUniqueRandomValues(ByRef itemCount As Integer, ByRef nbuf1 As Short, ByRef nbuf2 As Short, ByRef nbuf3 As Short)
        Dim lastii, ii As Integer
        ' These arrays keep their contents between calls, so the scans reject values recorded earlier.
        Static ib1(500), ib2(500), ib3(500) As Short
        Dim i As Short

        lastii = 0
again:
        ' Int(Rnd() * 200) gives 0 to 199; itemCount must not exceed 501, and unwritten entries
        ' hold 0, so 0 is redrawn whenever itemCount is at least 2.
        nbuf1 = Int(Rnd() * (200))
        For i = 0 To itemCount - 1

            If nbuf1 = ib1(i) Then GoTo again
        Next i

        ' lastii is now 1, so the history is cleared only when itemCount is 0 or 1.
        lastii = lastii + 1
        If lastii > itemCount - 1 Then
            lastii = 0
            For lastii = 0 To itemCount - 1
                ib1(lastii) = 0
            Next lastii
        End If
        ' ii stays 0, so each call overwrites ib1(0).
        ib1(ii) = nbuf1

        lastii = 0
anpp:
        ' Same steps, using ib2, so nbuf2 may equal nbuf1.
        nbuf2 = Int(Rnd() * (200))
        For i = 0 To itemCount - 1

            If nbuf2 = ib2(i) Then GoTo anpp
        Next i

        lastii = lastii + 1
        If lastii > itemCount - 1 Then
            lastii = 0
            For lastii = 0 To itemCount - 1
                ib2(lastii) = 0
            Next lastii
        End If

        ib2(ii) = nbuf2

        lastii = 0
nqp:
        ' Same steps again, using ib3.
        nbuf3 = Int(Rnd() * (200))
        For i = 0 To itemCount - 1

            If nbuf3 = ib3(i) Then GoTo nqp
        Next i

        lastii = lastii + 1
        If lastii > itemCount - 1 Then
            lastii = 0
            For lastii = 0 To itemCount - 1
                ib3(lastii) = 0
            Next lastii
        End If
        ib3(ii) = nbuf3
    End Sub
End Module
