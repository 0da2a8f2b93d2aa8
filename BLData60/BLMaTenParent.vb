''' <summary>
''' A catalog row with a code and a name (ID, Ma, Ten) of the table TableName.
''' </summary>
Public Class BLMaTenParent
    Inherits ZENLETECBaseDataClass

    Private mvarID As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""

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

    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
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
    ''' Reads the row whose code is Ma (TableName_Load_ByMa); ID stays 0 when there is none.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand(TableName & "_Load_ByMa", DBWork)
        Try
            cmdTmp.CommandType = CommandType.StoredProcedure
            ' The lookup uses Ma exactly as it is set, with no trimming, so Ma must be assigned
            ' before the call.
            cmdTmp.Parameters.Add("@mvarMa", mvarMa)
            Dim drTmp As SqlClient.SqlDataReader = cmdTmp.ExecuteReader
            ' Only the first row returned is used. With no row, ID, Ma and Ten keep whatever they
            ' held before the call, and True is still returned.
            If drTmp.Read() Then ReadRow(drTmp)
            drTmp.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' BLColMaTenParent.LoadAll also calls this, so every procedure feeding it must return ID, Ma,
    ''' Ten in that column order. Nulls become 0 or "". For example, a row (5, NULL, "Rau") gives ID
    ''' 5, Ma "" and Ten "Rau".
    ''' </summary>
    Friend Sub ReadRow(ByVal drTmp As IDataRecord)
        mvarID = IIf(drTmp.IsDBNull(0), 0, drTmp.GetValue(0))
        mvarMa = IIf(drTmp.IsDBNull(1), "", drTmp.GetValue(1))
        mvarTen = IIf(drTmp.IsDBNull(2), "", drTmp.GetValue(2))
    End Sub

    ''' <summary>
    ''' Combos and lists show the trimmed name, not the code.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
End Class
