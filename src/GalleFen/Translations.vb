Namespace GalleFen

    ''' <summary>
    ''' The translated texts the pie charts of FormTabCharts read by number (titles and the parts
    ''' around a count). Nothing is decoded: number n gives the Messages entry n once the language
    ''' is loaded, otherwise a distinct, non-empty token made from n.
    ''' </summary>
    Friend Module Translations

        Public Function stw_getTranslation(ByVal n As Integer) As String
            If DataTools.Messages IsNot Nothing AndAlso n >= 0 AndAlso n <= DataTools.Messages.GetUpperBound(0) _
                    AndAlso Not String.IsNullOrEmpty(DataTools.Messages(n)) Then
                Return DataTools.Messages(n)
            End If
            Return "T" & n.ToString()
        End Function

    End Module

End Namespace
