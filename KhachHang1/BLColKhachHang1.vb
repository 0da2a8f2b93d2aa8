' Holds BLKhachHang1 records in a keyed, sorted list, fills it from the database and passes
' saving, deleting and display on to each record. Each load method runs the stored procedure
' TableName plus "_Load_All", "_Load_ByMa" or "_Load_LikeMa", either on the SqlClient connection
' DBWork or, in the overloads that take IsAccess, on the OleDb connection ACCWork. It reads every
' row into memory and closes the reader. It then builds one record per row, copies this
' collection's connection, TableName, DataIOMethod, Title and ReportFileName into it, and loads
' its three linked objects before adding it. Loads append to what is already held, and only
' RemoveAll or the Delete methods empty the list. Errors are caught and shown in a message box
' instead of thrown, so to a caller a failed load, save or delete shows only as a False return.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports BLData60
Imports ZENLETEC_SECURYTY05
''' <summary>
''' The class inherits TableName, Title, DBWork, ACCWork and DataIOMethod from ZENLETECBaseDataClass
''' and uses them as the settings passed down to every record it builds. It implements IEnumerable,
''' so For Each over an instance yields the records themselves.
''' </summary>
Public Class BLColKhachHang1
    Inherits ZENLETECBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' A SortedList orders its entries by key, so enumeration, ShowToListView, Save and Delete all
    ''' follow key order rather than the order of the Add calls. All keys must compare with one
    ''' another, and a duplicate key is rejected, so keys should be of a single type.
    ''' </summary>
    Dim mCol As New SortedList
    ''' <summary>
    ''' Backing field for IsSaveInput. InputData passes its own bIsSaveInput argument to the form,
    ''' not this value.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Copied into each loaded record only when it is not Nothing, so an unset value leaves the
    ''' record's own ReportFileName in place.
    ''' </summary>
    Dim mvarReportFileName As String
    ''' <summary>
    ''' Table name given to each record's DiaChi object before its Load. When it is Nothing, DiaChi
    ''' keeps the table name it already has.
    ''' </summary>
    Dim mvarTableNameDiaChi As String
    ''' <summary>
    ''' Table name given to each record's FlagType object before its Load. When it is Nothing,
    ''' FlagType keeps its own.
    ''' </summary>
    Dim mvarTableNameFlagType As String
    ''' <summary>
    ''' Table name given to each record's NguoiDung object before its Load. When it is Nothing,
    ''' NguoiDung keeps its own.
    ''' </summary>
    Dim mvarTableNameNguoiDung As String

    '-------------------------------------------------------------------------------------
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property

    '-------------------------------------------------------------------------------------
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------
    Public Property TableNameDiaChi() As String
        Get
            TableNameDiaChi = mvarTableNameDiaChi
        End Get
        Set(ByVal Value As String)
            mvarTableNameDiaChi = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------
    Public Property TableNameFlagType() As String
        Get
            TableNameFlagType = mvarTableNameFlagType
        End Get
        Set(ByVal Value As String)
            mvarTableNameFlagType = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------
    Public Property TableNameNguoiDung() As String
        Get
            TableNameNguoiDung = mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------
    Public Sub Add(ByRef mObj As BLKhachHang1)
        ' Because the list is sorted, GetKey(Count - 1) is the highest key held, and adding one to
        ' it keeps the new key above all the others. If any step fails, for example because the
        ' held keys are not numbers, the error is shown and the record is not added.
        Try
            ' The key is one above the highest key, so keys run 0, 1, 2 in insertion order and a
            ' removal frees no key for a later add: with keys 1 and 2 left, the next add gets 3.
            mCol.Add(If(mCol.Count = 0, 0, mCol.GetKey(mCol.Count - 1) + 1), mObj)
        Catch ex As Exception
            ' Nothing is thrown to the caller, so a load that calls this overload goes on with its
            ' next row even when one record was not added.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The caller chooses the key. SortedList.Add throws on a Nothing key, on a key already present
    ''' or on a key that cannot be compared with those held, and in each case the error is shown and
    ''' mObj is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLKhachHang1, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read; it only selects this overload. The key is mObj.ID, so a
    ''' second record with the same ID is rejected with a message. A later one-argument Add then
    ''' continues from the highest ID plus one.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLKhachHang1, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------
    Public Function LoadAll() As Boolean
        ' Runs TableName_Load_All on DBWork and adds one record per returned row. It returns True
        ' only when every row was built and added. If it fails midway, the rows handled so far
        ' stay in the collection and the result is False.
        Dim cmd As New SqlClient.SqlCommand
        Dim Reader As SqlDataReader
        Dim DataRow As Object
        Dim al As ArrayList
        Dim mObj As BLKhachHang1
        Dim Values() As Object
        Try
            ' With the default table this runs the procedure "DMUC_CHKhachHang_Load_All".
            cmd.CommandText = TableName + "_Load_All"
            ' DBWork must already be open, because ExecuteReader on a closed SqlConnection throws,
            ' and that error ends up in the message box.
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            al = New ArrayList
            ' Every row is buffered before any record is built. The linked Load calls further down
            ' use the same connection, and a SqlConnection without multiple active result sets
            ' allows only one open reader at a time.
            While Reader.Read
                ' ReDim makes a new array for each row, so every entry in al keeps its own values.
                ' Reusing one array would leave al holding the same array many times, all showing
                ' the last row.
                ReDim Values(Reader.FieldCount - 1)
                Reader.GetValues(Values)
                al.Add(Values)
                Values = Nothing
            End While
            ' The reader is closed here, before the first linked Load runs on DBWork.
            Reader.Close()
            ' DataRow is an Object holding one buffered Object() array, so DataRow(n) is a
            ' late-bound read of column n.
            For Each DataRow In al
                mObj = New BLKhachHang1
                mObj.DBWork = DBWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                ' ReportFileName is copied only when it has been set.
                If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
                ' ID
                mObj.ID = IIf(Not IsDBNull(DataRow(0)), DataRow(0), 0)
                ' GeoCode
                mObj.GeoCode = IIf(Not IsDBNull(DataRow(1)), DataRow(1), 0)
                ' Columns are read by position, so the procedure must return at least 24 columns
                ' in this order: ID, GeoCode, Ma, Ten, DiaChi ID, DiaChiText and so on up to TGTN
                ' at index 23. Fewer columns raise an index error that stops the whole load.
                mObj.Ma = IIf(Not IsDBNull(DataRow(2)), DataRow(2), "")
                ' A null text column becomes "", a null numeric or ID column becomes 0, and a null
                ' TGTN becomes Nothing. IIf evaluates both branches, but reading DataRow(n) when
                ' it holds DBNull does no harm.
                mObj.Ten = IIf(Not IsDBNull(DataRow(3)), DataRow(3), "")
                ' DiaChi
                mObj.DiaChi.ID = IIf(Not IsDBNull(DataRow(4)), DataRow(4), 0)
                ' DiaChiText
                mObj.DiaChiText = IIf(Not IsDBNull(DataRow(5)), DataRow(5), "")
                ' GiamDoc
                mObj.GiamDoc = IIf(Not IsDBNull(DataRow(6)), DataRow(6), "")
                ' DienThoai
                mObj.DienThoai = IIf(Not IsDBNull(DataRow(7)), DataRow(7), "")
                ' Fax
                mObj.Fax = IIf(Not IsDBNull(DataRow(8)), DataRow(8), "")
                ' TaiKhoan
                mObj.TaiKhoan = IIf(Not IsDBNull(DataRow(9)), DataRow(9), "")
                ' MaSoThue
                mObj.MaSoThue = IIf(Not IsDBNull(DataRow(10)), DataRow(10), "")
                ' KeToanTruong
                mObj.KeToanTruong = IIf(Not IsDBNull(DataRow(11)), DataRow(11), "")
                ' NguoiGiaoDich
                mObj.NguoiGiaoDich = IIf(Not IsDBNull(DataRow(12)), DataRow(12), "")
                ' WebSite
                mObj.WebSite = IIf(Not IsDBNull(DataRow(13)), DataRow(13), "")
                ' Email
                mObj.Email = IIf(Not IsDBNull(DataRow(14)), DataRow(14), "")
                ' GhiChu
                mObj.GhiChu = IIf(Not IsDBNull(DataRow(15)), DataRow(15), "")
                ' Store1
                mObj.Store1 = IIf(Not IsDBNull(DataRow(16)), DataRow(16), "")
                ' Store2
                mObj.Store2 = IIf(Not IsDBNull(DataRow(17)), DataRow(17), "")
                ' Store3
                mObj.Store3 = IIf(Not IsDBNull(DataRow(18)), DataRow(18), 0)
                ' Store4
                mObj.Store4 = IIf(Not IsDBNull(DataRow(19)), DataRow(19), 0)
                ' FlagType
                mObj.FlagType.ID = IIf(Not IsDBNull(DataRow(20)), DataRow(20), 0)
                ' NguoiDung
                mObj.NguoiDung.ID = IIf(Not IsDBNull(DataRow(21)), DataRow(21), 0)
                ' CapDo
                mObj.CapDo = IIf(Not IsDBNull(DataRow(22)), DataRow(22), 0)
                ' TGTN
                mObj.TGTN = IIf(Not IsDBNull(DataRow(23)), DataRow(23), Nothing)
                ' Each linked object gets the connection and IO method before its Load runs. Its
                ' ID was already set from column 4, 20 or 21 above. Every row costs three more
                ' database calls, so 50 rows mean 1 + 150 round trips.
                mObj.DiaChi.DBWork = DBWork
                mObj.DiaChi.DataIOMethod = DataIOMethod
                If Not TableNameDiaChi Is Nothing Then mObj.DiaChi.TableName = TableNameDiaChi
                mObj.DiaChi.Load()
                mObj.FlagType.DBWork = DBWork
                mObj.FlagType.DataIOMethod = DataIOMethod
                If Not TableNameFlagType Is Nothing Then mObj.FlagType.TableName = TableNameFlagType
                mObj.FlagType.Load()
                mObj.NguoiDung.DBWork = DBWork
                mObj.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
                mObj.NguoiDung.Load()
                ' The one-argument Add gives keys in row order. Loading again appends after the
                ' highest key: with keys 0 to 9 held, the next load starts at 10.
                Add(mObj)
                mObj = Nothing
            Next DataRow
            ' This is reached only after the last row. An exception leaves the result at False,
            ' the Boolean default.
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        ' The OleDb twin of LoadAll. The value of IsAccess is never read; the overload only
        ' selects ACCWork as the connection and Load(True) for the linked objects. The procedure
        ' name and the 24-column order are the same.
        Dim cmd As New OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader
        Dim DataRow As Object
        Dim al As ArrayList
        Dim mObj As BLKhachHang1
        Dim Values() As Object
        Try
            cmd.CommandText = TableName + "_Load_All"
            cmd.Connection = ACCWork
            cmd.CommandType = CommandType.StoredProcedure
            ' ACCWork must be open before ExecuteReader, or the load fails with a message and
            ' returns False.
            Reader = cmd.ExecuteReader
            al = New ArrayList
            While Reader.Read
                ReDim Values(Reader.FieldCount - 1)
                Reader.GetValues(Values)
                al.Add(Values)
                Values = Nothing
            End While
            ' As on the SQL side, the reader is closed before the linked objects read through
            ' ACCWork.
            Reader.Close()
            For Each DataRow In al
                mObj = New BLKhachHang1
                mObj.ACCWork = ACCWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
                ' ID
                mObj.ID = IIf(Not IsDBNull(DataRow(0)), DataRow(0), 0)
                ' GeoCode
                mObj.GeoCode = IIf(Not IsDBNull(DataRow(1)), DataRow(1), 0)
                mObj.Ma = IIf(Not IsDBNull(DataRow(2)), DataRow(2), "")
                mObj.Ten = IIf(Not IsDBNull(DataRow(3)), DataRow(3), "")
                ' DiaChi
                mObj.DiaChi.ID = IIf(Not IsDBNull(DataRow(4)), DataRow(4), 0)
                ' DiaChiText
                mObj.DiaChiText = IIf(Not IsDBNull(DataRow(5)), DataRow(5), "")
                ' GiamDoc
                mObj.GiamDoc = IIf(Not IsDBNull(DataRow(6)), DataRow(6), "")
                ' DienThoai
                mObj.DienThoai = IIf(Not IsDBNull(DataRow(7)), DataRow(7), "")
                ' Fax
                mObj.Fax = IIf(Not IsDBNull(DataRow(8)), DataRow(8), "")
                ' TaiKhoan
                mObj.TaiKhoan = IIf(Not IsDBNull(DataRow(9)), DataRow(9), "")
                ' MaSoThue
                mObj.MaSoThue = IIf(Not IsDBNull(DataRow(10)), DataRow(10), "")
                ' KeToanTruong
                mObj.KeToanTruong = IIf(Not IsDBNull(DataRow(11)), DataRow(11), "")
                ' NguoiGiaoDich
                mObj.NguoiGiaoDich = IIf(Not IsDBNull(DataRow(12)), DataRow(12), "")
                ' WebSite
                mObj.WebSite = IIf(Not IsDBNull(DataRow(13)), DataRow(13), "")
                ' Email
                mObj.Email = IIf(Not IsDBNull(DataRow(14)), DataRow(14), "")
                ' GhiChu
                mObj.GhiChu = IIf(Not IsDBNull(DataRow(15)), DataRow(15), "")
                ' Store1
                mObj.Store1 = IIf(Not IsDBNull(DataRow(16)), DataRow(16), "")
                ' Store2
                mObj.Store2 = IIf(Not IsDBNull(DataRow(17)), DataRow(17), "")
                ' Store3
                mObj.Store3 = IIf(Not IsDBNull(DataRow(18)), DataRow(18), 0)
                ' Store4
                mObj.Store4 = IIf(Not IsDBNull(DataRow(19)), DataRow(19), 0)
                ' FlagType
                mObj.FlagType.ID = IIf(Not IsDBNull(DataRow(20)), DataRow(20), 0)
                ' NguoiDung
                mObj.NguoiDung.ID = IIf(Not IsDBNull(DataRow(21)), DataRow(21), 0)
                ' CapDo
                mObj.CapDo = IIf(Not IsDBNull(DataRow(22)), DataRow(22), 0)
                ' TGTN
                mObj.TGTN = IIf(Not IsDBNull(DataRow(23)), DataRow(23), Nothing)
                ' The linked objects get ACCWork instead of DBWork and load through their
                ' Load(True) overload. This matches the connection this collection reads from.
                mObj.DiaChi.ACCWork = ACCWork
                mObj.DiaChi.DataIOMethod = DataIOMethod
                If Not TableNameDiaChi Is Nothing Then mObj.DiaChi.TableName = TableNameDiaChi
                mObj.DiaChi.Load(True)
                mObj.FlagType.ACCWork = ACCWork
                mObj.FlagType.DataIOMethod = DataIOMethod
                If Not TableNameFlagType Is Nothing Then mObj.FlagType.TableName = TableNameFlagType
                mObj.FlagType.Load(True)
                mObj.NguoiDung.ACCWork = ACCWork
                mObj.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
                mObj.NguoiDung.Load(True)
                Add(mObj)
                mObj = Nothing
            Next DataRow
            ' True only after every buffered row was built and added.
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Function LoadByMa(ByRef Ma As String) As Boolean
        ' Like LoadAll, but it runs TableName_Load_ByMa with Ma as the only parameter. Which rows
        ' match is decided inside the procedure. Matching rows are appended to any records already
        ' held.
        Dim cmd As New SqlClient.SqlCommand
        Dim Reader As SqlDataReader
        Dim DataRow As Object
        Dim al As ArrayList
        Dim mObj As BLKhachHang1
        Dim Values() As Object
        Try
            cmd.CommandText = TableName + "_Load_ByMa"
            cmd.Connection = DBWork
            ' The procedure must declare a parameter named @mvarMa, because SqlClient binds stored
            ' procedure parameters by name.
            cmd.Parameters.Add("@mvarMa", Ma)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            al = New ArrayList
            While Reader.Read
                ReDim Values(Reader.FieldCount - 1)
                Reader.GetValues(Values)
                al.Add(Values)
                Values = Nothing
            End While
            ' The reader is closed before the linked loads, for the same one-reader reason as in
            ' LoadAll.
            Reader.Close()
            For Each DataRow In al
                mObj = New BLKhachHang1
                mObj.DBWork = DBWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
                ' ID
                mObj.ID = IIf(Not IsDBNull(DataRow(0)), DataRow(0), 0)
                ' GeoCode
                mObj.GeoCode = IIf(Not IsDBNull(DataRow(1)), DataRow(1), 0)
                ' Same fixed column order as LoadAll, so all three procedures must return rows of
                ' the same shape.
                mObj.Ma = IIf(Not IsDBNull(DataRow(2)), DataRow(2), "")
                mObj.Ten = IIf(Not IsDBNull(DataRow(3)), DataRow(3), "")
                ' DiaChi
                mObj.DiaChi.ID = IIf(Not IsDBNull(DataRow(4)), DataRow(4), 0)
                ' DiaChiText
                mObj.DiaChiText = IIf(Not IsDBNull(DataRow(5)), DataRow(5), "")
                ' GiamDoc
                mObj.GiamDoc = IIf(Not IsDBNull(DataRow(6)), DataRow(6), "")
                ' DienThoai
                mObj.DienThoai = IIf(Not IsDBNull(DataRow(7)), DataRow(7), "")
                ' Fax
                mObj.Fax = IIf(Not IsDBNull(DataRow(8)), DataRow(8), "")
                ' TaiKhoan
                mObj.TaiKhoan = IIf(Not IsDBNull(DataRow(9)), DataRow(9), "")
                ' MaSoThue
                mObj.MaSoThue = IIf(Not IsDBNull(DataRow(10)), DataRow(10), "")
                ' KeToanTruong
                mObj.KeToanTruong = IIf(Not IsDBNull(DataRow(11)), DataRow(11), "")
                ' NguoiGiaoDich
                mObj.NguoiGiaoDich = IIf(Not IsDBNull(DataRow(12)), DataRow(12), "")
                ' WebSite
                mObj.WebSite = IIf(Not IsDBNull(DataRow(13)), DataRow(13), "")
                ' Email
                mObj.Email = IIf(Not IsDBNull(DataRow(14)), DataRow(14), "")
                ' GhiChu
                mObj.GhiChu = IIf(Not IsDBNull(DataRow(15)), DataRow(15), "")
                ' Store1
                mObj.Store1 = IIf(Not IsDBNull(DataRow(16)), DataRow(16), "")
                ' Store2
                mObj.Store2 = IIf(Not IsDBNull(DataRow(17)), DataRow(17), "")
                ' Store3
                mObj.Store3 = IIf(Not IsDBNull(DataRow(18)), DataRow(18), 0)
                ' Store4
                mObj.Store4 = IIf(Not IsDBNull(DataRow(19)), DataRow(19), 0)
                ' FlagType
                mObj.FlagType.ID = IIf(Not IsDBNull(DataRow(20)), DataRow(20), 0)
                ' NguoiDung
                mObj.NguoiDung.ID = IIf(Not IsDBNull(DataRow(21)), DataRow(21), 0)
                ' CapDo
                mObj.CapDo = IIf(Not IsDBNull(DataRow(22)), DataRow(22), 0)
                ' TGTN
                mObj.TGTN = IIf(Not IsDBNull(DataRow(23)), DataRow(23), Nothing)
                ' Each linked object is set up and loaded once for every matching row, as in
                ' LoadAll.
                mObj.DiaChi.DBWork = DBWork
                mObj.DiaChi.DataIOMethod = DataIOMethod
                If Not TableNameDiaChi Is Nothing Then mObj.DiaChi.TableName = TableNameDiaChi
                mObj.DiaChi.Load()
                mObj.FlagType.DBWork = DBWork
                mObj.FlagType.DataIOMethod = DataIOMethod
                If Not TableNameFlagType Is Nothing Then mObj.FlagType.TableName = TableNameFlagType
                mObj.FlagType.Load()
                mObj.NguoiDung.DBWork = DBWork
                mObj.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
                mObj.NguoiDung.Load()
                Add(mObj)
                mObj = Nothing
            Next DataRow
            ' True only after the last matching row. An empty result also gives True and adds
            ' nothing.
            LoadByMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The OleDb form of LoadByMa. The value of IsAccess is never read, and ACCWork and Load(True)
    ''' are used.
    ''' </summary>
    Public Function LoadByMa(ByRef Ma As String, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader
        Dim DataRow As Object
        Dim al As ArrayList
        Dim mObj As BLKhachHang1
        Dim Values() As Object
        Try
            cmd.CommandText = TableName + "_Load_ByMa"
            cmd.Connection = ACCWork
            ' OleDb passes command parameters by position, not by name, so the only thing that
            ' counts here is that Ma is the first and only parameter.
            cmd.Parameters.Add("@mvarMa", Ma)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            al = New ArrayList
            While Reader.Read
                ReDim Values(Reader.FieldCount - 1)
                Reader.GetValues(Values)
                al.Add(Values)
                Values = Nothing
            End While
            ' The reader is closed before the linked loads on ACCWork.
            Reader.Close()
            For Each DataRow In al
                mObj = New BLKhachHang1
                mObj.ACCWork = ACCWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
                ' ID
                mObj.ID = IIf(Not IsDBNull(DataRow(0)), DataRow(0), 0)
                ' GeoCode
                mObj.GeoCode = IIf(Not IsDBNull(DataRow(1)), DataRow(1), 0)
                ' Same 24-column order and the same null defaults as the SQL loaders.
                mObj.Ma = IIf(Not IsDBNull(DataRow(2)), DataRow(2), "")
                mObj.Ten = IIf(Not IsDBNull(DataRow(3)), DataRow(3), "")
                ' DiaChi
                mObj.DiaChi.ID = IIf(Not IsDBNull(DataRow(4)), DataRow(4), 0)
                ' DiaChiText
                mObj.DiaChiText = IIf(Not IsDBNull(DataRow(5)), DataRow(5), "")
                ' GiamDoc
                mObj.GiamDoc = IIf(Not IsDBNull(DataRow(6)), DataRow(6), "")
                ' DienThoai
                mObj.DienThoai = IIf(Not IsDBNull(DataRow(7)), DataRow(7), "")
                ' Fax
                mObj.Fax = IIf(Not IsDBNull(DataRow(8)), DataRow(8), "")
                ' TaiKhoan
                mObj.TaiKhoan = IIf(Not IsDBNull(DataRow(9)), DataRow(9), "")
                ' MaSoThue
                mObj.MaSoThue = IIf(Not IsDBNull(DataRow(10)), DataRow(10), "")
                ' KeToanTruong
                mObj.KeToanTruong = IIf(Not IsDBNull(DataRow(11)), DataRow(11), "")
                ' NguoiGiaoDich
                mObj.NguoiGiaoDich = IIf(Not IsDBNull(DataRow(12)), DataRow(12), "")
                ' WebSite
                mObj.WebSite = IIf(Not IsDBNull(DataRow(13)), DataRow(13), "")
                ' Email
                mObj.Email = IIf(Not IsDBNull(DataRow(14)), DataRow(14), "")
                ' GhiChu
                mObj.GhiChu = IIf(Not IsDBNull(DataRow(15)), DataRow(15), "")
                ' Store1
                mObj.Store1 = IIf(Not IsDBNull(DataRow(16)), DataRow(16), "")
                ' Store2
                mObj.Store2 = IIf(Not IsDBNull(DataRow(17)), DataRow(17), "")
                ' Store3
                mObj.Store3 = IIf(Not IsDBNull(DataRow(18)), DataRow(18), 0)
                ' Store4
                mObj.Store4 = IIf(Not IsDBNull(DataRow(19)), DataRow(19), 0)
                ' FlagType
                mObj.FlagType.ID = IIf(Not IsDBNull(DataRow(20)), DataRow(20), 0)
                ' NguoiDung
                mObj.NguoiDung.ID = IIf(Not IsDBNull(DataRow(21)), DataRow(21), 0)
                ' CapDo
                mObj.CapDo = IIf(Not IsDBNull(DataRow(22)), DataRow(22), 0)
                ' TGTN
                mObj.TGTN = IIf(Not IsDBNull(DataRow(23)), DataRow(23), Nothing)
                ' Linked objects use ACCWork and Load(True), matching this overload's connection.
                mObj.DiaChi.ACCWork = ACCWork
                mObj.DiaChi.DataIOMethod = DataIOMethod
                If Not TableNameDiaChi Is Nothing Then mObj.DiaChi.TableName = TableNameDiaChi
                mObj.DiaChi.Load(True)
                mObj.FlagType.ACCWork = ACCWork
                mObj.FlagType.DataIOMethod = DataIOMethod
                If Not TableNameFlagType Is Nothing Then mObj.FlagType.TableName = TableNameFlagType
                mObj.FlagType.Load(True)
                mObj.NguoiDung.ACCWork = ACCWork
                mObj.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
                mObj.NguoiDung.Load(True)
                Add(mObj)
                mObj = Nothing
            Next DataRow
            ' True only when every row was added.
            LoadByMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Function LoadLikeMa(ByRef Ma As String) As Boolean
        ' Like LoadByMa, but it runs TableName_Load_LikeMa. The same Ma value is passed as
        ' @mvarMa, and how it is matched is left to the procedure.
        Dim cmd As New SqlClient.SqlCommand
        Dim Reader As SqlDataReader
        Dim DataRow As Object
        Dim al As ArrayList
        Dim mObj As BLKhachHang1
        Dim Values() As Object
        Try
            cmd.CommandText = TableName + "_Load_LikeMa"
            cmd.Connection = DBWork
            cmd.Parameters.Add("@mvarMa", Ma)
            cmd.CommandType = CommandType.StoredProcedure
            ' Any error from here on is caught below, so a missing procedure shows a message and
            ' returns False.
            Reader = cmd.ExecuteReader
            al = New ArrayList
            While Reader.Read
                ReDim Values(Reader.FieldCount - 1)
                Reader.GetValues(Values)
                al.Add(Values)
                Values = Nothing
            End While
            ' The reader is closed before the linked objects read on DBWork.
            Reader.Close()
            For Each DataRow In al
                mObj = New BLKhachHang1
                mObj.DBWork = DBWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
                ' ID
                mObj.ID = IIf(Not IsDBNull(DataRow(0)), DataRow(0), 0)
                ' GeoCode
                mObj.GeoCode = IIf(Not IsDBNull(DataRow(1)), DataRow(1), 0)
                ' Columns are read by the same fixed positions as in the other loaders.
                mObj.Ma = IIf(Not IsDBNull(DataRow(2)), DataRow(2), "")
                mObj.Ten = IIf(Not IsDBNull(DataRow(3)), DataRow(3), "")
                ' DiaChi
                mObj.DiaChi.ID = IIf(Not IsDBNull(DataRow(4)), DataRow(4), 0)
                ' DiaChiText
                mObj.DiaChiText = IIf(Not IsDBNull(DataRow(5)), DataRow(5), "")
                ' GiamDoc
                mObj.GiamDoc = IIf(Not IsDBNull(DataRow(6)), DataRow(6), "")
                ' DienThoai
                mObj.DienThoai = IIf(Not IsDBNull(DataRow(7)), DataRow(7), "")
                ' Fax
                mObj.Fax = IIf(Not IsDBNull(DataRow(8)), DataRow(8), "")
                ' TaiKhoan
                mObj.TaiKhoan = IIf(Not IsDBNull(DataRow(9)), DataRow(9), "")
                ' MaSoThue
                mObj.MaSoThue = IIf(Not IsDBNull(DataRow(10)), DataRow(10), "")
                ' KeToanTruong
                mObj.KeToanTruong = IIf(Not IsDBNull(DataRow(11)), DataRow(11), "")
                ' NguoiGiaoDich
                mObj.NguoiGiaoDich = IIf(Not IsDBNull(DataRow(12)), DataRow(12), "")
                ' WebSite
                mObj.WebSite = IIf(Not IsDBNull(DataRow(13)), DataRow(13), "")
                ' Email
                mObj.Email = IIf(Not IsDBNull(DataRow(14)), DataRow(14), "")
                ' GhiChu
                mObj.GhiChu = IIf(Not IsDBNull(DataRow(15)), DataRow(15), "")
                ' Store1
                mObj.Store1 = IIf(Not IsDBNull(DataRow(16)), DataRow(16), "")
                ' Store2
                mObj.Store2 = IIf(Not IsDBNull(DataRow(17)), DataRow(17), "")
                ' Store3
                mObj.Store3 = IIf(Not IsDBNull(DataRow(18)), DataRow(18), 0)
                ' Store4
                mObj.Store4 = IIf(Not IsDBNull(DataRow(19)), DataRow(19), 0)
                ' FlagType
                mObj.FlagType.ID = IIf(Not IsDBNull(DataRow(20)), DataRow(20), 0)
                ' NguoiDung
                mObj.NguoiDung.ID = IIf(Not IsDBNull(DataRow(21)), DataRow(21), 0)
                ' CapDo
                mObj.CapDo = IIf(Not IsDBNull(DataRow(22)), DataRow(22), 0)
                ' TGTN
                mObj.TGTN = IIf(Not IsDBNull(DataRow(23)), DataRow(23), Nothing)
                ' Three more database calls per matching row, one for each linked object.
                mObj.DiaChi.DBWork = DBWork
                mObj.DiaChi.DataIOMethod = DataIOMethod
                If Not TableNameDiaChi Is Nothing Then mObj.DiaChi.TableName = TableNameDiaChi
                mObj.DiaChi.Load()
                mObj.FlagType.DBWork = DBWork
                mObj.FlagType.DataIOMethod = DataIOMethod
                If Not TableNameFlagType Is Nothing Then mObj.FlagType.TableName = TableNameFlagType
                mObj.FlagType.Load()
                mObj.NguoiDung.DBWork = DBWork
                mObj.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
                mObj.NguoiDung.Load()
                Add(mObj)
                mObj = Nothing
            Next DataRow
            ' True only after every row. Earlier rows stay added if a later one fails.
            LoadLikeMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The OleDb form of LoadLikeMa. The value of IsAccess is never read, and it reads from ACCWork
    ''' and loads linked objects with Load(True).
    ''' </summary>
    Public Function LoadLikeMa(ByRef Ma As String, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader
        Dim DataRow As Object
        Dim al As ArrayList
        Dim mObj As BLKhachHang1
        Dim Values() As Object
        Try
            cmd.CommandText = TableName + "_Load_LikeMa"
            cmd.Connection = ACCWork
            ' The parameter is positional under OleDb, so Ma must be the procedure's single
            ' parameter.
            cmd.Parameters.Add("@mvarMa", Ma)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            al = New ArrayList
            While Reader.Read
                ReDim Values(Reader.FieldCount - 1)
                Reader.GetValues(Values)
                al.Add(Values)
                Values = Nothing
            End While
            ' The reader is closed before the linked loads.
            Reader.Close()
            For Each DataRow In al
                mObj = New BLKhachHang1
                mObj.ACCWork = ACCWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
                ' ID
                mObj.ID = IIf(Not IsDBNull(DataRow(0)), DataRow(0), 0)
                ' GeoCode
                mObj.GeoCode = IIf(Not IsDBNull(DataRow(1)), DataRow(1), 0)
                ' The same column layout as every other loader.
                mObj.Ma = IIf(Not IsDBNull(DataRow(2)), DataRow(2), "")
                mObj.Ten = IIf(Not IsDBNull(DataRow(3)), DataRow(3), "")
                ' DiaChi
                mObj.DiaChi.ID = IIf(Not IsDBNull(DataRow(4)), DataRow(4), 0)
                ' DiaChiText
                mObj.DiaChiText = IIf(Not IsDBNull(DataRow(5)), DataRow(5), "")
                ' GiamDoc
                mObj.GiamDoc = IIf(Not IsDBNull(DataRow(6)), DataRow(6), "")
                ' DienThoai
                mObj.DienThoai = IIf(Not IsDBNull(DataRow(7)), DataRow(7), "")
                ' Fax
                mObj.Fax = IIf(Not IsDBNull(DataRow(8)), DataRow(8), "")
                ' TaiKhoan
                mObj.TaiKhoan = IIf(Not IsDBNull(DataRow(9)), DataRow(9), "")
                ' MaSoThue
                mObj.MaSoThue = IIf(Not IsDBNull(DataRow(10)), DataRow(10), "")
                ' KeToanTruong
                mObj.KeToanTruong = IIf(Not IsDBNull(DataRow(11)), DataRow(11), "")
                ' NguoiGiaoDich
                mObj.NguoiGiaoDich = IIf(Not IsDBNull(DataRow(12)), DataRow(12), "")
                ' WebSite
                mObj.WebSite = IIf(Not IsDBNull(DataRow(13)), DataRow(13), "")
                ' Email
                mObj.Email = IIf(Not IsDBNull(DataRow(14)), DataRow(14), "")
                ' GhiChu
                mObj.GhiChu = IIf(Not IsDBNull(DataRow(15)), DataRow(15), "")
                ' Store1
                mObj.Store1 = IIf(Not IsDBNull(DataRow(16)), DataRow(16), "")
                ' Store2
                mObj.Store2 = IIf(Not IsDBNull(DataRow(17)), DataRow(17), "")
                ' Store3
                mObj.Store3 = IIf(Not IsDBNull(DataRow(18)), DataRow(18), 0)
                ' Store4
                mObj.Store4 = IIf(Not IsDBNull(DataRow(19)), DataRow(19), 0)
                ' FlagType
                mObj.FlagType.ID = IIf(Not IsDBNull(DataRow(20)), DataRow(20), 0)
                ' NguoiDung
                mObj.NguoiDung.ID = IIf(Not IsDBNull(DataRow(21)), DataRow(21), 0)
                ' CapDo
                mObj.CapDo = IIf(Not IsDBNull(DataRow(22)), DataRow(22), 0)
                ' TGTN
                mObj.TGTN = IIf(Not IsDBNull(DataRow(23)), DataRow(23), Nothing)
                ' Linked objects follow the OleDb path with ACCWork.
                mObj.DiaChi.ACCWork = ACCWork
                mObj.DiaChi.DataIOMethod = DataIOMethod
                If Not TableNameDiaChi Is Nothing Then mObj.DiaChi.TableName = TableNameDiaChi
                mObj.DiaChi.Load(True)
                mObj.FlagType.ACCWork = ACCWork
                mObj.FlagType.DataIOMethod = DataIOMethod
                If Not TableNameFlagType Is Nothing Then mObj.FlagType.TableName = TableNameFlagType
                mObj.FlagType.Load(True)
                mObj.NguoiDung.ACCWork = ACCWork
                mObj.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
                mObj.NguoiDung.Load(True)
                Add(mObj)
                mObj = Nothing
            Next DataRow
            ' True only after the last row was added.
            LoadLikeMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Overrides Function Delete() As Boolean
        ' Deletes every record in key order through the call that matches its own DataIOMethod,
        ' then empties the collection. A record whose DataIOMethod is neither value is not
        ' deleted, but RemoveAll still takes it out of the list.
        Dim mObj As BLKhachHang1
        Try
            ' Records are not removed inside this loop, because changing a SortedList while it is
            ' being enumerated throws.
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHDataSet Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHDataReader Then
                    mObj.Delete()
                End If
            Next mObj
            ' This is reached only if no Delete threw. On an error every record stays in the
            ' collection, including those already deleted from storage, and the result is False.
            RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Overrides Function Save() As Boolean
        ' Saves every record in key order through the call that matches its DataIOMethod. A record
        ' with any other method is skipped. Records stay in the collection.
        Dim mObj As BLKhachHang1
        Try
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHDataSet Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHDataReader Then
                    mObj.Save()
                End If
            Next mObj
            ' The first exception stops the loop, so records after the failing one are not saved,
            ' and the result stays False.
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Default Public Overloads ReadOnly Property Item(ByVal vntIndexKey As Object) As BLKhachHang1
        Get
            'used when referencing an element in the collection
            Try
                ' Looks the argument up as a key. For a key not present, SortedList returns
                ' Nothing instead of throwing. Only a Nothing key, or one that cannot be compared
                ' with the held keys, reaches the catch.
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' An Integer argument picks this overload over the Object one.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nPos As Integer) As BLKhachHang1
        Get
            Try
                ' nPos is also used as a key, not as a position. With keys 0, 1 and 2 from the
                ' one-argument Add, removing key 1 makes Item(1) return Nothing, while Item(2)
                ' still returns the record now in second place.
                Item = mCol.Item(nPos)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    '-------------------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer
        Get
            ' This is the count held in memory, not the number of rows in the table.
            Count = mCol.Count
        End Get
    End Property

    '-------------------------------------------------------------------------------------
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Yields the records in key order. Adding or removing records while a For Each over this
        ' collection runs makes the enumerator throw.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    '-------------------------------------------------------------------------------------
    Public Sub Remove(ByRef mObj As BLKhachHang1)
        ' This removes the entry that holds mObj, whatever its key. Nothing happens when mObj is
        ' not in the collection.
        Dim nPos As Integer = mCol.IndexOfValue(mObj)
        ' IndexOfValue returns the first entry equal to mObj. If the same object was added under
        ' two keys, one call removes only one entry.
        If nPos >= 0 Then mCol.RemoveAt(nPos)
    End Sub

    '-------------------------------------------------------------------------------------
    Public Sub Remove(ByRef Key As Object)
        'used when removing an element from the collection
        Try
            ' SortedList.Remove does nothing for a key not present, so only a Nothing key or one
            ' that cannot be compared reaches the message box. Nothing is deleted from storage.
            mCol.Remove((Key))
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------
    Public Sub New()
        ' The base constructor runs first, then the table name is set. The load procedure names
        ' are built from this name.
        MyBase.New()
        ' With this name, LoadAll runs "DMUC_CHKhachHang_Load_All".
        TableName = "DMUC_CHKhachHang"
    End Sub
    ''' <summary>
    ''' TableName ends up as Table. The default set on the next line is replaced straight away.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DMUC_CHKhachHang"
        ' This value also goes to each loaded record and to the new record that InputData creates.
        TableName = Table
    End Sub
#Region "Overrided Method"

    '----------------------------------------------------------------------------------
    Public Function InputData(ByRef mColPhanLoai As BLColIndex, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        ' Tao Form
        Dim frmKhachHang As New frmKhachHang1
        ' Opens frmKhachHang1 modally to enter a new record. The form gets this collection as Col,
        ' a new BLKhachHang1 with the same TableName, and mColPhanLoai as its FlagType choices. It
        ' returns True only when the dialog closes with OK.
        Try
            With frmKhachHang
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BLKhachHang1(TableName)
                .ColFlagType = mColPhanLoai
                ' The record is bound to the form's controls before PrepareControls and ShowObject
                ' run. Both of those then work on a record that already knows its controls.
                .mObject.SetControlToObject(frmKhachHang)
                ' The caption is replaced only when frmCaption is not blank after Trim. With the
                ' default, the form keeps its own text.
                If Trim(frmCaption) <> "" Then .Text = frmCaption

                .PrepareControls()
                .mObject.ShowObject()
                ' ShowDialog blocks until the form closes. Whatever the form does with Col and
                ' mObject happens during this call.
                .ShowDialog()
                ' The form's InputData flag is set again from the dialog result, so a Cancel or a
                ' closed window gives False.
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If
            End With
            ' The result is read from the form before Dispose, because the form is of no further
            ' use after it.
            InputData = frmKhachHang.InputData
            frmKhachHang.Dispose()
            frmKhachHang = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Any error while building or showing the form gives False after the message.
            InputData = False
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim mObj As BLKhachHang1
        ' Removes any custom comparer from the list before the rows are added.
        If Lv Is Nothing = False Then Lv.ListViewItemSorter = Nothing
        ' With AddItem set, the "<Thêm mới...>" row is added before any record, so it comes first
        ' in the list's own order.
        If AddItem Then
            Dim lvItem As ListViewItem
            Dim i As Integer

            lvItem = New ListViewItem
            lvItem.Text = "<Thêm mới...>"

            ' Gan SourceData mac nhien cho items
            lvItem.Tag = "BNH_ADDNEW"
            Lv.Items.Add(lvItem)

            ' The item already has one subitem for its Text. This loop adds one blank subitem per
            ' column, so with 5 columns the row ends with 6 subitems.
            For i = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")
            Next i
            ' A new Font is built from the item's current font with Bold added, so only the style
            ' changes.
            lvItem.Font = New Font(lvItem.Font, lvItem.Font.Style Or FontStyle.Bold)

        End If
        ' Each record adds itself through its own ShowToListView, in key order. This method does
        ' not clear the list first.
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next mObj
        ' This always returns True. There is no Try block here, so an exception goes to the
        ' caller.
        ShowToListView = True
    End Function

    '-------------------------------------------------------------------------------------
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mObj As BLKhachHang1
        Try
            ' The combo box is cleared first, so it ends up holding only this collection's
            ' records, in key order.
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                ' The record object itself becomes the combo item, and the combo box shows
                ' whatever that record's ToString returns.
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next mObj
            ShowToComboBox = True
        Catch ex As Exception
            ' Unlike most handlers here, this one shows ex.ToString, which includes the stack
            ' trace.
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Sub RemoveAll()
        ' Empties the list in memory only; nothing is deleted from storage. The next one-argument
        ' Add starts again at key 0.
        mCol.Clear()
    End Sub

    '-------------------------------------------------------------------------------------
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' Unlike Save(), this passes IsAccess to every record's Save, whatever its DataIOMethod.
        ' It walks the records through this collection's own enumerator, in key order.
        Dim mObj As BLKhachHang1
        Try
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next mObj
            ' Reached only when no record's Save threw. The first failure stops the loop, and the
            ' result is False.
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        ' Deletes each record from storage and then removes it from the collection, in key order.
        Dim mObj As BLKhachHang1
        Try
            ' A copy of the values is walked, because Remove changes the collection.
            For Each mObj In New ArrayList(mCol.Values)
                ' Delete runs before Remove. If one record's Delete throws, that record and every
                ' later one stay in the collection, while those before it are already gone from
                ' both storage and the list.
                mObj.Delete(IsAccess)
                Remove(mObj)
            Next mObj
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
