''' <summary>
''' Chi-square distribution: the callers pass the degrees of freedom and a chi-square value and
''' take one minus the result as the p-value of that value.
''' </summary>
Friend Module StatisticsCalculator

    ''' <summary>
    ''' P(X &lt;= value) for X chi-square distributed with degrees degrees of freedom: the regularized
    ''' lower incomplete gamma function P(degrees / 2, value / 2). Values of 0 or less give 0.
    ''' </summary>
    Public Function ComputeProbability(ByVal degrees As Double, ByVal value As Double) As Double
        If value <= 0 OrElse degrees <= 0 Then Return 0
        Return RegularizedGammaP(degrees / 2, value / 2)
    End Function

    Private Function RegularizedGammaP(ByVal a As Double, ByVal x As Double) As Double
        Dim logPrefix As Double = a * Math.Log(x) - x - LogGamma(a)
        If x < a + 1 Then
            ' Series: sum of x^n / (a (a+1) ... (a+n)).
            Dim term As Double = 1 / a
            Dim total As Double = term
            For n As Integer = 1 To 1000
                term *= x / (a + n)
                total += term
                If Math.Abs(term) < Math.Abs(total) * 1.0E-15 Then Exit For
            Next
            Return total * Math.Exp(logPrefix)
        End If
        ' Continued fraction for Q(a, x), evaluated by the modified Lentz method.
        Dim tiny As Double = 1.0E-300
        Dim b As Double = x + 1 - a
        Dim c As Double = 1 / tiny
        Dim d As Double = 1 / b
        Dim h As Double = d
        For i As Integer = 1 To 1000
            Dim an As Double = -i * (i - a)
            b += 2
            d = an * d + b
            If Math.Abs(d) < tiny Then d = tiny
            c = b + an / c
            If Math.Abs(c) < tiny Then c = tiny
            d = 1 / d
            Dim delta As Double = d * c
            h *= delta
            If Math.Abs(delta - 1) < 1.0E-15 Then Exit For
        Next
        Return 1 - Math.Exp(logPrefix) * h
    End Function

    ''' <summary>
    ''' Natural logarithm of the gamma function (Lanczos approximation, g = 7).
    ''' </summary>
    Private Function LogGamma(ByVal x As Double) As Double
        Dim coefficients() As Double = {0.99999999999980993, 676.5203681218851, -1259.1392167224028,
            771.32342877765313, -176.61502916214059, 12.507343278686905,
            -0.13857109526572012, 0.0000099843695780195716, 0.00000015056327351493116}
        If x < 0.5 Then
            Return Math.Log(Math.PI / Math.Sin(Math.PI * x)) - LogGamma(1 - x)
        End If
        x -= 1
        Dim sum As Double = coefficients(0)
        For i As Integer = 1 To 8
            sum += coefficients(i) / (x + i)
        Next
        Dim t As Double = x + 7.5
        Return 0.5 * Math.Log(2 * Math.PI) + (x + 0.5) * Math.Log(t) - t + Math.Log(sum)
    End Function

End Module
