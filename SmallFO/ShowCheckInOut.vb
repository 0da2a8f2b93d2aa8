' Opens the check-in, check-out and room-change forms for a caller and passes shared data between
' them. The caller first sets the connection, lookup lists, room list and dialog flag through the
' properties, then calls one of the Show methods. Each Show method creates a new form, copies the
' stored connection and lookup lists into it, and shows it. ShowCheckIn and ShowCheckOut then copy
' the form's room list back into ListPhongs, so later callers see that list.
Imports BLFOPhong05
Imports BLData60
Public Class ShowCheckInOut
    ''' <summary>
    ''' The connection is handed unchanged to every form these methods open, so it must be set
    ''' before any Show method is called.
    ''' </summary>
    Private m_SqlConnect As SqlClient.SqlConnection
    Private m_FODataKhachs As clsDATA_FOKhachs
    Private m_LoaiKhachs As BLData60.BLColIndex
    Private m_GioiTinhs As BLData60.BLColIndex

    Private m_LoaiPhongs As BLData60.BLColMaTenParent
    Private m_GiaPhongs As BLData60.BLColMaTenParent
    ''' <summary>
    ''' ShowCheckIn passes this list into the form. ShowCheckIn and ShowCheckOut both replace it
    ''' with the form's list when they finish.
    ''' </summary>
    Private m_ListPhongs As BFOColPhong
    ''' <summary>
    ''' Only ShowCheckIn reads this flag. ShowCheckOut and ShowChuyenPhong always open modally.
    ''' </summary>
    Private m_IsShowDialog As Boolean

    ''' <summary>
    ''' Each Show method assigns a new form to its field, so the field holds the most recently
    ''' opened instance.
    ''' </summary>
    Private frmCIO As frmDATA_FODoan
    Private frmCO As frmListCheckOut
    Private frmChuyen As frmChuyenPhong

    Public Property ListPhongs() As BFOColPhong
        Get
            Return (m_ListPhongs)
        End Get
        Set(ByVal Value As BFOColPhong)
            m_ListPhongs = Value
        End Set
    End Property
    Public Property LoaiPhongs() As BLColMaTenParent
        Get
            Return (m_LoaiPhongs)
        End Get
        Set(ByVal Value As BLColMaTenParent)
            m_LoaiPhongs = Value
        End Set
    End Property
    Public Property GiaPhongs() As BLColMaTenParent
        Get
            Return (m_GiaPhongs)
        End Get
        Set(ByVal Value As BLColMaTenParent)
            m_GiaPhongs = Value
        End Set
    End Property
    Public Property LoaiKhachs() As BLColIndex
        Get
            Return (m_LoaiKhachs)
        End Get
        Set(ByVal Value As BLColIndex)
            m_LoaiKhachs = Value
        End Set
    End Property
    Public Property GioiTinhs() As BLColIndex
        Get
            Return (m_GioiTinhs)
        End Get
        Set(ByVal Value As BLColIndex)
            m_GioiTinhs = Value
        End Set
    End Property
    Public Property IsShowdialog() As Boolean
        Get
            Return (m_IsShowDialog)
        End Get
        Set(ByVal Value As Boolean)
            m_IsShowDialog = Value
        End Set
    End Property
    Public ReadOnly Property FODataKhachs() As clsDATA_FOKhachs
        Get
            Return (m_FODataKhachs)
        End Get
    End Property
    Public Property SqlConnect() As SqlClient.SqlConnection
        Get
            Return (m_SqlConnect)
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            m_SqlConnect = Value
        End Set
    End Property
    Public Sub ShowCheckIn()
        frmCIO = New frmDATA_FODoan()
        With frmCIO
            .LoaiPhongs = m_LoaiPhongs
            .LoaiKhachs = m_LoaiKhachs
            .GioiTinhs = m_GioiTinhs
        End With
        frmCIO.ListPhongs = m_ListPhongs
        ' When the flag is set, ShowDialog blocks until the form closes, so the list read back
        ' afterwards reflects the user's work.
        If m_IsShowDialog Then
            With frmCIO
                .SqlConnect = m_SqlConnect
                .ShowDialog()
            End With
        Else
            ' Show returns at once, so the read-back below takes the form's list before the user
            ' has done anything in the form.
            With frmCIO
                .SqlConnect = m_SqlConnect
                .Show()
            End With
        End If
        ' The form's list replaces the stored one, so a caller reading ListPhongs afterwards sees
        ' the form's version.
        m_ListPhongs = frmCIO.ListPhongs
    End Sub
    Public Sub ShowCheckOut()
        ' The check-out form is not given the current room list. Its own list replaces
        ' m_ListPhongs once the dialog closes.
        frmCO = New frmListCheckOut
        With frmCO
            .SqlConnect = m_SqlConnect
            .StartPosition = FormStartPosition.CenterScreen
            .ShowDialog()
        End With
        m_ListPhongs = frmCO.ListPhongs
    End Sub
    Public Sub ShowChuyenPhong()
        ' The room-change form gets only the connection and room types. Nothing is read back from
        ' it after it closes.
        frmChuyen = New frmChuyenPhong()
        With frmChuyen
            .SqlConnect = m_SqlConnect
            .StartPosition = FormStartPosition.CenterScreen
            .LoaiPhongs = m_LoaiPhongs
            .ShowDialog()
        End With
    End Sub
End Class
