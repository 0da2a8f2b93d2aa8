''' <summary>
''' The rows of a catalog table (BLIndex), filled by LoadAll from TableName_Load_All.
''' </summary>
Public Class BLColIndex
    Inherits ZENLETECBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Holds the BLIndex rows in the order the reader returns them. LoadAll only appends to it, so
    ''' a second call adds every row again. GetEnumerator and ShowToComboBox both walk this same
    ''' collection.
    ''' </summary>
    Private mCol As New Collection

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    Public Function LoadAll() As Boolean
        ' The procedure name comes from TableName, for example "DMUC_CHFlagType_Load_All". DBWork
        ' is used as it is, so the connection must already be open before LoadAll runs.
        Dim cmd As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
        Try
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlClient.SqlDataReader = cmd.ExecuteReader
            While Reader.Read
                Dim mObj As New BLIndex(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                ' Column 0 is taken as the ID with no null check. A null in column 1 becomes "".
                mObj.ID = Reader.GetValue(0)
                mObj.Ten = IIf(Reader.IsDBNull(1), "", Reader.GetValue(1))
                mCol.Add(mObj)
            End While
            Reader.Close()
            Return True
        Catch ex As Exception
            ' On any error the message is shown and False is returned. Rows added before the error
            ' stay in the collection.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' Fills the combo with the rows; it shows each row's name.
    ''' </summary>
    Public Sub ShowToComboBox(ByRef cbo As ComboBox)
        cbo.Items.Clear()
        For Each mObj As BLIndex In mCol
            ' The combo keeps the BLIndex object itself as the item and displays its trimmed name
            ' through ToString.
            cbo.Items.Add(mObj)
        Next
    End Sub
End Class
