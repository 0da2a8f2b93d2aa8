' A dialog for entering or editing one customer record (BLKhachHang1) bound to its text boxes and
' combos, optionally adding records to a collection (BLColKhachHang1). The caller sets Col,
' mObject, InputData, IsSaveInput and ColFlagType, then calls PrepareControls before showing the
' form. InputData chooses the mode. When it is True, each Ok reads the controls into mObject, may
' save it, adds it to Col, then binds a fresh record so the next one can be typed. When it is
' False, Ok just closes with OK.
Imports BLData60
Imports ZENLETEC_SECURYTY05
Partial Friend Class frmKhachHang1

    Public Sub New()
        MyBase.New()

        '
        'Required by the Windows Form Designer
        '
        InitializeComponent()
    End Sub

    Private Function CheckValid() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Supplies the DBWork, DataIOMethod, TableName, Title and ReportFileName settings for each
    ''' record added in input mode, and receives the added records, so it must be set before Ok is
    ''' pressed.
    ''' </summary>
    Private mvarCol As BLColKhachHang1
    Public Property Col() As BLColKhachHang1
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColKhachHang1)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' Read in Load to lay out the buttons and in cmdOk_Click to choose the mode, so it must be set
    ''' before the form is shown.
    ''' </summary>
    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                    Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub

        If mvarInputData Then
            ' The collection's settings are copied after TakeObject and before Save, so the save
            ' uses the collection's DBWork and TableName. A field TakeObject can't convert stops
            ' here, and nothing is saved.
            If Not mvarObjCurrent.TakeObject() Then Exit Sub

            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)

            ' The replacement record takes its table name and settings from Col, is bound to this
            ' form's controls and displayed, so the user can start the next entry.
            mvarObjCurrent = New BLKhachHang1(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()

            ' Ok stays disabled until the name is filled in again. Cancel is also disabled, so
            ' after an add the form is closed through cmdNone, which returns OK.
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
            Me.txtMa.Select()
        Else
            ' In edit mode nothing is read or saved here, and the caller gets OK with mObject as
            ' it was given.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                            Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                            Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Ok starts disabled whatever the mode, and only the text and combo handlers below enable it.
    ''' </summary>
    Private Sub frmKhachHang_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                        Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        Me.cmdOk.Enabled = False
        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' The order matters because Ok takes Cancel's old position before Cancel moves into
            ' the hidden None button's position, so the two visible buttons shift into the
            ' right-hand slots.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If
    End Sub

    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                        Handles txtMa.TextChanged, txtTen.TextChanged, _
                                                            txtDiaChiText.TextChanged, txtGiamDoc.TextChanged, _
                                                            txtDienThoai.TextChanged, txtFax.TextChanged, _
                                                            txtTaiKhoan.TextChanged, txtMaSoThue.TextChanged, txtKeToanTruong.TextChanged, _
                                                            txtNguoiGiaoDich.TextChanged, txtWebSite.TextChanged, txtEmail.TextChanged, _
                                                            txtGhiChu.TextChanged

        ' Any edit in the listed boxes enables Ok only when the name has text after trimming. For
        ' example, a name of "  " leaves Ok as it was.
        If Me.txtTen.Text.Trim <> "" Then Me.cmdOk.Enabled = True
    End Sub

    ''' <summary>
    ''' When False, records added in input mode go into Col without calling Save.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    ''' <summary>
    ''' The record being edited or entered. In input mode it is replaced after each Ok, so callers
    ''' reading it afterwards get the blank record.
    ''' </summary>
    Private mvarObjCurrent As BLKhachHang1
    Public Property mObject() As BLKhachHang1
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLKhachHang1)
            mvarObjCurrent = Value
        End Set
    End Property

    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles cboDiaChi.SelectedIndexChanged, _
                                    cboFlagType.SelectedIndexChanged, _
                                    cboNguoiDung.SelectedIndexChanged

        Try
            ' Select Case True runs the first branch whose sender test is true, so only the combo
            ' that raised the event updates its field on the record.
            Select Case True
                Case sender Is cboDiaChi
                    mvarObjCurrent.DiaChi = CType(cboDiaChi.SelectedItem, BLDiaChi)
                Case sender Is cboFlagType
                    ' A cleared combo (a fresh record) keeps the record's own flag type object.
                    If Not cboFlagType.SelectedItem Is Nothing Then mvarObjCurrent.FlagType = CType(cboFlagType.SelectedItem, BLIndex)
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
            End Select
            ' A combo selection enables Ok once the name is filled in.
            If Me.txtTen.Text.Trim <> "" Then Me.cmdOk.Enabled = True
        Catch ex As Exception
            ' A failure such as a selected item of the wrong type is reported using the record's
            ' Title as the caption, and the form stays open.
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True once the flag-type combo is filled. On an exception it shows the message, and
    ''' the function ends without a Return, so Visual Basic's default result is False.
    ''' </summary>
    Friend Function PrepareControls() As Boolean
        Try
            mvarColFlagType.ShowToComboBox(cboFlagType)
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The list shown in cboFlagType, which must be set before PrepareControls is called.
    ''' </summary>
    Private mvarColFlagType As BLColIndex
    Public Property ColFlagType() As BLColIndex
        Get
            ColFlagType = mvarColFlagType
        End Get
        Set(ByVal Value As BLColIndex)
            mvarColFlagType = Value
        End Set
    End Property

End Class
