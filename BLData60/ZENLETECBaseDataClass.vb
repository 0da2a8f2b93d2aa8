''' <summary>
''' Base of the data objects and their collections: the connection (SqlClient, or Access through
''' OleDb), the IO method, the table whose stored procedures are called and the title of messages.
''' </summary>
Public Class ZENLETECBaseDataClass
    Private mvarDBWork As SqlClient.SqlConnection
    Private mvarACCWork As OleDb.OleDbConnection
    Private mvarDataIOMethod As BNHEnumData.BNHDatabeseIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHDataReader
    Private mvarTableName As String = ""
    Private mvarTitle As String = ""

    Public Property DBWork() As SqlClient.SqlConnection
        Get
            Return mvarDBWork
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            mvarDBWork = Value
        End Set
    End Property

    Public Property ACCWork() As OleDb.OleDbConnection
        Get
            Return mvarACCWork
        End Get
        Set(ByVal Value As OleDb.OleDbConnection)
            mvarACCWork = Value
        End Set
    End Property

    Public Property DataIOMethod() As BNHEnumData.BNHDatabeseIOMethod
        Get
            Return mvarDataIOMethod
        End Get
        Set(ByVal Value As BNHEnumData.BNHDatabeseIOMethod)
            mvarDataIOMethod = Value
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return mvarTableName
        End Get
        Set(ByVal Value As String)
            mvarTableName = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
        End Set
    End Property

    ' Each derived class loads, saves and deletes through its own table's stored procedures.
    Public Overridable Function Load() As Boolean
        Return False
    End Function

    Public Overridable Function Load(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Function Save() As Boolean
        Return False
    End Function

    Public Overridable Function Save(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Function Delete() As Boolean
        Return False
    End Function

    Public Overridable Function Delete(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function
End Class

Public Class BNHEnumData
    ''' <summary>BNHDataReader: SQL Server through SqlClient; BNHDataSet: Access through OleDb.</summary>
    Public Enum BNHDatabeseIOMethod
        BNHDataReader = 0
        BNHDataSet = 1
    End Enum
End Class
