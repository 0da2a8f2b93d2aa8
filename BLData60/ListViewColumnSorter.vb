''' <summary>
''' Sorter for ListView columns; the main window only declares it.
''' </summary>
Public Class ListViewColumnSorter
End Class
