''' <summary>
''' Date format strings and a guest-name label prefix.
''' </summary>
Module modConst
    Public Const FORMAT_DATE_VIEW As String = "dd/mm/yyyy"
    Public Const FORMAT_DATE_SAVE As String = "mm/dd/yyyy"
    Public Const TENKHACH As String = "Tên khách : "
End Module
