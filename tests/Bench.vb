<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: starts Form1 on a working folder of its own with the shipped program folder,
''' clicks its controls as a user would, answers its message boxes and file dialogs, and keeps
''' what the analyzer stand-in logs on standard error.
''' </summary>
Public Class Bench
    Implements IDisposable

    Public Shared ReadOnly ProgramDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Install")
    Public ReadOnly WorkingDir As String
    Public Form As Form1
    ''' <summary>Every message box shown, as "caption: text".</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Buttons to press in the next message boxes; OK when none is queued.</summary>
    Public ReadOnly Buttons As New Queue(Of String)
    ''' <summary>Files to pick in the next file dialogs (a name alone lies in WorkingDir); Cancel when none is queued.</summary>
    Public ReadOnly Files As New Queue(Of String)
    Public Log As New StringWriter
    Private WithEvents Answerer As New Timer With {.Interval = 20}
    Private ReadOnly Answered As New HashSet(Of Form)

    Public Sub New()
        WorkingDir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "1GA50")
        Environment.SetEnvironmentVariable("UPV_PROGRAM_DIR", ProgramDir)
        Environment.SetEnvironmentVariable("UPV_WORKING_DIR", WorkingDir)
        Console.SetError(Log)
        Answerer.Start()
        Start()
    End Sub

    Public Sub Start()
        Form = New Form1
        Form.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes the window, as its close box does, and starts the program again, after writing
    ''' setup.set with the lines given.
    ''' </summary>
    Public Sub Restart(ByVal ParamArray Settings() As String)
        Form.Close()
        Form.Dispose()
        If Settings.Length > 0 Then WriteFile("setup.set", Settings)
        Start()
    End Sub

    Public Function Find(Of T As Control)(ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>
    ''' Shows the tab that holds the control, as a user must, and clicks it; the file dialogs it opens
    ''' pick the files given, in order.
    ''' </summary>
    Public Sub Click(ByVal Name As String, ByVal ParamArray Picks() As String)
        Array.ForEach(Picks, AddressOf Files.Enqueue)
        Dim Button As Button = Find(Of Button)(Name)
        If TypeOf Button.Parent Is TabPage Then Find(Of TabControl)("TabControl1").SelectedTab = CType(Button.Parent, TabPage)
        Application.DoEvents()
        Button.PerformClick()
        Application.DoEvents()
    End Sub

    Public Function Text(ByVal Name As String) As String
        Return Find(Of Control)(Name).Text
    End Function

    Public Function Checked(ByVal Name As String) As Boolean
        Return Find(Of CheckBox)(Name).Checked
    End Function

    Public Sub Check(ByVal Name As String, ByVal Value As Boolean)
        Find(Of CheckBox)(Name).Checked = Value
        Application.DoEvents()
    End Sub

    ''' <summary>Writes a file in WorkingDir and returns its path.</summary>
    Public Function WriteFile(ByVal Name As String, ByVal ParamArray Lines() As String) As String
        Dim FileName As String = Path.Combine(WorkingDir, Name)
        File.WriteAllLines(FileName, Lines)
        Return FileName
    End Function

    Public Function Shown(ByVal Part As String) As Boolean
        Return Messages.Exists(Function(Message) Message.Contains(Part))
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not Open.Visible Or Answered.Contains(Open) Then Continue For
            Answered.Add(Open)
            RemoveHandler Open.VisibleChanged, AddressOf Forget
            AddHandler Open.VisibleChanged, AddressOf Forget
            Select Case Open.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(Open.Text & ": " & CStr(Field(Open, GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm"), "msgbox_text")))
                    Dim Wanted As String = If(Buttons.Count > 0, Buttons.Dequeue(), "OK")
                    Open.Controls.OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = Wanted).PerformClick()
                Case "DialogForm"
                    Dim Dialog As Object = Field(Open, Open.GetType(), "owner")
                    If Files.Count > 0 Then
                        CType(Field(Dialog, GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = Path.Combine(WorkingDir, Files.Dequeue())
                        CType(Field(Dialog, GetType(FileDialog), "openSaveButton"), Button).PerformClick()
                    Else
                        CType(Field(Dialog, GetType(FileDialog), "cancelButton"), Button).PerformClick()
                    End If
            End Select
        Next
    End Sub

    ''' <summary>A file dialog's window is shown again for the next dialog: answer it anew then.</summary>
    Private Sub Forget(ByVal sender As Object, ByVal e As EventArgs)
        If Not CType(sender, Form).Visible Then Answered.Remove(CType(sender, Form))
    End Sub

    Private Shared Function Field(ByVal Target As Object, ByVal Type As Type, ByVal Name As String) As Object
        Return Type.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Target)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
        Answerer.Dispose()
        Environment.SetEnvironmentVariable("UPX_GAIN_DB", Nothing)
        Environment.SetEnvironmentVariable("UPX_CLIP_DBV", Nothing)
        Environment.SetEnvironmentVariable("UPX_OFFLINE", Nothing)
    End Sub
End Class
