' Builds a 1-based array of Cell nodes, one per label plus generated extra cells, then links them
' into a tree and writes it to a file. SetValue with ipre 0 must run before Save, because chi
' otherwise stays 0 and slot 0 is never filled, so WriteTree would be called on Nothing.
Option Strict Off
Option Explicit On
Friend Class CellGrid

    'TRATTAMENTO DEI SINGLETON
    Sub New(ByVal NUMPAROLESPECIFICHE As Integer, ByVal Labels As String(), ByVal FR As Integer())
        NumeroParole = NUMPAROLESPECIFICHE
        Dim ig, id As Integer
        Dim Wci As String
        Dim Sima1 As Integer
        ' With N = 3 and OperationMode not 515, the array spans 0..6, with cells 1-3 from Labels
        ' and FR and cells 4-6 generated; with mode 515 and ImportCode 2, it spans 0..5 and cells
        ' 4-5 take Messages(1703).
        Dim Singleton As Boolean = (OperationMode <> 515)
        If Singleton Then
            ReDim MatriceParallela(2 * NUMPAROLESPECIFICHE)
        Else
            ReDim MatriceParallela(NUMPAROLESPECIFICHE + ImportCode)
        End If
        If Singleton Then
            ' Labels and FR are read from index 1 to N, so each needs at least N+1 elements.
            For ig = 1 To NUMPAROLESPECIFICHE
                MatriceParallela(ig) = New Cell(ig, UCase(Labels(ig)), FR(ig))
                MatriceParallela(NUMPAROLESPECIFICHE + ig) = New Cell(NUMPAROLESPECIFICHE + ig, Messages(1) & ig.ToString(Messages(3)), 1)
            Next ig
        Else
            For ig = 1 To NUMPAROLESPECIFICHE
                MatriceParallela(ig) = New Cell(ig, UCase(Labels(ig)), FR(ig))
            Next ig
            id = NUMPAROLESPECIFICHE + ImportCode
            Sima1 = 1
            For ig = NUMPAROLESPECIFICHE + 1 To id
                Wci = Str(ig)
                MatriceParallela(NUMPAROLESPECIFICHE + Sima1) = New Cell(NUMPAROLESPECIFICHE + Sima1, Messages(1703), 1)
                Sima1 += 1
            Next ig
        End If
    End Sub

    Sub SetValue(ByVal io As Integer, ByVal ipre As Integer)
        If ipre = 0 Then
            chi = io
        Else : MatriceParallela(ipre).AddChild(io)
        End If
    End Sub
    Sub Save(ByVal ff As String)
        Dim fp As New System.IO.StreamWriter(ff)
        Try
            MatriceParallela(chi).WriteTree(fp, MatriceParallela)
        Finally
            fp.Close()
        End Try
    End Sub
    Dim MatriceParallela() As Cell
    Dim NumeroParole As Integer
    Dim chi As Integer
End Class
