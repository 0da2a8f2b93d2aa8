''' <summary>
''' Holds one record of the DMUC_CHKhachHang table, or of a table named at construction, and moves
''' it between stored procedures, a ListView and an edit dialog. Load, LoadByMa, Save, Delete and
''' DeleteByParent each have a SqlClient form that uses the base class's DBWork connection and an
''' OleDb form that uses ACCWork; the extra Boolean argument picks the OleDb form. Every procedure
''' name is TableName plus a suffix such as "_Load". Show opens a frmKhachHang1 and hands its
''' controls to this object through SetControlToObject, so the WithEvents fields and their handlers
''' attach; ShowObject fills the controls and, after OK, TakeObject reads them back. Saving is left
''' to the caller, and the three object-valued fields are stored only by their IDs, which the
''' loaders use to load those objects after the main row.
''' </summary>
Public Class BLKhachHang1
    Inherits BLData60.ZENLETECBaseDataClass

    ''' <summary>
    ''' Shared across all instances and raised by each constructor, so it counts the objects built
    ''' through New in this process; nothing in this class lowers it.
    ''' </summary>
    Private Shared mintCount As Integer

    ''' <summary>
    ''' Uses DMUC_CHKhachHang as the prefix of every procedure name, so Load calls
    ''' DMUC_CHKhachHang_Load and Save calls DMUC_CHKhachHang_Insert or DMUC_CHKhachHang_Update.
    ''' </summary>
    Public Sub New()
        mintCount += 1
        TableName = "DMUC_CHKhachHang"

    End Sub
    ''' <summary>
    ''' Points the same mapping at another table: with Table = "X" the default prefix is replaced,
    ''' and Load calls X_Load and Delete calls X_Delete. Those procedures must return and accept the
    ''' same columns in the same order as the default ones.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount += 1
        TableName = "DMUC_CHKhachHang"
        TableName = Table
    End Sub
#Region " SQL Server Constructors "
    ''' <summary>
    ''' Backing field for ReportFileName; this class only stores and returns it.
    ''' </summary>
    Private mvarReportFileName As String

    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
#End Region

