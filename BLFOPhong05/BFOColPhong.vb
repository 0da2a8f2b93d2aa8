''' <summary>
''' A hotel room, known by its number (So).
''' </summary>
Public Class BFOPhong
    Private mvarSo As String = ""

    Public Property So() As String
        Get
            Return mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mvarSo
    End Function
End Class

''' <summary>
''' A list of rooms (BFOPhong); LoadAll reads the hotel's rooms from TableName_Load_All.
''' </summary>
Public Class BFOColPhong
    Inherits BLData60.ZENLETECBaseDataClass
    Implements IEnumerable

    Private mCol As New Collection

    Public Sub New()
        TableName = "DMUC_FOPhong"
    End Sub

    Public Sub Add(ByRef mObj As BFOPhong)
        mCol.Add(mObj)
    End Sub

    ''' <summary>
    ''' The first room numbered So (compared trimmed), or Nothing.
    ''' </summary>
    Public Function FindBySo(ByVal So As String) As BFOPhong
        For Each mObj As BFOPhong In mCol
            If mObj.So.Trim = So.Trim Then Return mObj
        Next
        Return Nothing
    End Function

    Public Function LoadAll() As Boolean
        Dim cmd As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
        Try
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlClient.SqlDataReader = cmd.ExecuteReader
            While Reader.Read
                Add(New BFOPhong With {.So = Reader.GetValue(0).ToString})
            End While
            Reader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function
End Class
