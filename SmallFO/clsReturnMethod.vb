' Looks up the guest currently staying in a room, using the connection supplied through
' SQLConnect.
Option Strict On
Option Explicit On 

Imports System.Data.SqlClient
Public Class clsReturnMethod
    Dim m_SQLConnect As SqlConnection
    Public Property SQLConnect() As SqlConnection
        Get
            SQLConnect = m_SQLConnect
        End Get
        Set(ByVal Value As SqlConnection)
            m_SQLConnect = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the first guest with Status 1 in the given room, reading only ID, TenKhach and
    ''' SoPhong. A room number of zero or less, or no matching row, gives Nothing. An error also
    ''' gives Nothing and is shown in a message box.
    ''' </summary>
    Public Function ReturnKhachByPhong(ByVal SoPhong As Integer) As clsDATA_FOKhach
        Try
            If SoPhong > 0 Then
                Dim oKhachs As clsDATA_FOKhachs
                Dim sSql As String
                sSql = "SELECT ID,TenKhach,SoPhong FROM DATA_FOKhach WHERE (Status=1) and (SoPhong=" & CType(SoPhong, String) & ")"
                oKhachs = modDATA_FOKhach.LoadByQuery(m_SQLConnect, sSql)
                If oKhachs.Count > 0 Then
                    ReturnKhachByPhong = oKhachs.GetItem(1)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