#Region " SQL Server encapsulated "
    ''' <summary>
    ''' Reads the row whose key equals mvarID through the _Load procedure, then loads the three
    ''' object-valued fields from the IDs found in that row. It returns True whenever no exception
    ''' occurs, even if the procedure returned no row; in that case every field keeps its previous
    ''' value. On an exception it shows the message and returns False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand
        Dim drTmp As SqlClient.SqlDataReader = Nothing
        Try

            ' Define the command.
            cmdTmp.CommandText = TableName & "_Load"

            ' Define the connection to database.
            cmdTmp.Connection = MyBase.DBWork

            ' Define the command's parameters.
            cmdTmp.Parameters.Add("@mvarID", mvarID)

            ' Define the Stored Procedure's name.
            cmdTmp.CommandType = CommandType.StoredProcedure

            ' Create a data reader.
            drTmp = cmdTmp.ExecuteReader

            ' Check if the SP return data or not.
            If drTmp.Read() Then
                ' Columns are read by position, so the procedure's column order 0 to 23 is part of
                ' the contract with this class. Each DBNull becomes a neutral default: 0 for
                ' numbers and IDs, an empty string for text.
                mvarID = IIf(drTmp.IsDBNull(0), 0, drTmp.GetValue(0))
                mvarGeoCode = IIf(drTmp.IsDBNull(1), 0, drTmp.GetValue(1))
                mvarMa = IIf(drTmp.IsDBNull(2), "", drTmp.GetValue(2))
                mvarTen = IIf(drTmp.IsDBNull(3), "", drTmp.GetValue(3))
                ' Only the ID of the DiaChi object is set from the row; its other data comes from
                ' the DiaChi.Load call after the reader is closed.
                mvarDiaChi.ID = IIf(drTmp.IsDBNull(4), 0, drTmp.GetValue(4))
                mvarDiaChiText = IIf(drTmp.IsDBNull(5), "", drTmp.GetValue(5))
                mvarGiamDoc = IIf(drTmp.IsDBNull(6), "", drTmp.GetValue(6))
                mvarDienThoai = IIf(drTmp.IsDBNull(7), "", drTmp.GetValue(7))
                mvarFax = IIf(drTmp.IsDBNull(8), "", drTmp.GetValue(8))
                mvarTaiKhoan = IIf(drTmp.IsDBNull(9), "", drTmp.GetValue(9))
                mvarMaSoThue = IIf(drTmp.IsDBNull(10), "", drTmp.GetValue(10))
                mvarKeToanTruong = IIf(drTmp.IsDBNull(11), "", drTmp.GetValue(11))
                mvarNguoiGiaoDich = IIf(drTmp.IsDBNull(12), "", drTmp.GetValue(12))
                mvarWebSite = IIf(drTmp.IsDBNull(13), "", drTmp.GetValue(13))
                mvarEmail = IIf(drTmp.IsDBNull(14), "", drTmp.GetValue(14))
                mvarGhiChu = IIf(drTmp.IsDBNull(15), "", drTmp.GetValue(15))
                mvarStore1 = IIf(drTmp.IsDBNull(16), "", drTmp.GetValue(16))
                mvarStore2 = IIf(drTmp.IsDBNull(17), "", drTmp.GetValue(17))
                ' Store3 and Store4 are numeric fields, so DBNull maps to 0 here, while Store1 and
                ' Store2 map to an empty string.
                mvarStore3 = IIf(drTmp.IsDBNull(18), 0, drTmp.GetValue(18))
                mvarStore4 = IIf(drTmp.IsDBNull(19), 0, drTmp.GetValue(19))
                ' The FlagType and NguoiDung IDs set here decide which records the sub-object
                ' loads below fetch.
                mvarFlagType.ID = IIf(drTmp.IsDBNull(20), 0, drTmp.GetValue(20))
                mvarNguoiDung.ID = IIf(drTmp.IsDBNull(21), 0, drTmp.GetValue(21))
                mvarCapDo = IIf(drTmp.IsDBNull(22), 0, drTmp.GetValue(22))
                ' Assigning Nothing to a Date gives Date.MinValue, which ShowObject treats as
                ' unset and replaces with today's date.
                mvarTGTN = IIf(drTmp.IsDBNull(23), Nothing, drTmp.GetValue(23))

            End If

            ' Close the data reader.
            drTmp.Close()
            '-------------------------------------
            ' Load other properties
            '-------------------------------------
            mvarDiaChi.DBWork = MyBase.DBWork
            ' The reader is closed before these sub-object loads because they run their own
            ' commands on the same connection, and a SqlConnection without multiple active result
            ' sets allows only one open reader at a time. Each sub-object gets this object's
            ' connection and DataIOMethod, then loads by the ID read above.
            mvarDiaChi.DataIOMethod = MyBase.DataIOMethod
            mvarDiaChi.Load()
            mvarFlagType.DBWork = MyBase.DBWork
            mvarFlagType.DataIOMethod = MyBase.DataIOMethod
            mvarFlagType.Load()
            mvarNguoiDung.DBWork = MyBase.DBWork
            mvarNguoiDung.DataIOMethod = MyBase.DataIOMethod
            mvarNguoiDung.Load()

            ' To avoid SQL resource.
            cmdTmp = Nothing

            ' Return true
            Return True
        Catch ex As Exception
            ' The reader is closed here too, so it does not stay open on the shared connection.
            If Not drTmp Is Nothing Then drTmp.Close()
            ' Return fail
            Load = False
            ' The function value was already set to False just above, so after the message box
            ' closes the caller receives False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
        End Try

    End Function
    ''' <summary>
    ''' Same mapping as Load, but over OleDb and the ACCWork connection. The Boolean's value is not
    ''' read; passing it only selects this overload. The sub-objects are given ACCWork and then
    ''' loaded through their own OleDb overloads.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTmp As New OleDb.OleDbCommand
        Dim drTmp As OleDb.OleDbDataReader = Nothing
        Try

            ' Define the command.
            cmdTmp.CommandText = TableName & "_Load"

            ' Define the connection to database.
            cmdTmp.Connection = MyBase.ACCWork

            ' Define the command's parameters.
            cmdTmp.Parameters.Add("@mvarID", mvarID)

            ' Define the Stored Procedure's name.
            cmdTmp.CommandType = CommandType.StoredProcedure

            ' Create a data reader.
            drTmp = cmdTmp.ExecuteReader

            ' Check if the SP return data or not.
            If drTmp.Read() Then
                ' Same positional column layout and DBNull defaults as the SqlClient Load, so both
                ' procedures must return identical column orders.
                mvarID = IIf(drTmp.IsDBNull(0), 0, drTmp.GetValue(0))
                mvarGeoCode = IIf(drTmp.IsDBNull(1), 0, drTmp.GetValue(1))
                mvarMa = IIf(drTmp.IsDBNull(2), "", drTmp.GetValue(2))
                mvarTen = IIf(drTmp.IsDBNull(3), "", drTmp.GetValue(3))
                mvarDiaChi.ID = IIf(drTmp.IsDBNull(4), 0, drTmp.GetValue(4))
                mvarDiaChiText = IIf(drTmp.IsDBNull(5), "", drTmp.GetValue(5))
                mvarGiamDoc = IIf(drTmp.IsDBNull(6), "", drTmp.GetValue(6))
                mvarDienThoai = IIf(drTmp.IsDBNull(7), "", drTmp.GetValue(7))
                mvarFax = IIf(drTmp.IsDBNull(8), "", drTmp.GetValue(8))
                mvarTaiKhoan = IIf(drTmp.IsDBNull(9), "", drTmp.GetValue(9))
                mvarMaSoThue = IIf(drTmp.IsDBNull(10), "", drTmp.GetValue(10))
                mvarKeToanTruong = IIf(drTmp.IsDBNull(11), "", drTmp.GetValue(11))
                mvarNguoiGiaoDich = IIf(drTmp.IsDBNull(12), "", drTmp.GetValue(12))
                mvarWebSite = IIf(drTmp.IsDBNull(13), "", drTmp.GetValue(13))
                mvarEmail = IIf(drTmp.IsDBNull(14), "", drTmp.GetValue(14))
                mvarGhiChu = IIf(drTmp.IsDBNull(15), "", drTmp.GetValue(15))
                mvarStore1 = IIf(drTmp.IsDBNull(16), "", drTmp.GetValue(16))
                mvarStore2 = IIf(drTmp.IsDBNull(17), "", drTmp.GetValue(17))
                mvarStore3 = IIf(drTmp.IsDBNull(18), 0, drTmp.GetValue(18))
                mvarStore4 = IIf(drTmp.IsDBNull(19), 0, drTmp.GetValue(19))
                mvarFlagType.ID = IIf(drTmp.IsDBNull(20), 0, drTmp.GetValue(20))
                mvarNguoiDung.ID = IIf(drTmp.IsDBNull(21), 0, drTmp.GetValue(21))
                mvarCapDo = IIf(drTmp.IsDBNull(22), 0, drTmp.GetValue(22))
                mvarTGTN = IIf(drTmp.IsDBNull(23), Nothing, drTmp.GetValue(23))

            End If

            ' Close the data reader.
            drTmp.Close()
            '-------------------------------------
            ' Load other properties
            '-------------------------------------
            mvarDiaChi.ACCWork = MyBase.ACCWork
            mvarDiaChi.DataIOMethod = MyBase.DataIOMethod
            ' True selects the OleDb overload of the sub-object's Load, matching the ACCWork
            ' connection assigned just above.
            mvarDiaChi.Load(True)

            mvarFlagType.ACCWork = MyBase.ACCWork
            mvarFlagType.DataIOMethod = MyBase.DataIOMethod
            mvarFlagType.Load(True)

            mvarNguoiDung.ACCWork = MyBase.ACCWork
            mvarNguoiDung.DataIOMethod = MyBase.DataIOMethod
            mvarNguoiDung.Load(True)

            ' To avoid SQL resource.
            cmdTmp = Nothing

            ' Return true
            Return True
        Catch ex As Exception
            ' Closing the reader on failure keeps the shared ACCWork connection free for the next
            ' command.
            If Not drTmp Is Nothing Then drTmp.Close()
            ' Return fail
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
        End Try

    End Function

    ''' <summary>
    ''' Looks the record up by mvarMa instead of by ID, so Ma must be set before the call; a found
    ''' row overwrites every field, ID included. Unlike Load it shows no message on failure and just
    ''' returns False, so reporting is left to the caller. Like Load, it returns True when no row
    ''' matches, leaving the fields as they were.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand
        Dim drTmp As SqlClient.SqlDataReader = Nothing
        Try

            ' Define the command.
            cmdTmp.CommandText = TableName & "_Load_ByMa"

            ' Define the connection to database.
            cmdTmp.Connection = MyBase.DBWork

            ' Define the command's parameters.
            cmdTmp.Parameters.Add("@mvarMa", mvarMa)

            ' Define the Stored Procedure's name.
            cmdTmp.CommandType = CommandType.StoredProcedure

            ' Create a data reader.
            drTmp = cmdTmp.ExecuteReader

            ' Check if the SP return data or not.
            If drTmp.Read() Then
                ' Same column order as the _Load procedure; the _Load_ByMa procedure has to return
                ' the identical layout.
                mvarID = IIf(drTmp.IsDBNull(0), 0, drTmp.GetValue(0))
                mvarGeoCode = IIf(drTmp.IsDBNull(1), 0, drTmp.GetValue(1))
                mvarMa = IIf(drTmp.IsDBNull(2), "", drTmp.GetValue(2))
                mvarTen = IIf(drTmp.IsDBNull(3), "", drTmp.GetValue(3))
                mvarDiaChi.ID = IIf(drTmp.IsDBNull(4), 0, drTmp.GetValue(4))
                mvarDiaChiText = IIf(drTmp.IsDBNull(5), "", drTmp.GetValue(5))
                mvarGiamDoc = IIf(drTmp.IsDBNull(6), "", drTmp.GetValue(6))
                mvarDienThoai = IIf(drTmp.IsDBNull(7), "", drTmp.GetValue(7))
                mvarFax = IIf(drTmp.IsDBNull(8), "", drTmp.GetValue(8))
                mvarTaiKhoan = IIf(drTmp.IsDBNull(9), "", drTmp.GetValue(9))
                mvarMaSoThue = IIf(drTmp.IsDBNull(10), "", drTmp.GetValue(10))
                mvarKeToanTruong = IIf(drTmp.IsDBNull(11), "", drTmp.GetValue(11))
                mvarNguoiGiaoDich = IIf(drTmp.IsDBNull(12), "", drTmp.GetValue(12))
                mvarWebSite = IIf(drTmp.IsDBNull(13), "", drTmp.GetValue(13))
                mvarEmail = IIf(drTmp.IsDBNull(14), "", drTmp.GetValue(14))
                mvarGhiChu = IIf(drTmp.IsDBNull(15), "", drTmp.GetValue(15))
                mvarStore1 = IIf(drTmp.IsDBNull(16), "", drTmp.GetValue(16))
                mvarStore2 = IIf(drTmp.IsDBNull(17), "", drTmp.GetValue(17))
                mvarStore3 = IIf(drTmp.IsDBNull(18), 0, drTmp.GetValue(18))
                mvarStore4 = IIf(drTmp.IsDBNull(19), 0, drTmp.GetValue(19))
                mvarFlagType.ID = IIf(drTmp.IsDBNull(20), 0, drTmp.GetValue(20))
                mvarNguoiDung.ID = IIf(drTmp.IsDBNull(21), 0, drTmp.GetValue(21))
                mvarCapDo = IIf(drTmp.IsDBNull(22), 0, drTmp.GetValue(22))
                mvarTGTN = IIf(drTmp.IsDBNull(23), Nothing, drTmp.GetValue(23))

            End If

            ' Close the data reader.
            drTmp.Close()
            '-------------------------------------
            ' Load other properties
            '-------------------------------------
            mvarDiaChi.DBWork = MyBase.DBWork
            ' Each sub-object is given the connection and then loaded by the ID just read from the
            ' row.
            mvarDiaChi.Load()
            mvarFlagType.DBWork = MyBase.DBWork
            mvarFlagType.Load()
            mvarNguoiDung.DBWork = MyBase.DBWork
            mvarNguoiDung.Load()

            ' To avoid SQL resource.
            cmdTmp = Nothing

            ' Return true
            Return True
        Catch ex As Exception
            If Not drTmp Is Nothing Then drTmp.Close()
            ' Return fail
            Return False
        End Try

    End Function
    ''' <summary>
    ''' OleDb counterpart of LoadByMa over ACCWork. The Boolean's value is unused; the overload
    ''' alone selects OleDb.
    ''' </summary>
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTmp As New OleDb.OleDbCommand
        Dim drTmp As OleDb.OleDbDataReader = Nothing
        Try

            ' Define the command.
            cmdTmp.CommandText = TableName & "_Load_ByMa"

            ' Define the connection to database.
            cmdTmp.Connection = MyBase.ACCWork

            ' Define the command's parameters.
            cmdTmp.Parameters.Add("@mvar", mvarMa)

            ' Define the Stored Procedure's name.
            cmdTmp.CommandType = CommandType.StoredProcedure

            ' Create a data reader.
            drTmp = cmdTmp.ExecuteReader

            ' Check if the SP return data or not.
            If drTmp.Read() Then
                ' Positional read identical to the other three loaders, with the same defaults for
                ' DBNull.
                mvarID = IIf(drTmp.IsDBNull(0), 0, drTmp.GetValue(0))
                mvarGeoCode = IIf(drTmp.IsDBNull(1), 0, drTmp.GetValue(1))
                mvarMa = IIf(drTmp.IsDBNull(2), "", drTmp.GetValue(2))
                mvarTen = IIf(drTmp.IsDBNull(3), "", drTmp.GetValue(3))
                mvarDiaChi.ID = IIf(drTmp.IsDBNull(4), 0, drTmp.GetValue(4))
                mvarDiaChiText = IIf(drTmp.IsDBNull(5), "", drTmp.GetValue(5))
                mvarGiamDoc = IIf(drTmp.IsDBNull(6), "", drTmp.GetValue(6))
                mvarDienThoai = IIf(drTmp.IsDBNull(7), "", drTmp.GetValue(7))
                mvarFax = IIf(drTmp.IsDBNull(8), "", drTmp.GetValue(8))
                mvarTaiKhoan = IIf(drTmp.IsDBNull(9), "", drTmp.GetValue(9))
                mvarMaSoThue = IIf(drTmp.IsDBNull(10), "", drTmp.GetValue(10))
                mvarKeToanTruong = IIf(drTmp.IsDBNull(11), "", drTmp.GetValue(11))
                mvarNguoiGiaoDich = IIf(drTmp.IsDBNull(12), "", drTmp.GetValue(12))
                mvarWebSite = IIf(drTmp.IsDBNull(13), "", drTmp.GetValue(13))
                mvarEmail = IIf(drTmp.IsDBNull(14), "", drTmp.GetValue(14))
                mvarGhiChu = IIf(drTmp.IsDBNull(15), "", drTmp.GetValue(15))
                mvarStore1 = IIf(drTmp.IsDBNull(16), "", drTmp.GetValue(16))
                mvarStore2 = IIf(drTmp.IsDBNull(17), "", drTmp.GetValue(17))
                mvarStore3 = IIf(drTmp.IsDBNull(18), 0, drTmp.GetValue(18))
                mvarStore4 = IIf(drTmp.IsDBNull(19), 0, drTmp.GetValue(19))
                mvarFlagType.ID = IIf(drTmp.IsDBNull(20), 0, drTmp.GetValue(20))
                mvarNguoiDung.ID = IIf(drTmp.IsDBNull(21), 0, drTmp.GetValue(21))
                mvarCapDo = IIf(drTmp.IsDBNull(22), 0, drTmp.GetValue(22))
                mvarTGTN = IIf(drTmp.IsDBNull(23), Nothing, drTmp.GetValue(23))

            End If

            ' Close the data reader.
            drTmp.Close()
            '-------------------------------------
            ' Load other properties
            '-------------------------------------
            mvarDiaChi.Load(True)
            mvarFlagType.Load(True)
            mvarNguoiDung.Load(True)

            ' To avoid SQL resource.
            cmdTmp = Nothing

            ' Return true
            Return True
        Catch ex As Exception
            ' Closing the reader here keeps the ACCWork connection usable after a failed lookup.
            If Not drTmp Is Nothing Then drTmp.Close()
            ' Return fail
            Return False
        End Try

    End Function

    Public Overrides Function Save() As Boolean
        ' Create a new command object.
        Dim cmdTmp As New SqlClient.SqlCommand

        ' If the mvarID is 0

        If mvarID = 0 Then
            ' Design the Stored Procedure
            cmdTmp.CommandText = TableName & "_Insert"
            ' Output direction means the 0 placed here is not sent; after execution the parameter
            ' holds whatever key the procedure assigned to it.
            cmdTmp.Parameters.Add("@mvarID", mvarID)
            cmdTmp.Parameters("@mvarID").Direction = ParameterDirection.Output

        Else
            ' For an update the key goes first; SqlClient matches stored-procedure parameters by
            ' name, so its position in the list does not matter on this path.
            cmdTmp.Parameters.Add("@mvarID", mvarID)
            ' Else Design a UDPATE SP.
            cmdTmp.CommandText = TableName & "_Update"

        End If

        ' Define the connection to database.
        cmdTmp.Connection = MyBase.DBWork

        ' Define the command.
        cmdTmp.CommandType = CommandType.StoredProcedure

        ' Define parameters.
        cmdTmp.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        cmdTmp.Parameters.Add("@mvarMa", mvarMa)
        cmdTmp.Parameters.Add("@mvarTen", mvarTen)
        ' The object-valued fields are stored only by their ID; Save does not write the DiaChi,
        ' FlagType or NguoiDung objects themselves.
        cmdTmp.Parameters.Add("@mvarDiaChi", mvarDiaChi.ID)
        cmdTmp.Parameters.Add("@mvarDiaChiText", mvarDiaChiText)
        cmdTmp.Parameters.Add("@mvarGiamDoc", mvarGiamDoc)
        cmdTmp.Parameters.Add("@mvarDienThoai", mvarDienThoai)
        cmdTmp.Parameters.Add("@mvarFax", mvarFax)
        cmdTmp.Parameters.Add("@mvarTaiKhoan", mvarTaiKhoan)
        cmdTmp.Parameters.Add("@mvarMaSoThue", mvarMaSoThue)
        cmdTmp.Parameters.Add("@mvarKeToanTruong", mvarKeToanTruong)
        cmdTmp.Parameters.Add("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)
        cmdTmp.Parameters.Add("@mvarWebSite", mvarWebSite)
        cmdTmp.Parameters.Add("@mvarEmail", mvarEmail)
        cmdTmp.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        cmdTmp.Parameters.Add("@mvarStore1", mvarStore1)
        cmdTmp.Parameters.Add("@mvarStore2", mvarStore2)
        ' Parameters.Add with a value infers each parameter's type from that value, so Store3 goes
        ' as an Integer and Store4 as a Double.
        cmdTmp.Parameters.Add("@mvarStore3", mvarStore3)
        cmdTmp.Parameters.Add("@mvarStore4", mvarStore4)
        cmdTmp.Parameters.Add("@mvarFlagType", mvarFlagType.ID)
        cmdTmp.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        cmdTmp.Parameters.Add("@mvarCapDo", mvarCapDo)
        cmdTmp.Parameters.Add("@mvarTGTN", mvarTGTN)

        ' The parameters are built before the Try, so only the execution and the key read-back are
        ' covered by this handler.
        Try
            ' Execute the command.
            cmdTmp.ExecuteNonQuery()

            ' If the mvarID is 0
            If mvarID = 0 Then
                ' Get the fresh new OrderID.
                mvarID = cmdTmp.Parameters("@mvarID").Value

            End If

            ' Return true.
            Save = True
        Catch ex As Exception
            ' Return fail.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After a failure mvarID is unchanged, so a failed insert is attempted again as an
            ' insert on the next Save.
            Save = False

        Finally
        End Try
        ' Avoid SQL resource left by SQL
        cmdTmp = Nothing

    End Function
    ''' <summary>
    ''' OleDb form of Save over ACCWork. OleDb passes parameters by position, so the 23 values must
    ''' follow the order the stored query declares. An insert sends no key, while an update puts the
    ''' key first, so the _Update query must declare it first.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' Create a new command object.
        Dim cmdTmp As New OleDb.OleDbCommand

        ' If the mvarID is 0

        If mvarID = 0 Then
            ' Design the Stored Procedure
            cmdTmp.CommandText = TableName & "_Insert"
        Else
            ' Added before the value parameters, this key is the first positional parameter the
            ' _Update query receives.
            cmdTmp.Parameters.Add("@mvarID", mvarID)
            ' Else Design a UDPATE SP.
            cmdTmp.CommandText = TableName & "_Update"

        End If

        ' Define the connection to database.
        cmdTmp.Connection = MyBase.ACCWork

        ' Define the command.
        cmdTmp.CommandType = CommandType.StoredProcedure

        ' Define parameters.
        cmdTmp.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        cmdTmp.Parameters.Add("@mvarMa", mvarMa)
        cmdTmp.Parameters.Add("@mvarTen", mvarTen)
        cmdTmp.Parameters.Add("@mvarDiaChi", mvarDiaChi.ID)
        cmdTmp.Parameters.Add("@mvarDiaChiText", mvarDiaChiText)
        cmdTmp.Parameters.Add("@mvarGiamDoc", mvarGiamDoc)
        cmdTmp.Parameters.Add("@mvarDienThoai", mvarDienThoai)
        cmdTmp.Parameters.Add("@mvarFax", mvarFax)
        cmdTmp.Parameters.Add("@mvarTaiKhoan", mvarTaiKhoan)
        cmdTmp.Parameters.Add("@mvarMaSoThue", mvarMaSoThue)
        cmdTmp.Parameters.Add("@mvarKeToanTruong", mvarKeToanTruong)
        cmdTmp.Parameters.Add("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)
        cmdTmp.Parameters.Add("@mvarWebSite", mvarWebSite)
        cmdTmp.Parameters.Add("@mvarEmail", mvarEmail)
        cmdTmp.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        cmdTmp.Parameters.Add("@mvarStore1", mvarStore1)
        cmdTmp.Parameters.Add("@mvarStore2", mvarStore2)
        cmdTmp.Parameters.Add("@mvarStore3", mvarStore3)
        cmdTmp.Parameters.Add("@mvarStore4", mvarStore4)
        cmdTmp.Parameters.Add("@mvarFlagType", mvarFlagType.ID)
        cmdTmp.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        cmdTmp.Parameters.Add("@mvarCapDo", mvarCapDo)
        cmdTmp.Parameters.Add("@mvarTGTN", mvarTGTN)

        Try
            ' Execute the command.
            cmdTmp.ExecuteNonQuery()

            ' If the mvarID is 0
            If mvarID = 0 Then
                ' Get the fresh new OrderID.
                Dim cmdNew As New OleDb.OleDbCommand
                ' @@IDENTITY is read on the same ACCWork connection right after the insert, so it
                ' returns the autonumber that insert produced on this connection.
                cmdNew.Connection = ACCWork
                cmdNew.CommandText = "SELECT @@IDENTITY "
                Try
                    ' If this inner query fails, its message is shown but the outer Save still
                    ' returns True, with mvarID left at 0.
                    mvarID = cmdNew.ExecuteScalar
                    cmdNew = Nothing

                Catch ex As Exception
                    cmdNew = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If


            ' Return true.
            Save = True
        Catch ex As Exception
            ' Return fail.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False

        Finally
        End Try

        cmdTmp = Nothing

    End Function

    ''' <summary>
    ''' The Handles clauses work through the WithEvents fields declared below, so these handlers run
    ''' only after SetControlToObject has copied the form's controls into them, and they follow
    ''' whichever controls were assigned last.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged, txtGeoCode.TextChanged, txtStore3.TextChanged, txtStore4.TextChanged, txtTen.TextChanged, txtDiaChiText.TextChanged, txtGiamDoc.TextChanged, txtDienThoai.TextChanged, txtFax.TextChanged, txtTaiKhoan.TextChanged, txtMaSoThue.TextChanged, txtTGTN.TextChanged, txtNguoiGiaoDich.TextChanged, txtWebSite.TextChanged, txtEmail.TextChanged, txtStore1.TextChanged, txtStore2.TextChanged, txtCapDo.TextChanged, txtKeToanTruong.TextChanged, txtGhiChu.TextChanged
        ' A change enables OK once the name is filled in. Nothing here disables it again.
        If txtTen.Text.Trim <> "" Then cmdOK.Enabled = True

    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGeoCode.KeyDown, txtMa.KeyDown, txtTen.KeyDown, txtDiaChiText.KeyDown, txtGiamDoc.KeyDown, txtDienThoai.KeyDown, txtFax.KeyDown, txtTaiKhoan.KeyDown, txtMaSoThue.KeyDown, txtTGTN.KeyDown, txtNguoiGiaoDich.KeyDown, txtWebSite.KeyDown, txtEmail.KeyDown, txtStore1.KeyDown, txtStore2.KeyDown, txtStore3.KeyDown, txtStore4.KeyDown, txtCapDo.KeyDown, txtKeToanTruong.KeyDown, txtGhiChu.KeyDown
        ' Enter acts like Tab and moves focus to the next control in tab order, so the form can be
        ' filled in from the keyboard without the mouse.
        If e.KeyCode = Keys.Enter Then System.Windows.Forms.SendKeys.Send("{TAB}")

    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGeoCode.GotFocus, txtMa.GotFocus, txtTen.GotFocus, txtDiaChiText.GotFocus, txtGiamDoc.GotFocus, txtDienThoai.GotFocus, txtFax.GotFocus, txtTaiKhoan.GotFocus, txtMaSoThue.GotFocus, txtTGTN.GotFocus, txtNguoiGiaoDich.GotFocus, txtWebSite.GotFocus, txtEmail.GotFocus, txtStore1.GotFocus, txtStore2.GotFocus, txtStore3.GotFocus, txtStore4.GotFocus, txtCapDo.GotFocus, txtKeToanTruong.GotFocus, txtGhiChu.GotFocus
        ' sender is typed as Object, so ReadOnly and BackColor are resolved late at run time;
        ' read-only boxes keep their own colour.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow

    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGeoCode.LostFocus, txtMa.LostFocus, txtTen.LostFocus, txtDiaChiText.LostFocus, txtGiamDoc.LostFocus, txtDienThoai.LostFocus, txtFax.LostFocus, txtTaiKhoan.LostFocus, txtMaSoThue.LostFocus, txtTGTN.LostFocus, txtNguoiGiaoDich.LostFocus, txtWebSite.LostFocus, txtEmail.LostFocus, txtStore1.LostFocus, txtStore2.LostFocus, txtStore3.LostFocus, txtStore4.LostFocus, txtCapDo.LostFocus, txtKeToanTruong.LostFocus, txtGhiChu.LostFocus
        ' Restores white on leaving, again only for editable boxes, which undoes the yellow set
        ' when the box got focus.
        If Not sender.ReadOnly Then sender.BackColor = Color.White

    End Sub

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGeoCode.KeyPress, txtCapDo.KeyPress, txtStore3.KeyPress, txtStore4.KeyPress
        ' When IsNumber rejects the key press, marking it handled stops the character from
        ' reaching GeoCode, CapDo, Store3 or Store4. Text pasted in does not raise KeyPress, so
        ' this handler does not check it.
        If Not BLData60.ZENLETECDataLibrary.IsNumber(e) Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Writes this object into a ListView row. Given a ListView it appends a new row; given a
    ''' ListViewItem it rewrites that row in its own list. Either way Tag points back to this
    ''' object, so the caller can get the object from a selected row.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim lvTmp As System.Windows.Forms.ListView
        Try
            Dim item As System.Windows.Forms.ListViewItem
            ' A new row gets one empty sub-item per column on top of the item's own text, so
            ' columns 1 to 3 can then be written by index without the indexer throwing.
            If TypeOf (Lv) Is System.Windows.Forms.ListView Then
                lvTmp = Lv
                item = lvTmp.Items.Add("")

                Dim nCol As Integer

                For nCol = 1 To lvTmp.Columns.Count
                    item.SubItems.Add("")
                Next nCol
            Else
                ' Any other argument is cast to ListViewItem; a value of neither type throws here,
                ' and the catch reports it.
                item = Lv
                lvTmp = item.ListView
            End If

            With item
                .Tag = Me
                ' The column count decides which fields appear: with 3 columns the row reads Ma,
                ' Ten, DiaChiText, and with 1 column only Ten. With no columns or five or more,
                ' only Tag is set.
                Select Case lvTmp.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai
                End Select
            End With

            item = Nothing
            lvTmp = Nothing

            Return True
        Catch ex As Exception
            ' The catch has no Return, so after the message the function yields False, the Boolean
            ' default.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the existing row at index nPos instead of adding one. nPos must be a valid index,
    ''' and that row must already hold enough sub-items for the column count; otherwise the indexer
    ''' throws, and the catch reports it and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim lvTmp As System.Windows.Forms.ListView
        Dim item As System.Windows.Forms.ListViewItem


        Try

            If TypeOf (Lv) Is System.Windows.Forms.ListView Then
                lvTmp = Lv
                item = lvTmp.Items(nPos)
            Else
                item = Lv
                lvTmp = item.ListView
            End If

            With item
                .Tag = Me
                ' Same column layout as the other overload, so the two Select blocks have to
                ' change together.
                Select Case lvTmp.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai
                End Select
            End With

            item = Nothing
            lvTmp = Nothing


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a copy of this object with ID 0, optionally saving it at once so it becomes a new
    ''' stored record with its own key. MemberwiseClone is shallow: the copy shares the DiaChi,
    ''' FlagType and NguoiDung objects and the control fields with the original, so a change made to
    ''' one of those through the copy shows in both.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLKhachHang1
        Try

            ' Constructing first raises the shared counter; the instance is then replaced by the
            ' clone, and MemberwiseClone runs no constructor.
            Dim Obj As New BLKhachHang1
            Obj = CType(Me.MemberwiseClone, BLKhachHang1)
            ' ID 0 sends Save down the insert branch, so the copy is stored as a new row and the
            ' original's row is left alone.
            Obj.ID = 0

            If IsSave Then
                ' IsAccess picks the SqlClient or OleDb Save. The result of Save is not checked,
                ' so after a failed insert the copy is still returned, with ID 0.
                If Not IsAccess Then
                    Obj.Save()
                Else
                    Obj.Save(True)
                End If
            End If
            Return Obj
        Catch ex As Exception
            ' On an exception the message is shown and the function returns Nothing.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " SQL Server encapsulated "
    ''' <summary>
    ''' Deletes the stored row by key through the _Delete procedure. An ID of 0 means nothing was
    ''' stored yet, so it returns True without touching the database. mvarID keeps its value
    ''' afterwards, so a later Save on this object would take the update branch for that key.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        ' Create a new command and try to call the Stored Procedure.
        cmdTmp = New SqlClient.SqlCommand

        ' Design the SQL command.
        cmdTmp.CommandText = TableName & "_Delete"

        ' Define the connection.
        cmdTmp.Connection = DBWork

        ' Define the command.
        cmdTmp.CommandType = CommandType.StoredProcedure

        ' Define the parameter
        cmdTmp.Parameters.Add("@mvarID", mvarID)

        Try
            ' Execute the command.
            cmdTmp.ExecuteNonQuery()

            ' Return true.
            Return True
        Catch ex As Exception
            ' Return fail.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
        ' On failure the catch has no Return, so execution reaches this line and the function
        ' returns False, the Boolean default.
        cmdTmp = Nothing

    End Function
    ''' <summary>
    ''' OleDb form of Delete over ACCWork, with the same ID guard; the Boolean's value is not read.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTmp As New OleDb.OleDbCommand

        If mvarID = 0 Then
            Return True
        End If
        ' Create a new command and try to call the Stored Procedure.
        cmdTmp = New OleDb.OleDbCommand

        ' Design the SQL command.
        cmdTmp.CommandText = TableName & "_Delete"

        ' Define the connection.
        cmdTmp.Connection = ACCWork

        ' Define the command.
        cmdTmp.CommandType = CommandType.StoredProcedure

        ' Define the parameter
        cmdTmp.Parameters.Add("@mvarID", mvarID)

        Try
            ' Execute the command.
            cmdTmp.ExecuteNonQuery()

            ' Return true.
            Return True
        Catch ex As Exception
            ' Return fail.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        Finally
        End Try
        cmdTmp = Nothing

    End Function

    ''' <summary>
    ''' Removes rows through _Delete_ByParent, keyed by mvarGeoCode rather than by ID, so it can
    ''' affect every row that procedure matches for that GeoCode. The ID check only keeps an object
    ''' that was never stored from making the call.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        ' Create a new command and try to call the Stored Procedure.
        cmdTmp = New SqlClient.SqlCommand

        ' Design the SQL command.
        cmdTmp.CommandText = TableName & "_Delete_ByParent"

        ' Define the connection.
        cmdTmp.Connection = DBWork

        ' Define the command.
        cmdTmp.CommandType = CommandType.StoredProcedure

        ' Define the parameter
        cmdTmp.Parameters.Add("@mvarGeoCode", mvarGeoCode)

        Try
            ' Execute the command.
            cmdTmp.ExecuteNonQuery()

            ' Return true.
            Return True
        Catch ex As Exception
            ' Return fail.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
        cmdTmp = Nothing

    End Function
    ''' <summary>
    ''' OleDb form of DeleteByParent over ACCWork, with the same GeoCode key and the same ID guard.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTmp As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        ' Create a new command and try to call the Stored Procedure.
        cmdTmp = New OleDb.OleDbCommand

        ' Design the SQL command.
        cmdTmp.CommandText = TableName & "_Delete_ByParent"

        ' Define the connection.
        cmdTmp.Connection = ACCWork

        ' Define the command.
        cmdTmp.CommandType = CommandType.StoredProcedure

        ' Define the parameter
        cmdTmp.Parameters.Add("@mvarGeoCode", mvarGeoCode)

        Try
            ' Execute the command.
            cmdTmp.ExecuteNonQuery()

            ' Return true.
            Return True
        Catch ex As Exception
            ' Return fail.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        Finally
        End Try
        cmdTmp = Nothing

    End Function
#End Region
    ''' <summary>
    ''' Opens the edit dialog for this object and reports whether the user confirmed it with values
    ''' that convert; it does not save. mColPhanLoai is handed to the form as ColFlagType, and a
    ''' blank or all-space frmCaption keeps the form's own title.
    ''' </summary>
    Public Function Show(ByRef mColPhanLoai As BLData60.BLColIndex, Optional ByRef frmCaption As String = "") As Boolean
        Dim frmTmp As New frmKhachHang1
        Try
            With frmTmp
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The form gets a reference to this object, so it can reach the object's members
                ' while the dialog is open.
                .mObject = Me

                .ColFlagType = mColPhanLoai
                ' This must run before ShowObject. It copies the form's controls into this
                ' object's WithEvents fields, which ShowObject writes to, TakeObject reads from
                ' and the handlers above listen on.
                SetControlToObject(frmTmp)

                .PrepareControls()

                ' Its Boolean result is not checked here; a failure has already shown its own
                ' message.
                ShowObject()

                .ShowDialog()

                ' ShowDialog blocks until the dialog closes, so the result checked here is final.
                ' A field that TakeObject can't convert gives False, so the caller saves nothing.
                If .DialogResult = DialogResult.OK AndAlso TakeObject() Then
                    Show = True
                Else
                    Show = False
                End If
            End With
            ' After Dispose the WithEvents fields still refer to the disposed controls until the
            ' next Show replaces them through SetControlToObject.
            frmTmp.Dispose()
            frmTmp = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies each control from the form into the field of the same name by late binding on mForm,
    ''' so the form must expose a member with every one of these names. If one cannot be read, the
    ''' message is shown and the function returns False. Assigning a WithEvents field detaches its
    ''' handlers from the previous control and attaches them to the new one.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtGeoCode = mForm.txtGeoCode
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            cboDiaChi = mForm.cboDiaChi
            txtDiaChiText = mForm.txtDiaChiText
            txtGiamDoc = mForm.txtGiamDoc
            txtDienThoai = mForm.txtDienThoai
            txtFax = mForm.txtFax
            txtTaiKhoan = mForm.txtTaiKhoan
            txtMaSoThue = mForm.txtMaSoThue
            txtKeToanTruong = mForm.txtKeToanTruong
            txtNguoiGiaoDich = mForm.txtNguoiGiaoDich
            txtWebSite = mForm.txtWebSite
            txtEmail = mForm.txtEmail
            txtGhiChu = mForm.txtGhiChu
            txtStore1 = mForm.txtStore1
            txtStore2 = mForm.txtStore2
            txtStore3 = mForm.txtStore3
            txtStore4 = mForm.txtStore4
            cboFlagType = mForm.cboFlagType
            cboNguoiDung = mForm.cboNguoiDung
            txtCapDo = mForm.txtCapDo
            txtTGTN = mForm.txtTGTN
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
#Region " Data binding interface "
    ''' <summary>
    ''' These WithEvents fields are what the Handles clauses above bind through, so no event is
    ''' handled until SetControlToObject fills them. txt_KeyChange enables cmdOK, and ShowObject
    ''' disables cmdPrint for a record with ID 0.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button

    Private WithEvents txtGeoCode As System.Windows.Forms.TextBox
    Private WithEvents txtMa As System.Windows.Forms.TextBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    Private WithEvents cboDiaChi As System.Windows.Forms.ComboBox
    Private WithEvents txtDiaChiText As System.Windows.Forms.TextBox
    Private WithEvents txtGiamDoc As System.Windows.Forms.TextBox
    Private WithEvents txtDienThoai As System.Windows.Forms.TextBox
    Private WithEvents txtFax As System.Windows.Forms.TextBox
    Private WithEvents txtTaiKhoan As System.Windows.Forms.TextBox
    Private WithEvents txtMaSoThue As System.Windows.Forms.TextBox
    Private WithEvents txtKeToanTruong As System.Windows.Forms.TextBox
    Private WithEvents txtNguoiGiaoDich As System.Windows.Forms.TextBox
    Private WithEvents txtWebSite As System.Windows.Forms.TextBox
    Private WithEvents txtEmail As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Private WithEvents txtStore1 As System.Windows.Forms.TextBox
    Private WithEvents txtStore2 As System.Windows.Forms.TextBox
    Private WithEvents txtStore3 As System.Windows.Forms.TextBox
    Private WithEvents txtStore4 As System.Windows.Forms.TextBox
    Private WithEvents cboFlagType As System.Windows.Forms.ComboBox
    Private WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Private WithEvents txtCapDo As System.Windows.Forms.TextBox
    Private WithEvents txtTGTN As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Clears the controls to blank text or "0" and gives the three object-valued fields fresh
    ''' empty objects. The scalar fields keep their values until TakeObject copies the cleared
    ''' controls back, and the controls must already have been assigned by SetControlToObject.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        ' Set all controls to default values
        Try
            txtGeoCode.Text = "0"
            txtMa.Text = ""
            txtTen.Text = ""
            cboDiaChi.Text = ""
            ' Replacing the object rather than clearing it matters after Copy, whose clone shares
            ' these objects with the original.
            mvarDiaChi = New BLData60.BLDiaChi
            txtDiaChiText.Text = ""
            txtGiamDoc.Text = ""
            txtDienThoai.Text = ""
            txtFax.Text = ""
            txtTaiKhoan.Text = ""
            txtMaSoThue.Text = ""
            txtKeToanTruong.Text = ""
            txtNguoiGiaoDich.Text = ""
            txtWebSite.Text = ""
            txtEmail.Text = ""
            txtGhiChu.Text = ""
            txtStore1.Text = ""
            txtStore2.Text = ""
            txtStore3.Text = "0"
            txtStore4.Text = "0"
            cboFlagType.Text = ""
            mvarFlagType = New BLData60.BLIndex
            cboNguoiDung.Text = ""
            mvarNguoiDung = New ZENLETEC_SECURYTY05.BSNguoiDung
            txtCapDo.Text = "0"
            ' Blank TGTN text fails the Date conversion in TakeObject, so a date has to be entered
            ' before OK gives a True result from Show.
            txtTGTN.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
#End Region

#Region " Business properties and methods "
    ''' <summary>
    ''' 0 marks a record that has not been stored: Save inserts and reads back the new key, while
    ''' Delete and DeleteByParent return True without calling the database.
    ''' </summary>
    Private mvarID As Integer
    Private mvarGeoCode As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""
    ''' <summary>
    ''' Created when the object is built, so Load can set its ID from the row straight away;
    ''' mvarFlagType and mvarNguoiDung are set up the same way.
    ''' </summary>
    Private mvarDiaChi As BLData60.BLDiaChi = New BLData60.BLDiaChi
    Private mvarDiaChiText As String = ""
    Private mvarGiamDoc As String = ""
    Private mvarDienThoai As String = ""
    Private mvarFax As String = ""
    Private mvarTaiKhoan As String = ""
    Private mvarMaSoThue As String = ""
    Private mvarKeToanTruong As String = ""
    Private mvarNguoiGiaoDich As String = ""
    Private mvarWebSite As String = ""
    Private mvarEmail As String = ""
    Private mvarGhiChu As String = ""
    Private mvarStore1 As String = ""
    Private mvarStore2 As String = ""
    Private mvarStore3 As Integer
    ''' <summary>
    ''' The only Double field; ShowObject formats it with up to ten decimal places instead of the
    ''' whole-number format used for the Integer fields.
    ''' </summary>
    Private mvarStore4 As Double
    Private mvarFlagType As BLData60.BLIndex = New BLData60.BLIndex
    Private mvarNguoiDung As ZENLETEC_SECURYTY05.BSNguoiDung = New ZENLETEC_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' Starts at Date.MinValue, which ShowObject displays as today's date.
    ''' </summary>
    Private mvarTGTN As Date

    ''' <summary>
    ''' Setting ID to 0 makes the next Save an insert; any other value makes Save update, and Delete
    ''' remove, the row with that key.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property GeoCode() As Integer
        Get
            GeoCode = mvarGeoCode
        End Get
        Set(ByVal Value As Integer)
            mvarGeoCode = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the held object itself, so changes made through it stay in this record; Save stores
    ''' only its ID.
    ''' </summary>
    Public Property DiaChi() As BLData60.BLDiaChi
        Get
            DiaChi = mvarDiaChi
        End Get
        Set(ByVal Value As BLData60.BLDiaChi)
            mvarDiaChi = Value
        End Set
    End Property
    Public Property DiaChiText() As String
        Get
            DiaChiText = mvarDiaChiText
        End Get
        Set(ByVal Value As String)
            mvarDiaChiText = Value
        End Set
    End Property
    Public Property GiamDoc() As String
        Get
            GiamDoc = mvarGiamDoc
        End Get
        Set(ByVal Value As String)
            mvarGiamDoc = Value
        End Set
    End Property
    Public Property DienThoai() As String
        Get
            DienThoai = mvarDienThoai
        End Get
        Set(ByVal Value As String)
            mvarDienThoai = Value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Fax = mvarFax
        End Get
        Set(ByVal Value As String)
            mvarFax = Value
        End Set
    End Property
    Public Property TaiKhoan() As String
        Get
            TaiKhoan = mvarTaiKhoan
        End Get
        Set(ByVal Value As String)
            mvarTaiKhoan = Value
        End Set
    End Property
    Public Property MaSoThue() As String
        Get
            MaSoThue = mvarMaSoThue
        End Get
        Set(ByVal Value As String)
            mvarMaSoThue = Value
        End Set
    End Property
    Public Property KeToanTruong() As String
        Get
            KeToanTruong = mvarKeToanTruong
        End Get
        Set(ByVal Value As String)
            mvarKeToanTruong = Value
        End Set
    End Property
    Public Property NguoiGiaoDich() As String
        Get
            NguoiGiaoDich = mvarNguoiGiaoDich
        End Get
        Set(ByVal Value As String)
            mvarNguoiGiaoDich = Value
        End Set
    End Property
    Public Property WebSite() As String
        Get
            WebSite = mvarWebSite
        End Get
        Set(ByVal Value As String)
            mvarWebSite = Value
        End Set
    End Property
    Public Property Email() As String
        Get
            Email = mvarEmail
        End Get
        Set(ByVal Value As String)
            mvarEmail = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Public Property Store1() As String
        Get
            Store1 = mvarStore1
        End Get
        Set(ByVal Value As String)
            mvarStore1 = Value
        End Set
    End Property
    Public Property Store2() As String
        Get
            Store2 = mvarStore2
        End Get
        Set(ByVal Value As String)
            mvarStore2 = Value
        End Set
    End Property
    Public Property Store3() As Integer
        Get
            Store3 = mvarStore3
        End Get
        Set(ByVal Value As Integer)
            mvarStore3 = Value
        End Set
    End Property
    Public Property Store4() As Double
        Get
            Store4 = mvarStore4
        End Get
        Set(ByVal Value As Double)
            mvarStore4 = Value
        End Set
    End Property

    Public Property FlagType() As BLData60.BLIndex
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarFlagType = Value
        End Set
    End Property
    Public Property NguoiDung() As ZENLETEC_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As ZENLETEC_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    ''' <summary>
    ''' A value that was never set, or that Load read from a DBNull column, is Date.MinValue.
    ''' </summary>
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    ''' <summary>
    ''' Writes every field into the bound controls. Zero numbers are shown as "0" because the
    ''' "###,###" format turns 0 into an empty string; a non-zero value such as 1234567 shows with
    ''' group separators, for example "1,234,567" under a culture that groups with commas.
    ''' </summary>
    Public Function ShowObject() As Boolean
        Try

            ' IIf evaluates both branches and returns Object, so either the formatted string or
            ' the Integer 0 is converted to text on assignment.
            txtGeoCode.Text = IIf(mvarGeoCode <> 0, mvarGeoCode.ToString("###,###"), 0)
            txtMa.Text = mvarMa
            txtTen.Text = mvarTen
            txtDiaChiText.Text = mvarDiaChiText
            txtGiamDoc.Text = mvarGiamDoc
            txtDienThoai.Text = mvarDienThoai
            txtFax.Text = mvarFax
            txtTaiKhoan.Text = mvarTaiKhoan
            txtMaSoThue.Text = mvarMaSoThue
            txtKeToanTruong.Text = mvarKeToanTruong
            txtNguoiGiaoDich.Text = mvarNguoiGiaoDich
            txtWebSite.Text = mvarWebSite
            txtEmail.Text = mvarEmail
            txtGhiChu.Text = mvarGhiChu
            txtStore1.Text = mvarStore1
            txtStore2.Text = mvarStore2
            txtStore3.Text = IIf(mvarStore3 <> 0, mvarStore3.ToString("###,###"), 0)
            ' Store4 is a Double, so its decimals are shown too: 1234.6 is shown as "1,234.6" and
            ' read back unchanged in TakeObject.
            txtStore4.Text = IIf(mvarStore4 <> 0, mvarStore4.ToString("###,###.##########"), 0)
            ' FindStringExact returns -1 when no entry matches the name, and setting SelectedIndex
            ' to -1 clears the selection rather than throwing.
            cboFlagType.SelectedIndex = cboFlagType.FindStringExact(mvarFlagType.Ten)
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarNguoiDung.UserName)
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("###,###"), 0)
            ' An unset date, where Date.MinValue equals Nothing for a Date, shows today instead,
            ' which also gives TakeObject a date it can convert.
            txtTGTN.Text = IIf(mvarTGTN <> Nothing, mvarTGTN, Date.Today)
            ' Print stays off for a record with ID 0; this method never enables it again, so for a
            ' saved record the button keeps whatever state the form gave it.
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the controls back into the fields after the dialog closes. Text is trimmed, and a
    ''' blank number box becomes 0. The conversions run in order, so if one fails, for example
    ''' letters pasted into txtStore3, the fields before it are already updated; the message is
    ''' shown and the function returns False, which makes Show return False.
    ''' </summary>
    Friend Function TakeObject() As Boolean


        Try

            mvarGeoCode = If(txtGeoCode.Text.Trim <> "", CType(txtGeoCode.Text.Trim, Integer), 0)
            mvarMa = txtMa.Text.Trim
            mvarTen = txtTen.Text.Trim
            mvarDiaChiText = txtDiaChiText.Text.Trim
            mvarGiamDoc = txtGiamDoc.Text.Trim
            mvarDienThoai = txtDienThoai.Text.Trim
            mvarFax = txtFax.Text.Trim
            mvarTaiKhoan = txtTaiKhoan.Text.Trim
            mvarMaSoThue = txtMaSoThue.Text.Trim
            mvarKeToanTruong = txtKeToanTruong.Text.Trim
            mvarNguoiGiaoDich = txtNguoiGiaoDich.Text.Trim
            mvarWebSite = txtWebSite.Text.Trim
            mvarEmail = txtEmail.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim
            mvarStore1 = txtStore1.Text.Trim
            mvarStore2 = txtStore2.Text.Trim
            mvarStore3 = If(txtStore3.Text.Trim <> "", CType(txtStore3.Text.Trim, Integer), 0)
            mvarStore4 = If(txtStore4.Text.Trim <> "", CType(txtStore4.Text.Trim, Double), 0)
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CType(txtCapDo.Text.Trim, Integer), 0)
            ' There is no blank check here: an empty or unparsable date throws and fails the whole
            ' read, which ShowObject avoids by always filling in a date.
            mvarTGTN = CType(txtTGTN.Text.Trim, Date)


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' List and combo controls display items through ToString, so an object added to one of them
    ''' shows its trimmed Ten.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function

#End Region

End Class
