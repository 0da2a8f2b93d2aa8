Imports System.Configuration
Imports System.Threading

''' <summary>
''' Drives the running programme as a user does: its main window runs on a UI thread of its own
''' (started once, through the programme's Sub Main); the tests click its menus, wait for the
''' dialogs, type into them and read the message boxes.
''' </summary>
Public Module UI
    Private mMain As FBManagement.frmMDIMain

    Public ReadOnly Property Main As FBManagement.frmMDIMain
        Get
            If mMain Is Nothing Then
                Dim t As New Thread(Sub() FBManagement.modMain.Main({}))
                t.SetApartmentState(ApartmentState.STA)
                t.IsBackground = True
                t.Start()
                mMain = WaitForm(Function(f) TypeOf f Is FBManagement.frmMDIMain)
                Dim watchdog As New Thread(AddressOf CloseStuckMessages)
                watchdog.IsBackground = True
                watchdog.Start()
            End If
            Return mMain
        End Get
    End Property

    ''' <summary>
    ''' A message box nobody answers within 20 seconds (an unexpected error box) is closed, so a
    ''' failing test ends instead of hanging the run.
    ''' </summary>
    Private Sub CloseStuckMessages()
        Dim seen As New Dictionary(Of Form, Date)
        Do
            For Each f As Form In Application.OpenForms.Cast(Of Form).Where(AddressOf IsMessageBox).ToList()
                If Not seen.ContainsKey(f) Then seen(f) = Date.Now
                If (Date.Now - seen(f)).TotalSeconds > 20 Then
                    Console.WriteLine("unanswered message: " & MessageText(f))
                    f.BeginInvoke(Sub() f.Close())
                End If
            Next
            Thread.Sleep(1000)
        Loop
    End Sub

    Public Function MenuItem(ByVal name As String) As ToolStripItem
        Return OnUI(Function() FindItem(Main.MainMenuStrip.Items, name))
    End Function

    Private Function FindItem(ByVal items As ToolStripItemCollection, ByVal name As String) As ToolStripItem
        For Each item As ToolStripItem In items
            If item.Name = name Then Return item
            If TypeOf item Is ToolStripMenuItem Then
                Dim found As ToolStripItem = FindItem(CType(item, ToolStripMenuItem).DropDownItems, name)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>Runs on the UI thread and waits.</summary>
    Public Sub OnUI(ByVal action As Action)
        Main.Invoke(action)
    End Sub

    Public Function OnUI(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Main.Invoke(f), T)
    End Function

    ''' <summary>Starts on the UI thread without waiting (for what opens a modal dialog).</summary>
    Public Sub Begin(ByVal action As Action)
        Main.BeginInvoke(action)
    End Sub

    Public Sub Click(ByVal item As ToolStripItem)
        Begin(Sub() item.PerformClick())
    End Sub

    Public Function WaitForm(ByVal match As Func(Of Form, Boolean)) As Form
        For i As Integer = 1 To 150
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.Visible AndAlso match(f) Then
                    Thread.Sleep(100)
                    Return f
                End If
            Next
            Thread.Sleep(100)
        Next
        Throw New TimeoutException("no such window")
    End Function

    Public Function WaitForm(ByVal name As String) As Form
        Return WaitForm(Function(f) f.Name = name)
    End Function

    Public Sub WaitClosed(ByVal f As Form)
        For i As Integer = 1 To 100
            If Not OnUI(Function() f.Visible) Then Return
            Thread.Sleep(100)
        Next
        Throw New TimeoutException(f.Name & " stays open; messages: " & String.Join(" | ", Application.OpenForms.Cast(Of Form).Where(AddressOf IsMessageBox).Select(AddressOf MessageText)))
    End Sub

    Private Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType.Name = "MessageBoxForm"
    End Function

    ''' <summary>Waits for a message box, answers it with its first button and returns its text.</summary>
    Public Function AnswerMessage(Optional ByVal result As DialogResult = DialogResult.None) As String
        Dim box As Form = WaitForm(AddressOf IsMessageBox)
        Dim text As String = MessageText(box)
        OnUI(Sub()
                 box.Controls.OfType(Of Button).First(Function(b) result = DialogResult.None OrElse b.Text.Replace("&", "") = result.ToString).PerformClick()
             End Sub)
        WaitClosed(box)
        Return text
    End Function

    Private Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Types the text into the programme's InputBox and presses its OK.</summary>
    Public Sub AnswerInputBox(ByVal text As String)
        Dim box As Form = WaitForm(Function(f) Not f.Name.StartsWith("frm") AndAlso Not IsMessageBox(f) AndAlso f.Controls.OfType(Of TextBox).Any())
        OnUI(Sub() box.Controls.OfType(Of TextBox).First().Text = text)
        Begin(Sub() box.AcceptButton.PerformClick())
        WaitClosed(box)
    End Sub

    Public Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Types text into a box: focus, text, then the focus leaves it.</summary>
    Public Sub Type(ByVal f As Form, ByVal name As String, ByVal text As String)
        OnUI(Sub()
                 Dim c As Control = Ctl(Of Control)(f, name)
                 c.Focus()
                 c.Text = text
             End Sub)
    End Sub

    Public Sub Press(ByVal f As Form, ByVal name As String)
        Begin(Sub() Ctl(Of Button)(f, name).PerformClick())
        Thread.Sleep(300)
    End Sub

    ''' <summary>A connection of the test's own to the programme's database.</summary>
    Public Function Db() As SqlClient.SqlConnection
        Db = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("FBManagement").ConnectionString)
        Db.Open()
    End Function

    ''' <summary>The first value a query gives; its values are @p0, @p1, ...</summary>
    Public Function Scalar(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using c = Db(), cmd As New SqlClient.SqlCommand(sql, c)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
