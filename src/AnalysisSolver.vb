''' <summary>
''' Truncated singular value decomposition of a sparse matrix. The callers hand over a compressed
''' matrix: ptr(p) .. ptr(p + 1) - 1 are the entries of line p (p = 0 .. ptrCount - 1), idx holds
''' each entry's 0-based index along the other dimension (0 .. idxCount - 1) and vals its value.
''' The leading singular values go to values(0 ..) in decreasing order, and the matching singular
''' vectors along the idx dimension to vectors(d, i), one row per dimension d; as many dimensions
''' are computed as vectors has rows (at most the matrix rank). While DataTools.ActiveRoutine is
''' 222 the vectors along the other dimension also go to DataTools.ColumnScores(d, p).
''' The leading eigenvectors of A'A are found by block subspace iteration with a Rayleigh-Ritz
''' step, solving the small projected problem with Jacobi rotations.
''' </summary>
Friend Module AnalysisSolver

    Public Sub SparseSvd(ByVal ptrCount As Integer, ByVal idxCount As Integer, ByVal entryCount As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByRef values() As Double, ByRef vectors(,) As Double)
        Decompose(ptrCount, idxCount, idx, ptr, vals, values, vectors)
    End Sub

    Public Sub ComputeSvd(ByVal ptrCount As Integer, ByVal idxCount As Integer, ByVal entryCount As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByRef values() As Double, ByRef vectors(,) As Double)
        Decompose(ptrCount, idxCount, idx, ptr, vals, values, vectors)
    End Sub

    Public Sub Solve(ByVal ptrCount As Integer, ByVal idxCount As Integer, ByVal entryCount As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByRef values() As Double, ByRef vectors(,) As Double)
        Decompose(ptrCount, idxCount, idx, ptr, vals, values, vectors)
    End Sub

    Private Sub Decompose(ByVal ptrCount As Integer, ByVal idxCount As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByRef values() As Double, ByRef vectors(,) As Double)
        Dim wanted As Integer = Math.Min(Math.Min(vectors.GetUpperBound(0) + 1, values.Length), Math.Min(idxCount, ptrCount))
        If wanted <= 0 Then Exit Sub
        Dim blockSize As Integer = Math.Min(idxCount, wanted + 5)

        ' Start from a fixed pseudo-random block, so the same input gives the same result.
        Dim rng As New Random(1)
        Dim q(blockSize - 1)() As Double
        For c As Integer = 0 To blockSize - 1
            q(c) = New Double(idxCount - 1) {}
            For i As Integer = 0 To idxCount - 1
                q(c)(i) = rng.NextDouble() - 0.5
            Next
        Next
        Orthonormalize(q)

        Dim ritz(blockSize - 1) As Double
        Dim previous(blockSize - 1) As Double
        For iteration As Integer = 1 To 500
            Dim z(blockSize - 1)() As Double
            For c As Integer = 0 To blockSize - 1
                z(c) = ApplyNormal(ptrCount, idxCount, idx, ptr, vals, q(c))
            Next
            ' Rayleigh-Ritz: rotate the block to the eigenvectors of Q'(A'A)Q.
            Dim h(blockSize - 1, blockSize - 1) As Double
            For a As Integer = 0 To blockSize - 1
                For b As Integer = a To blockSize - 1
                    h(a, b) = Dot(q(a), z(b))
                    h(b, a) = h(a, b)
                Next
            Next
            Dim w(,) As Double = Nothing
            JacobiEigen(h, ritz, w)
            Dim converged As Boolean = iteration > 1
            For c As Integer = 0 To wanted - 1
                If Math.Abs(ritz(c) - previous(c)) > 0.000000001 * Math.Max(1.0, Math.Abs(ritz(c))) Then converged = False
                previous(c) = ritz(c)
            Next
            If converged Then
                ' The Ritz vectors of the last step are the result.
                q = Rotate(q, w)
                Exit For
            End If
            q = Rotate(z, w)
            Orthonormalize(q)
        Next

        For d As Integer = 0 To wanted - 1
            Dim sigma As Double = Math.Sqrt(Math.Max(ritz(d), 0))
            values(d) = sigma
            For i As Integer = 0 To Math.Min(idxCount - 1, vectors.GetUpperBound(1))
                vectors(d, i) = q(d)(i)
            Next
            If DataTools.ActiveRoutine = 222 AndAlso DataTools.ColumnScores IsNot Nothing AndAlso sigma > 0 Then
                Dim u() As Double = ApplyMatrix(ptrCount, idx, ptr, vals, q(d))
                If d <= DataTools.ColumnScores.GetUpperBound(0) Then
                    For p As Integer = 0 To Math.Min(ptrCount - 1, DataTools.ColumnScores.GetUpperBound(1))
                        DataTools.ColumnScores(d, p) = u(p) / sigma
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' y = A x, one value per line p.
    ''' </summary>
    Private Function ApplyMatrix(ByVal ptrCount As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByVal x() As Double) As Double()
        Dim y(ptrCount - 1) As Double
        For p As Integer = 0 To ptrCount - 1
            Dim total As Double = 0
            For k As Integer = ptr(p) To ptr(p + 1) - 1
                total += vals(k) * x(idx(k))
            Next
            y(p) = total
        Next
        Return y
    End Function

    ''' <summary>
    ''' z = A'(A x).
    ''' </summary>
    Private Function ApplyNormal(ByVal ptrCount As Integer, ByVal idxCount As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByVal x() As Double) As Double()
        Dim y() As Double = ApplyMatrix(ptrCount, idx, ptr, vals, x)
        Dim z(idxCount - 1) As Double
        For p As Integer = 0 To ptrCount - 1
            If y(p) <> 0 Then
                For k As Integer = ptr(p) To ptr(p + 1) - 1
                    z(idx(k)) += vals(k) * y(p)
                Next
            End If
        Next
        Return z
    End Function

    ''' <summary>
    ''' The block turned by w: column c of the result is the sum of w(b, c) * vectors(b).
    ''' </summary>
    Private Function Rotate(ByVal vectors()() As Double, ByVal w(,) As Double) As Double()()
        Dim n As Integer = vectors(0).Length
        Dim result(vectors.Length - 1)() As Double
        For c As Integer = 0 To vectors.Length - 1
            result(c) = New Double(n - 1) {}
            For b As Integer = 0 To vectors.Length - 1
                Dim f As Double = w(b, c)
                If f <> 0 Then
                    For i As Integer = 0 To n - 1
                        result(c)(i) += vectors(b)(i) * f
                    Next
                End If
            Next
        Next
        Return result
    End Function

    Private Function Dot(ByVal a() As Double, ByVal b() As Double) As Double
        Dim total As Double = 0
        For i As Integer = 0 To a.Length - 1
            total += a(i) * b(i)
        Next
        Return total
    End Function

    ''' <summary>
    ''' Modified Gram-Schmidt on the columns of the block; a column that vanishes is replaced by
    ''' a unit vector orthogonal to the ones before it.
    ''' </summary>
    Private Sub Orthonormalize(ByVal q()() As Double)
        Dim n As Integer = q(0).Length
        For c As Integer = 0 To q.Length - 1
            For b As Integer = 0 To c - 1
                Dim f As Double = Dot(q(b), q(c))
                For i As Integer = 0 To n - 1
                    q(c)(i) -= f * q(b)(i)
                Next
            Next
            Dim norm As Double = Math.Sqrt(Dot(q(c), q(c)))
            If norm < 0.000000000001 Then
                For unit As Integer = 0 To n - 1
                    Array.Clear(q(c), 0, n)
                    q(c)(unit) = 1
                    For b As Integer = 0 To c - 1
                        Dim f As Double = q(b)(unit)
                        For i As Integer = 0 To n - 1
                            q(c)(i) -= f * q(b)(i)
                        Next
                    Next
                    norm = Math.Sqrt(Dot(q(c), q(c)))
                    If norm > 0.000001 Then Exit For
                Next
            End If
            For i As Integer = 0 To n - 1
                q(c)(i) /= norm
            Next
        Next
    End Sub

    ''' <summary>
    ''' Eigenvalues (decreasing) and eigenvectors (columns of vectors) of the symmetric matrix
    ''' m, by cyclic Jacobi rotations.
    ''' </summary>
    Private Sub JacobiEigen(ByVal m(,) As Double, ByRef eigenvalues() As Double, ByRef vectors(,) As Double)
        Dim n As Integer = m.GetUpperBound(0) + 1
        Dim a(,) As Double = CType(m.Clone(), Double(,))
        Dim v(n - 1, n - 1) As Double
        For i As Integer = 0 To n - 1
            v(i, i) = 1
        Next
        For sweep As Integer = 1 To 100
            Dim off As Double = 0
            For p As Integer = 0 To n - 2
                For r As Integer = p + 1 To n - 1
                    off += a(p, r) * a(p, r)
                Next
            Next
            If off < 1.0E-30 Then Exit For
            For p As Integer = 0 To n - 2
                For r As Integer = p + 1 To n - 1
                    If Math.Abs(a(p, r)) > 1.0E-300 Then
                        Dim theta As Double = (a(r, r) - a(p, p)) / (2 * a(p, r))
                        Dim t As Double = Math.Sign(theta) / (Math.Abs(theta) + Math.Sqrt(theta * theta + 1))
                        If theta = 0 Then t = 1
                        Dim c As Double = 1 / Math.Sqrt(t * t + 1)
                        Dim s As Double = t * c
                        For k As Integer = 0 To n - 1
                            Dim akp As Double = a(k, p)
                            Dim akr As Double = a(k, r)
                            a(k, p) = c * akp - s * akr
                            a(k, r) = s * akp + c * akr
                        Next
                        For k As Integer = 0 To n - 1
                            Dim apk As Double = a(p, k)
                            Dim ark As Double = a(r, k)
                            a(p, k) = c * apk - s * ark
                            a(r, k) = s * apk + c * ark
                        Next
                        For k As Integer = 0 To n - 1
                            Dim vkp As Double = v(k, p)
                            Dim vkr As Double = v(k, r)
                            v(k, p) = c * vkp - s * vkr
                            v(k, r) = s * vkp + c * vkr
                        Next
                    End If
                Next
            Next
        Next

        Dim order(n - 1) As Integer
        Dim diagonal(n - 1) As Double
        For i As Integer = 0 To n - 1
            order(i) = i
            diagonal(i) = -a(i, i)
        Next
        Array.Sort(diagonal, order)
        eigenvalues = New Double(n - 1) {}
        vectors = New Double(n - 1, n - 1) {}
        For c As Integer = 0 To n - 1
            eigenvalues(c) = a(order(c), order(c))
            For k As Integer = 0 To n - 1
                vectors(k, c) = v(k, order(c))
            Next
        Next
    End Sub

End Module
