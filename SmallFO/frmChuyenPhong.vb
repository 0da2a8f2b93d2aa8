' A dialog that moves a checked-in guest from one room to another. The caller sets SqlConnect, and
' optionally LoaiPhongs, before the form loads. Load fills the time box and the currency,
' room-type and price combos, but leaves the new-stay inputs disabled. Leaving the old-room box
' runs LoadKhach, which looks up the checked-in guest there and unlocks those inputs. OK calls
' SumChiPhi, which first saves a room-charge folio line for the nights already spent, then saves
' the guest under the new room, dates and prices.
Imports PublicDefine
Imports BLData60
Imports BLFOPhong
Public Class frmChuyenPhong
    Inherits System.Windows.Forms.Form

    'FOPhong
    Private oObjKhach As clsDATA_FOKhach
    ''' <summary>
    ''' oKhachs holds every guest row loaded for the old room. oObjKhach is the checked-in one
    ''' picked from them, or Nothing when there is none.
    ''' </summary>
    Private oKhachs As clsDATA_FOKhachs
    Private oControl As clsControl
    Private m_SqlConnect As SqlClient.SqlConnection
    'Catalogs
    Private m_GiaPhongs As clsDMUC_CHGiaPhongs
    Private m_LoaiTiens As clsDMUC_CHDonViTienTes
    Private m_LoaiPhongs As BLData60.BLColMaTenParent
    ''' <summary>
    ''' Created on first use in SumChiPhi and reused on later OK clicks.
    ''' </summary>
    Private oDataFolio As clsDATA_FOFolio
    Public Property LoaiPhongs() As BLData60.BLColMaTenParent
        Get
            Return m_LoaiPhongs
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            m_LoaiPhongs = Value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads, because Load copies it into oControl once; a later set
    ''' does not reach oControl.
    ''' </summary>
    Public Property SqlConnect() As SqlClient.SqlConnection
        Get
            Return m_SqlConnect
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            m_SqlConnect = Value
        End Set
    End Property
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private Sub frmChuyenPhong_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Sql Connnect
        oControl = New clsControl
        oControl.SqlConnect = m_SqlConnect
        ' These inputs stay locked until txtPhongCu_Validating finds a guest; no shown code locks
        ' them again.
        txtPhongMoi.Enabled = False
        DPKNgayRa.Enabled = False
        DPKNgayVao.Enabled = False
        CBOGia.Enabled = False
        CBOLoaiPhong.Enabled = False
        CBOLoaiTien.Enabled = False
        txtThoiGian.Enabled = False
        InitControl()
        InitCatalog()
    End Sub
    Private Sub InitControl()
        'Init Textview
        txtPhongCu.Text = "000"
        txtPhongMoi.Text = "000"
        ' Holds server time text that SumChiPhi appends to date-only strings.
        txtThoiGian.Text = oControl.GetServerTime()
    End Sub
    Private Function LoadKhach() As Boolean
        'Tim khach theo so phong
        Dim bFlag As Boolean = False
        Dim szSoPhong As String
        Dim szSQL As String
        Dim iSoPhong As Integer
        ' A guest found for an earlier room is let go, so OK moves no one if this room has none.
        oObjKhach = Nothing
        szSoPhong = Me.txtPhongCu.Text.Trim
        ' The text must parse as an integer, and its number, not the raw text, goes into the WHERE
        ' clause. For example " 012" queries room 12, and "000" queries room 0.
        If szSoPhong.Length > 0 AndAlso Integer.TryParse(szSoPhong, iSoPhong) Then
            oKhachs = New clsDATA_FOKhachs
            ' A blank instance is made only to reach sqlSelects and the column name; LoadByQuery
            ' then replaces it.
            szSQL = oKhachs.sqlSelects & " WHERE " & oKhachs.TableDATA_FOKhach.TableDATA_FOKhach.szSoPhong & "=" & iSoPhong.ToString()
            oKhachs = modDATA_FOKhach.LoadByQuery(m_SqlConnect, szSQL)
            ' Guests who have left the room are loaded too; the in-house one (Status 1) is moved.
            For Each oKhach As clsDATA_FOKhach In oKhachs
                If oKhach.Status = enumStyleCheckIO.enStyleCheckIn Then
                    oObjKhach = oKhach
                    bFlag = True
                    Exit For
                End If
            Next
        End If
        Return bFlag
    End Function
    Private Sub txtPhongCu_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPhongCu.Validating
        ' Runs when focus leaves the box. The event is never cancelled, so focus moves on even
        ' when no guest is found.
        If LoadKhach() Then
            'Ten khach
            lbaTenKhach.Text = "Tên khách : " & oObjKhach.TenKhach
            txtPhongMoi.Enabled = True
            DPKNgayRa.Enabled = True
            DPKNgayVao.Enabled = True
            CBOGia.Enabled = True
            CBOLoaiPhong.Enabled = True
            CBOLoaiTien.Enabled = True
            txtThoiGian.Enabled = True
        Else
            lbaTenKhach.Text = "Tên khách : "
        End If
    End Sub
    Private Sub txt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPhongMoi.KeyUp, txtPhongCu.KeyUp
        ' Enter moves focus onward, which also fires txtPhongCu's Validating.
        If e.KeyData = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub InitCatalog()
        m_GiaPhongs = oControl.LoadAllGiaPhong()
        m_LoaiTiens = oControl.LoadAllTienTe()
        ' A currency is selected before ShowGP so that the price list is built for that currency.
        oControl.ShowTT(m_LoaiTiens, CBOLoaiTien)
        If CBOLoaiTien.Items.Count > 0 Then
            CBOLoaiTien.SelectedIndex = 0
        End If
        If Not m_LoaiPhongs Is Nothing Then
            oControl.ShowCBO(m_LoaiPhongs, Me.CBOLoaiPhong)
        End If
        If CBOLoaiTien.Items.Count > 0 Then
            CBOLoaiTien.SelectedIndex = 0
        End If
        oControl.ShowGP(m_GiaPhongs, Me.CBOGia, CheckLoaiTien())
        If Me.CBOGia.Items.Count > 0 Then
            CBOGia.SelectedIndex = 0
        End If
    End Sub
   
    ''' <summary>
    ''' Maps the selected currency's name to enumStyleMoney. It returns 0 when nothing is selected
    ''' or the name is not VND, USD or EURO.
    ''' </summary>
    Private Function CheckLoaiTien() As Integer
        'VND,USD,EURO
        Dim iReturn As Integer
        If Not Me.CBOLoaiTien.SelectedItem Is Nothing Then
            Dim szText As String = CType(Me.CBOLoaiTien.SelectedItem, clsDMUC_CHDonViTienTe).Ten.Trim
            If szText = "VND" Then
                iReturn = enumStyleMoney.enStyleVND
            ElseIf szText = "USD" Then
                iReturn = enumStyleMoney.enStyleUSD
            ElseIf szText = "EURO" Then
                iReturn = enumStyleMoney.enStyleEURO
            Else
                iReturn = 0
            End If
        Else
        End If
        Return iReturn
    End Function
    Private Sub CBOLoaiTien_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOLoaiTien.SelectedIndexChanged
        ' Rebuilds the price list for the new currency; the price selection is not reset here.
        oControl.ShowGP(m_GiaPhongs, Me.CBOGia, CheckLoaiTien())
    End Sub

    Private Sub SumChiPhi()
        Dim dblGiaPhong, dblThanhTien As Double
        Dim dtNgayVao, dtNgayRa As Date
        Dim intngayO As Integer
        If Not oObjKhach Is Nothing Then
            ' Both dates are cut to midnight, so the count is in whole calendar days. Arriving on
            ' the 10th at 23:00 and leaving on the 12th gives 2; a same-day move gives 0, so the
            ' charge is 0.
            dtNgayVao = Convert.ToDateTime(oObjKhach.NgayVao.ToShortDateString()) 'So voi ngay dang lam viec
            dtNgayRa = Convert.ToDateTime(Now.ToShortDateString())
            intngayO = Convert.ToInt32(dtNgayRa.ToOADate - dtNgayVao.ToOADate)
            dblGiaPhong = oObjKhach.GiaPhong
            dblThanhTien = dblGiaPhong * intngayO
            'Update Folio hien tai
            If oDataFolio Is Nothing Then
                oDataFolio = New clsDATA_FOFolio
            End If
            With oDataFolio
                ' Every folio line is saved as new with ID 1 and Key "1".
                .ID = 1
                .StyleSave = enumStyleSave.enStyleSave_New
                .Key = .ID.ToString
                .FlagType = 0
                .Status = 0
                .NguoiDung = 0
                .CapDo = 0
                .TGTN = Convert.ToDateTime(Now.ToShortDateString & " " & oControl.GetServerTime)
                .SoLuong = intngayO
                .DonGia = dblGiaPhong
                .IDKhach = oObjKhach.ID
                .ThanhTien = dblThanhTien 'Them 28-Apr-2003
                .NGayVao = oObjKhach.NgayVao 'Them 28-Apr-2003
                .NgayRa = dtNgayRa 'Them 28-Apr-2003
                .DienGiai = "Tiền phòng"
                .SoPhong = txtPhongCu.Text.Trim
            End With
            ' Saved before the guest is updated, so the line records the old room and the old
            ' nightly price.
            modDATA_FOFolio.SaveDetail(oDataFolio, m_SqlConnect, 0, True)
        End If
        ' When no guest was found, nothing is saved at all.
        If oObjKhach Is Nothing Then
            Exit Sub
        End If
        '----------------------------------------------------------
        ' Luu ket qua tim duoc trong ham nay
        '----------------------------------------------------------
        Dim oItem As Object
        With oObjKhach
            .StyleSave = enumStyleSave.enStyleSave_Update
            .SoPhong = txtPhongMoi.Text.Trim
            ' Keeps the picker's date but replaces its time with the server time text.
            .NgayVao = Convert.ToDateTime(DPKNgayVao.Value.ToShortDateString & " " & oControl.GetServerTime)
            .NgayRa = DPKNgayRa.Value
            .TGTN = Convert.ToDateTime(Now.ToShortDateString & " " & oControl.GetServerTime)
            ' oItem is typed Object, so ID, FlagToString and the price fields are resolved at run
            ' time on whatever item each combo holds.
            If Not CBOLoaiPhong.SelectedItem Is Nothing Then
                oItem = CBOLoaiPhong.SelectedItem
                .LoaiPhong = oItem.ID
            End If
            If Not CBOGia.SelectedItem Is Nothing Then
                oItem = CBOGia.SelectedItem
                ' The price item's flag decides whether its VND or USD price becomes the guest's
                ' nightly rate.
                If oItem.FlagToString = enumStyleMoney.enStyleVND Then
                    .GiaPhong = Convert.ToDouble(oItem.giaVND)
                Else
                    .GiaPhong = Convert.ToDouble(oItem.giaUSD)
                End If
            End If
            If Not CBOLoaiTien.SelectedItem Is Nothing Then
                oItem = CBOLoaiTien.SelectedItem
                .LoaiTien = oItem.ID
            End If
        End With
        modDATA_FOKhach.SaveDetail(oObjKhach, m_SqlConnect, 0, True)
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' OK returns DialogResult.OK even when no guest was loaded and nothing was saved.
        Me.SumChiPhi()
        Me.DialogResult = DialogResult.OK
        ' The form is hidden, not closed, so the caller still holds a live instance after
        ' ShowDialog returns.
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub txtPhongCu_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhongCu.TextChanged

    End Sub

End Class
