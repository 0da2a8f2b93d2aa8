''' <summary>
''' The rows of a code-name catalog (BLMaTenParent), filled by LoadAll from
''' TableName_Load_All.
''' </summary>
Public Class BLColMaTenParent
    Inherits ZENLETECBaseDataClass
    Implements IEnumerable

    Private mCol As New Collection

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    Public Function LoadAll() As Boolean
        Dim cmd As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
        Try
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlClient.SqlDataReader = cmd.ExecuteReader
            While Reader.Read
                Dim mObj As New BLMaTenParent(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.ReadRow(Reader)
                mCol.Add(mObj)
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

    ''' <summary>
    ''' Adds one row per item, tagged with it: the code then the name when ShowMa, else the name.
    ''' </summary>
    Public Sub ShowToListView(ByRef lv As ListView, ByVal ShowMa As Boolean)
        For Each mObj As BLMaTenParent In mCol
            Dim item As ListViewItem = lv.Items.Add(If(ShowMa, mObj.Ma, mObj.Ten))
            If ShowMa Then item.SubItems.Add(mObj.Ten)
            item.Tag = mObj
        Next
    End Sub
End Class
