Namespace My.Resources

    ''' <summary>
    ''' Common texts: the file filter of the text-file save dialogs (ListViewHelper).
    ''' </summary>
    Friend NotInheritable Class CommonText

        Friend Shared ReadOnly Property FILE_FILTER_TXT As String
            Get
                Return "Text files (*.txt)|*.txt"
            End Get
        End Property

    End Class

End Namespace
