Imports BLData60

''' <summary>
''' Goods and service items (BLVatTu1), filled by LoadAll from TableName_Load_All with their groups.
''' </summary>
Public Class BLColVatTu1
    Inherits ZENLETECBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Holds the items in the order they were read or added. ShowToComboBox and GetEnumerator walk
    ''' this same collection.
    ''' </summary>
    Private mCol As New Collection

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>
    ''' Appends with no check for an item already present.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLVatTu1)
        mCol.Add(mObj)
    End Sub

    ''' <summary>
    ''' Each row: the item's ID, Ma, Ten, DonGia, then its group's ID, Ma, Ten.
    ''' </summary>
    Public Function LoadAll() As Boolean
        ' The connection must already be open. A second LoadAll appends every row again.
        Dim cmd As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
        Try
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlClient.SqlDataReader = cmd.ExecuteReader
            While Reader.Read
                Dim mObj As New BLVatTu1(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                ' The item ID in column 0 has no null check. A null price becomes 0 and other
                ' nulls become "".
                mObj.ID = Reader.GetValue(0)
                mObj.Ma = IIf(Reader.IsDBNull(1), "", Reader.GetValue(1))
                mObj.Ten = IIf(Reader.IsDBNull(2), "", Reader.GetValue(2))
                mObj.DonGia = IIf(Reader.IsDBNull(3), 0, Reader.GetValue(3))
                ' The group columns go into the NhomHang object that each new BLVatTu1 creates for
                ' itself. Two items in the same group therefore hold separate group objects with
                ' equal IDs.
                mObj.NhomHang.ID = IIf(Reader.IsDBNull(4), 0, Reader.GetValue(4))
                mObj.NhomHang.Ma = IIf(Reader.IsDBNull(5), "", Reader.GetValue(5))
                mObj.NhomHang.Ten = IIf(Reader.IsDBNull(6), "", Reader.GetValue(6))
                mCol.Add(mObj)
            End While
            Reader.Close()
            Return True
        Catch ex As Exception
            ' On an error the message is shown and False is returned. Items read before the error
            ' stay in the collection.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    Public Sub ShowToComboBox(ByRef cbo As ComboBox)
        ' The combo is cleared first, then filled with the item objects, which display their
        ' trimmed names.
        cbo.Items.Clear()
        For Each mObj As BLVatTu1 In mCol
            cbo.Items.Add(mObj)
        Next
    End Sub
End Class
