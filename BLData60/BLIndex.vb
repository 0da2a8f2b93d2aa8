''' <summary>
''' One catalog row (ID, Ten) of the table TableName; lists and combos show its name.
''' </summary>
Public Class BLIndex
    Inherits ZENLETECBaseDataClass

    Private mvarID As Integer
    Private mvarTen As String = ""

    ''' <summary>
    ''' With no table given, the row belongs to DMUC_CHFlagType.
    ''' </summary>
    Public Sub New()
        TableName = "DMUC_CHFlagType"
    End Sub

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    ''' <summary>
    ''' Looks the row up by the current ID, so ID must be set before calling. If no row comes back,
    ''' both fields keep their old values and True is still returned. Only an exception gives False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand(TableName & "_Load", DBWork)
        Try
            cmdTmp.CommandType = CommandType.StoredProcedure
            cmdTmp.Parameters.Add("@mvarID", mvarID)
            Dim drTmp As SqlClient.SqlDataReader = cmdTmp.ExecuteReader
            If drTmp.Read() Then
                ' A null ID becomes 0 and a null name becomes "", so the fields never hold DBNull.
                mvarID = IIf(drTmp.IsDBNull(0), 0, drTmp.GetValue(0))
                mvarTen = IIf(drTmp.IsDBNull(1), "", drTmp.GetValue(1))
            End If
            drTmp.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The name is trimmed, so a stored "Phòng đơn   " shows as "Phòng đơn" in combos and lists.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
End Class
