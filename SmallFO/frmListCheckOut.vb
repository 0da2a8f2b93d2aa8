' Fills the list view lvwListCO and hands check-out work to a clsWithCheckOut helper. On load the
' helper gets the connection and the list view, then InitData runs. The button calls the helper's
' CheckOut, and the helper answers through two events: ValidatedCheckOut stores a room collection
' in m_ListPhong, and AfterCheckOut updates the list and shows a message. Set SqlConnect before
' the form loads, because Load copies it only once.
Imports BLFOPhong05
Imports BLData60
Imports PublicDefine

Public Class frmListCheckOut
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private WithEvents cWithCheck As clsWithCheckOut
#End Region
    Private m_SqlConnect As SqlClient.SqlConnection
    Private ArrControl() As Control
    Private m_ListPhong As BFOColPhong

    Public Property SqlConnect() As SqlClient.SqlConnection
        Get
            Return m_SqlConnect
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            m_SqlConnect = Value
        End Set
    End Property
    Public Property ListPhongs() As BFOColPhong
        Get
            Return m_ListPhong
        End Get
        Set(ByVal Value As BFOColPhong)
            m_ListPhong = Value
        End Set
    End Property
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmListCheckOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Gives six slots (0 to 5), but only slot 0 is filled, so the rest stay Nothing when
        ' passed to GetControl.
        ReDim ArrControl(5)
        ArrControl(0) = Me.lvwListCO
        cWithCheck = New clsWithCheckOut

        cWithCheck.SQLConnect = Me.m_SqlConnect
        cWithCheck.GetControl(Me, ArrControl)

        cWithCheck.InitData()


    End Sub

    Private Sub cmdCheckOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckOut.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        cWithCheck.CheckOut()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub cWithCheck_AfterCheckOut(ByVal oDoanCheckOut As clsDATA_FODoan) Handles cWithCheck.AfterCheckOut
        If oDoanCheckOut Is Nothing Then Exit Sub
        ' Removes the focused row only when exactly one row is selected; with none or several
        ' selected the list stays unchanged.
        If lvwListCO.SelectedItems Is Nothing = False Then
            If lvwListCO.SelectedItems.Count = 1 Then
                lvwListCO.Items.Remove(lvwListCO.FocusedItem)
            End If
        End If
        MessageBox.Show("Đoàn " & oDoanCheckOut.TenDoan & " đã trả phòng thành công" & vbCrLf & "Với các phòng là :" & oDoanCheckOut.GetListPhong, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub


    Private Sub cWithCheck_ValidatedCheckOut(ByVal oObject As Object) Handles cWithCheck.ValidatedCheckOut
        ' CType throws if the event passes anything other than a BFOColPhong.
        m_ListPhong = CType(oObject, BFOColPhong)
    End Sub
End Class
