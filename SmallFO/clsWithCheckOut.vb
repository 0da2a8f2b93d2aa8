' Runs the group check-out screen. GetControl must bind the ListView first, and SQLConnect must be
' set before InitData so the shared clsControl and the ID lookup have a connection. InitData lists
' the groups from LoadCheckOut and seeds a running folio ID. CheckOut takes the selected group,
' and SumChiPhi bills one room-charge folio per guest, marks guests and group as checked out and
' saves both. The rooms freed are then passed out through ValidatedCheckOut.
Option Strict Off
Option Explicit On 

Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports BLFOPhong05
Imports PublicDefine
Public Class clsWithCheckOut
    Event AfterCheckOut(ByVal oDoanCheckOut As clsDATA_FODoan)
    Event ValidatedCheckOut(ByVal oObject As Object)
    Event BeforeCheckOut()

    ''' <summary>
    ''' Each row's Tag holds its clsDATA_FODoan, which GetCurrDoan returns.
    ''' </summary>
    Private WithEvents lvwListCO As ListView

    Dim oControl As New clsControl()
    Private m_SQLConnect As SqlConnection
    Private mColDoan As clsDATA_FODoans
    Private oObjKhach As clsDATA_FOKhach
    Private oKhachs As clsDATA_FOKhachs
    Private oDataFolio As clsDATA_FOFolio
    Private oDataFolios As clsDATA_FOFolios
    Private oDoan As clsDATA_FODoan
    ''' <summary>
    ''' Last folio ID handed out; it starts at 0 until InitData seeds it.
    ''' </summary>
    Private IndexID As Integer
    ''' <summary>
    ''' Holds the rooms of the latest check-out, or Nothing if that group had no guests.
    ''' </summary>
    Private mColPhong As BFOColPhong
    'Property
    Property SQLConnect() As SqlConnection
        Get
            SQLConnect = m_SQLConnect
        End Get
        Set(ByVal New_VAlue As SqlConnection)
            m_SQLConnect = New_VAlue
            ' Shares the connection with oControl, which LoadCheckOut and GetServerTime use.
            oControl.SqlConnect = m_SQLConnect
        End Set
    End Property

    Public Sub GetControl(ByVal frmTran As Form, ByVal ArrControl() As Control)
        ' Only the first array element is read, and it must be a ListView.
        lvwListCO = ArrControl(0)
    End Sub

    Private Sub ShowList()
        Dim iCurGiay As Integer = 0
        Dim oItem As ListViewItem
        Dim oObjDoan As clsDATA_FODoan
        Dim NgayGio() As String
        For Each oObjDoan In mColDoan
            iCurGiay = iCurGiay + 1
            ' Columns: row number from 1, group name, rooms, arrival date, arrival time, departure
            ' date.
            oItem = lvwListCO.Items.Add(iCurGiay.ToString)
            With oObjDoan
                oItem.SubItems.Add(.TenDoan)
                oItem.SubItems.Add(.GetListPhong)
                oItem.SubItems.Add(.NgayVao.ToShortDateString)
                ' ToString keeps the time even at midnight, where CStr drops it.
                NgayGio = Split(.NgayVao.ToString, " ")
                ' The time column is left blank when the arrival date is 1/1/1900.
                oItem.SubItems.Add(If(CDate(NgayGio.GetValue(0)) <> BNH_MIN_DATE, CStr(NgayGio.GetValue(1)), ""))
                oItem.SubItems.Add(.NgayRa.ToShortDateString)
            End With
            oItem.Tag = oObjDoan
        Next
    End Sub

    Public Sub InitData()
        mColDoan = oControl.LoadCheckOut(True)
        Call ShowList()

        If oDataFolio Is Nothing Then oDataFolio = New clsDATA_FOFolio
        ' New folios take IndexID + 1 onward, so a maximum of 57 numbers the first new folio 58.
        IndexID = getMax_ID(oDataFolio.TableDATA_FOFolio.TableDATA_FOFolio.szNameTable, oDataFolio.TableDATA_FOFolio.TableDATA_FOFolio.szID, m_SQLConnect)
    End Sub
    Private ReadOnly Property GetCurrDoan() As clsDATA_FODoan
        Get
            If lvwListCO.SelectedItems Is Nothing Then
                Return Nothing
            ElseIf (lvwListCO.SelectedItems.Count = 1) AndAlso (Not lvwListCO.FocusedItem Is Nothing) Then
                Return lvwListCO.FocusedItem.Tag
            Else
            End If
        End Get
    End Property
    Public Sub CheckOut()
        ' Raised even when nothing is selected and the call exits.
        RaiseEvent BeforeCheckOut()
        oDoan = GetCurrDoan
        If oDoan Is Nothing Then Exit Sub
        ' Must run before the events so mColPhong already holds this group's rooms.
        Call SumChiPhi()
        RaiseEvent AfterCheckOut(oDoan)
        RaiseEvent ValidatedCheckOut(mColPhong)
    End Sub
    Private Sub SumChiPhi()
        Dim dGiaPhong, dThanhTien As Double
        Dim dCurrNgayVao, dCurrNgayRa, dTGCheckOut As Date
        Dim iSoNgay As Integer
        Dim dGioCheckOut As Date
        oDataFolios = New clsDATA_FOFolios
        ' Each check-out reports only its own rooms.
        mColPhong = Nothing
        For Each oObjKhach In oDoan.Childrents
            dCurrNgayVao = CDate(oObjKhach.NgayVao.ToShortDateString)
            dCurrNgayRa = CDate(Now.ToShortDateString)
            ' Both dates lose their time part, so the night count is whole days: arriving on the
            ' 3rd and leaving on the 5th gives 2.
            iSoNgay = (dCurrNgayRa.ToOADate - dCurrNgayVao.ToOADate)
            ' A same-day check-out is charged one night.
            If iSoNgay = 0 Then iSoNgay = 1
            dGiaPhong = oObjKhach.GiaPhong
            dThanhTien = dGiaPhong * iSoNgay

            oDataFolio = New clsDATA_FOFolio
            With oDataFolio
                IndexID = IndexID + 1
                .ID = IndexID
                .StyleSave = enumStyleSave.enStyleSave_New
                .Key = .ID.ToString
                .FlagType = 0
                .Status = 0
                .NguoiDung = 0
                .CapDo = 0
                ' Combines the client's date with the server's time of day.
                .TGTN = CDate(Now.ToShortDateString & " " & oControl.GetServerTime)
                .SoLuong = iSoNgay
                .DonGia = dGiaPhong
                .IDKhach = oObjKhach.ID
                .ThanhTien = dThanhTien
                .NGayVao = oObjKhach.NgayVao
                .NgayRa = dCurrNgayRa
                .DienGiai = "Tiền phòng"
                .SoPhong = oObjKhach.SoPhong
            End With
            dGioCheckOut = CDate(FormatDateTime(CDate("12:00 PM"), DateFormat.ShortTime))
            dTGCheckOut = CDate(FormatDateTime(CDate(oControl.GetServerTime), DateFormat.ShortTime))
            Dim dTG As Date
            dTG = CDate(FormatDateTime(Date.FromOADate(dTGCheckOut.ToOADate - dGioCheckOut.ToOADate), DateFormat.ShortTime))
            ' Late check-out surcharge: from 4:00 PM server time, half a night is added. At 2
            ' nights of 400000 leaving at 16:30, dTG is 04:30, so the total goes from 800000 to
            ' 1000000. At 15:59 nothing is added. SoLuong still shows only the whole nights.
            If (dTGCheckOut.ToOADate > dGioCheckOut.ToOADate) AndAlso (dTG.Hour >= 4) Then
                dThanhTien = dThanhTien + (dGiaPhong / 2)
                oDataFolio.ThanhTien = dThanhTien
            End If
            oDataFolios.Add(oDataFolio, oDataFolio.Key)

            With oObjKhach
                .SetDataChange(False)
                .Status = enumStyleCheckIO.enStyleCheckOut
                .TGTN = CDate(Now.ToShortDateString & " " & oControl.GetServerTime)
            End With

            If mColPhong Is Nothing Then mColPhong = New BFOColPhong
            Dim oPhong As New BFOPhong
            oPhong.So = oObjKhach.SoPhong
            mColPhong.Add(oPhong)
        Next
        With oDoan
            .SetDataChange(False)
            .Status = enumStyleCheckIO.enStyleCheckOut
            .TGTN = CDate(Now.ToShortDateString & " " & oControl.GetServerTime)
        End With
        ' Folios are saved first, then the group and its guests with their check-out status.
        Call modDATA_FOFolio.Save(oDataFolios, m_SQLConnect)
        Call modDATA_FODoan.SaveDetail(oDoan, m_SQLConnect, 0, True)
    End Sub

End Class
