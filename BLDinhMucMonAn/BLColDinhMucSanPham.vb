Imports BLKVatTu60
Imports ZENLETEC_SECURYTY05

Namespace DinhMucMonAn
    ''' <summary>
    ''' The norm lines of a dish (BLDinhMucSanPham), and the batch entry that adds them.
    ''' </summary>
    Public Class BLColDinhMucSanPham
        Inherits BLData60.ZENLETECBaseDataClass
        Implements IEnumerable

        ''' <summary>
        ''' Holds the norm lines in the order they were added. InputData hands this same collection
        ''' to the dialog as Col.
        ''' </summary>
        Private mCol As New Collection
        Private mvarReportFileName As String

        Public Sub New(ByVal Table As String)
            TableName = Table
        End Sub

        Public Property ReportFileName() As String
            Get
                Return mvarReportFileName
            End Get
            Set(ByVal Value As String)
                mvarReportFileName = Value
            End Set
        End Property

        ''' <summary>
        ''' Appends the reference with no duplicate check. Adding the same line twice makes it
        ''' appear twice when enumerated.
        ''' </summary>
        Public Sub Add(ByRef mObj As BLDinhMucSanPham)
            mCol.Add(mObj)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mCol.GetEnumerator
        End Function

        ''' <summary>
        ''' Opens the norm dialog in batch mode for the dish ObjectParent: each OK adds a line (saved
        ''' when bIsSaveInput) and starts a fresh one; "Dừng" ends. True when it ends with OK.
        ''' </summary>
        Public Function InputData(ByRef ColHangHoa As BLColVatTu1, ByRef ColNhomHang As BLData60.BLColMaTenParent, ByRef UserLogin As BSNguoiDung, ByRef ObjectParent As BLVatTu1, Optional ByVal frmCaption As String = "", Optional ByVal bIsSaveInput As Boolean = True) As Boolean
            Dim frmTmp As New frmChiTietDinhMuc
            Try
                With frmTmp
                    If frmCaption.Trim <> "" Then .Text = frmCaption
                    .Col = Me
                    ' Each batch starts from a new, empty line. It gets this collection's table,
                    ' connection and title so that it can be saved on the same connection.
                    .mObject = New BLDinhMucSanPham(TableName)
                    .mObject.DBWork = DBWork
                    .mObject.Title = Title
                    .ColHangHoa = ColHangHoa
                    .ColNhomHang = ColNhomHang
                    .UserLogin = UserLogin
                    .ObjectParent = ObjectParent
                    .IsSaveInput = bIsSaveInput
                    ' All of these settings are assigned before CreateHeaderListview,
                    ' SetStatusControls and PrepareControls are called. A new setting that those
                    ' calls depend on belongs above them.
                    .InputData = True
                    .CreateHeaderListview()
                    .SetStatusControls()
                    .PrepareControls()
                    ' The entry boxes are emptied after PrepareControls, so the first line of the
                    ' batch opens with blank quantity, price, total and note.
                    .txtSoLuong.Text = ""
                    .txtDonGia.Text = ""
                    .txtThanhTien.Text = ""
                    .txtGhiChu.Text = ""
                    .cmdOpenMisc.Visible = True
                    .cmdOpenMisc.Enabled = True
                    ' Keeps the width and sets the height so the form ends 8 pixels below
                    ' cmdOpenMisc. For example, if cmdOpenMisc.Bottom is 300, the client height
                    ' becomes 308.
                    .ClientSize = New Size(.ClientSize.Width, .cmdOpenMisc.Bottom + 8)
                    ' Assigning to the function name sets the result. It is True only when the
                    ' dialog closes with OK.
                    InputData = (.ShowDialog() = DialogResult.OK)
                End With
                ' The form is disposed only on the normal path. After an exception the message is
                ' shown and False is returned.
                frmTmp.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Function
    End Class
End Namespace
