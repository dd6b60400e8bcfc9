<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helper: the program's real window on one UI thread, joined to a board stand-in on the test's
' own link path through the launcher's pump, with a user's answers to its message boxes and dialogs.
Public Class Session
    Implements IDisposable

    Public Const Link As String = "/dev/ttyUSBtest"
    Public ReadOnly Board As Stubs.Board
    Public Form As frmMain
    ''' <summary>The text of every message box the window showed, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The answer to a Yes/No question; other message boxes get OK.</summary>
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>The file typed into the next open-file dialog.</summary>
    Public FileToOpen As String
    Private ReadOnly failures As New List(Of Exception)
    Private ReadOnly answered As New List(Of Form)
    Private answering As System.Windows.Forms.Timer

    Public Sub New(Optional ByVal pickPort As Boolean = True)
        Dim state As String = Path.GetTempFileName()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "board.txt"), state, True)
        Board = New Stubs.Board(state)
        Board.Start(Link)
        OnUi(Sub()
                 AddHandler Application.ThreadException, Sub(sender, e) failures.Add(e.Exception)
                 answering = New System.Windows.Forms.Timer With {.Interval = 50}
                 AddHandler answering.Tick, AddressOf AnswerDialogs
                 answering.Start()
                 Form = New frmMain()
                 Form.Show()
             End Sub)
        Stubs.SerialEventPump.Start(Form)
        If pickPort Then Me.PickPort()
    End Sub

    ''' <summary>Chooses the board's port in "Avail Comm Ports", which opens it and reads the display.</summary>
    Public Sub PickPort()
        OnUi(Sub()
                 Assert.Contains(Link, Form.cmbPort.Items.Cast(Of String)())
                 Form.cmbPort.SelectedItem = Link
             End Sub)
    End Sub

    Public Sub Click(ByVal button As Button)
        OnUi(Sub()
                 Assert.True(button.Visible AndAlso button.Enabled, button.Text & " cannot be clicked")
                 button.PerformClick()
             End Sub)
    End Sub

    Public Sub ShowTab(ByVal page As TabPage)
        OnUi(Sub() Form.tabRegisters.SelectedTab = page)
    End Sub

    ''' <summary>One of the text box columns the window builds at start, e.g. "txtBoxArray".</summary>
    Public Function Boxes(ByVal name As String) As TextBox()
        Return CType(Member(Form, name), TextBox())
    End Function

    Public Function Texts(ByVal name As String, ByVal count As Integer) As String()
        Return Boxes(name).Take(count).Select(Function(box) box.Text).ToArray()
    End Function

    Public Shared Function Member(ByVal target As Object, ByVal name As String, Optional ByVal type As Type = Nothing) As Object
        Return If(type, target.GetType()).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Shared Function BesideExe(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If answered.Contains(open) Then Continue For
            Select Case open.GetType().Name
                Case "MessageBoxForm"
                    answered.Add(open)
                    Messages.Add(CStr(Member(open, "msgbox_text")))
                    Dim question As Boolean = CType(Member(open, "msgbox_buttons"), MessageBoxButtons) = MessageBoxButtons.YesNo
                    open.DialogResult = If(question, Answer, DialogResult.OK)
                Case "DialogForm"
                    answered.Add(open)
                    CType(Member(Form.OpenFileDialog1, "fileNameComboBox", GetType(FileDialog)), ComboBox).Text = FileToOpen
                    CType(Member(Form.OpenFileDialog1, "openSaveButton", GetType(FileDialog)), Button).PerformClick()
            End Select
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub()
                 Form.Close()
                 Form.Dispose()
                 answering.Dispose()
             End Sub)
        Board.Stop()
        Assert.Empty(failures)
    End Sub

    Private Shared ReadOnly work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private Shared ui As Thread

    ''' <summary>Runs an action on the one thread that owns every window, as a user's event would.</summary>
    Public Shared Sub OnUi(ByVal action As Action)
        SyncLock work
            If ui Is Nothing Then
                ui = New Thread(Sub()
                                    For Each item As Action In work.GetConsumingEnumerable()
                                        item()
                                    Next
                                End Sub)
                ui.IsBackground = True
                ui.SetApartmentState(ApartmentState.STA)
                ui.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New InvalidOperationException(failure.ToString(), failure)
    End Sub

End Class
