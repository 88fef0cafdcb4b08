Partial Module DataTools

    Partial Public NotInheritable Class ArrayComparer(Of T0)
        Implements IEqualityComparer(Of T0())

        Public Overloads Function Equals(ByVal x As T0(), ByVal y As T0()) As Boolean Implements IEqualityComparer(Of T0()).Equals
            ' Only x's length is walked, so arrays of different lengths are told apart first.
            If x.Length <> y.Length Then Return False
            For i As Integer = 0 To x.Length - 1
                If Not _elementComparer.Equals(x(i), y(i)) Then
                    Return False
                End If
            Next
            Return True
        End Function

    End Class

End Module
