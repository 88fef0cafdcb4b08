Imports System.Globalization

' Settings of the list views (ListViewHelper): the separator of the CSV files it writes for Excel,
' and the marks that show a column's sort order in its header.
Friend Module cfgGalleFen

    ' Excel splits a CSV line on the list separator of the machine's culture.
    Public ReadOnly TsepCSV As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator

    Public ReadOnly tUp As String = ChrW(&H25B2)
    Public ReadOnly tDown As String = ChrW(&H25BC)

End Module
