' Gives forms one object that carries the open SqlConnection and routes loads, saves and combo-box
' fills to the per-table modules. SqlConnect must be set before any loading or saving method runs,
' since each one passes the stored connection on unchanged. The loading methods return typed
' collections and fill guest children only when asked. The Show methods then put those objects
' straight into combo boxes.
Option Explicit On 

Imports System.Data.SqlClient
Friend Class clsControl
    Dim m_SqlConnect As SqlConnection
    Public Property SqlConnect() As SqlConnection
        Get
            SqlConnect = m_SqlConnect
        End Get
        Set(ByVal Value As SqlConnection)
            m_SqlConnect = Value
        End Set
    End Property
    Public Sub SaveDoans(ByRef oDoans As clsDATA_FODoans)
        If Not oDoans Is Nothing Then
            modDATA_FODoan.Save(oDoans, m_SqlConnect)
        End If
    End Sub
    Public Sub SaveKhachs(ByRef oKhachs As clsDATA_FOKhachs)

    End Sub
    ''' <summary>
    ''' Clears the combo, then adds each item of a supported collection. For the first two
    ''' collection types the box text ends as the last item's Ten, read through late binding because
    ''' this file does not turn on Option Strict. Any other type leaves the combo empty.
    ''' </summary>
    Public Sub ShowCBO(ByVal oObjectShow As Object, ByVal CBO As System.Windows.Forms.ComboBox)
        Dim obj As Object
        CBO.Items.Clear()
        Select Case True
            Case TypeOf oObjectShow Is BLData60.BLColIndex
                For Each obj In oObjectShow 'BLData60.BLColIndex
                    CBO.Items.Add(obj)
                    CBO.Text = obj.Ten
                Next
            Case TypeOf oObjectShow Is BLData60.BLColMaTenParent
                For Each obj In oObjectShow
                    CBO.Items.Add(obj)
                    CBO.Text = obj.Ten
                Next
            Case TypeOf oObjectShow Is BLFOPhong05.BFOColPhong
                For Each obj In oObjectShow
                    CBO.Items.Add(obj)
                Next
        End Select
    End Sub
    Public Sub ShowTT(ByVal oObjectShow As clsDMUC_CHDonViTienTes, ByVal CBO As System.Windows.Forms.ComboBox)
        Dim obj As clsDMUC_CHDonViTienTe
        CBO.Items.Clear()
        For Each obj In oObjectShow
            CBO.Items.Add(obj)
        Next
        obj = Nothing
    End Sub
    ''' <summary>
    ''' Sets FlagToString on each loaded price object itself before adding it, so a later call with
    ''' another style changes the flag on those same objects.
    ''' </summary>
    Public Sub ShowGP(ByVal oObjectShow As clsDMUC_CHGiaPhongs, ByVal CBO As System.Windows.Forms.ComboBox,ByVal cFlagShow as enumStyleMoney)
        Dim obj As clsDMUC_CHGiaPhong
        CBO.Items.Clear()
        For Each obj In oObjectShow
            Select Case cFlagShow
                Case enumStyleMoney.enStyleVND
                    obj.FlagToString = enumStyleMoney.enStyleVND
                    CBO.Items.Add(obj)
                Case enumStyleMoney.enStyleUSD
                    obj.FlagToString = enumStyleMoney.enStyleUSD
                    CBO.Items.Add(obj)
                Case enumStyleMoney.enStyleEURO
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Loads every group and, when asked, each group's guests by matching the guest Parent column
    ''' to the group ID, which runs one extra query per group.
    ''' </summary>
    Public Function LoadCheckIn(ByVal isLoadChildrent As Boolean) As clsDATA_FODoans
        Dim oDoans As clsDATA_FODoans
        Dim oDoan As clsDATA_FODoan
        oDoans = modDATA_FODoan.Load(m_SqlConnect)
        If isLoadChildrent Then
            For Each oDoan In oDoans
                oDoan.Childrents = modDATA_FOKhach.Load(m_SqlConnect, "Parent", oDoan.ID)
            Next
        End If
        LoadCheckIn = oDoans
    End Function
    Public Function LoadCheckOut(ByVal isLoadChildrent As Boolean) As clsDATA_FODoans
        Dim oTemp As New clsDATA_FODoan
        Dim oTmp As clsDATA_FODoans
        Dim sSql As String
        ' Keeps only groups whose Status equals the numeric value of enStyleCheckIn, that is
        ' groups still checked in; the enum value is concatenated into the SQL as a number.
        sSql = oTemp.sqlSelect & " WHERE " & oTemp.TableDATA_FODoan.TableDATA_FOKhach.szStatus & " = " & enumStyleCheckIO.enStyleCheckIn
        oTmp = modDATA_FODoan.LoadByQuery(m_SqlConnect, sSql)
        If isLoadChildrent Then
            For Each oTemp In oTmp
                oTemp.Childrents = modDATA_FOKhach.Load(m_SqlConnect, "Parent", oTemp.ID)
            Next
        End If
        LoadCheckOut = oTmp
    End Function
    ''' <summary>
    ''' Joins room numbers with commas and then trims the trailing one: rooms 101 and 205 give
    ''' "101,205," and then "101,205". An empty collection never assigns sR, so Nothing is returned.
    ''' </summary>
    Public Function SumListPhong(ByVal oKhachs As clsDATA_FOKhachs) As String
        Dim oKhach As clsDATA_FOKhach
        Dim sR As String
        For Each oKhach In oKhachs
            sR = sR & oKhach.SoPhong & ","
        Next
        If Microsoft.VisualBasic.Len(sR) > 0 Then
            sR = Microsoft.VisualBasic.Left(sR, Microsoft.VisualBasic.Len(sR) - 1)
        End If
        SumListPhong = sR
    End Function
    Public Function LoadAllGiaPhong() As clsDMUC_CHGiaPhongs
        LoadAllGiaPhong = modDMUC_CHGiaPhong.Load(m_SqlConnect)
    End Function
    Public Function LoadAllTienTe() As clsDMUC_CHDonViTienTes
        LoadAllTienTe = modDMUC_CHDonViTienTe.Load(m_SqlConnect)
    End Function
    ''' <summary>
    ''' Reads the database server's clock rather than the local one. If the query yields no reader
    ''' or no row, the minimum date constant is used instead. Only the time-of-day part is returned,
    ''' formatted by the current culture.
    ''' </summary>
    Public Function GetServerTime() As String
        Dim dT As Date
        Dim sSql As String
        Dim Rs As SqlDataReader
		sSql = "Select Getdate()"
		Rs = ExcuteQuery(sSql, m_SqlConnect)
        If Not Rs Is Nothing AndAlso Rs.Read Then
            dT = CDate(Rs.GetValue(0))
        Else
            dT = BNH_MIN_DATE
        End If
        If Not Rs Is Nothing AndAlso Not Rs.IsClosed Then Rs.Close()
        Rs = Nothing
        GetServerTime = dT.ToLongTimeString
    End Function
End Class
