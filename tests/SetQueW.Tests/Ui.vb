Imports System.Diagnostics
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's body the way the program runs: in a process of its own whose command line holds
''' only what the test gives (FrmSetQue and NotasQuev3 read it), with a folder of its own standing
''' for drive C:, on the UI thread, answering message boxes and the input box as a user would.
''' </summary>
Public Module Ui
    Private Const TestVariable As String = "SETQUEW_TEST"
    ''' <summary>The text of every message box shown, in order.</summary>
    Public Messages As New List(Of String)
    ''' <summary>Answers for the next message boxes; Yes when none is queued.</summary>
    Public Answers As New Queue(Of DialogResult)
    ''' <summary>What is typed into the next input box; Nothing keeps what it proposes.</summary>
    Public InputText As String

    Public ReadOnly Property InChildProcess As Boolean
        Get
            Return Environment.GetEnvironmentVariable(TestVariable) IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' A fresh folder standing for drive C:, made the current directory; the child keeps its own.
    ''' </summary>
    Public Function Drive() As String
        If Not InChildProcess Then
            Dim folder As String = Path.Combine(Path.GetTempPath(), "setquew-tests", Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Directory.SetCurrentDirectory(folder)
            Dim script As New ProcessStartInfo("bash", "'" & Path.Combine(RepoRoot(), "stubs", "drive-c.sh") & "' '" & folder & "'") With {
                .UseShellExecute = False, .RedirectStandardOutput = True}
            Using prepare As Process = Process.Start(script)
                Environment.SetEnvironmentVariable("TZDIR", prepare.StandardOutput.ReadToEnd().Trim())
                prepare.WaitForExit()
            End Using
        End If
        Return Directory.GetCurrentDirectory()
    End Function

    Public Function RepoRoot() As String
        Dim folder As String = Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath)
        Do Until File.Exists(Path.Combine(folder, "stubs", "drive-c.sh"))
            folder = Path.GetDirectoryName(folder)
        Loop
        Return folder
    End Function

    ''' <summary>
    ''' In the test runner: starts this assembly again in the current folder with args as its
    ''' command line, runs the calling test there and returns what it printed; fails when the body
    ''' fails. In that child: runs body and ends the process.
    ''' </summary>
    Public Function InChild(body As Action, Optional args As String = "") As String
        If InChildProcess Then
            Try
                body()
                Console.Out.Flush()
                Environment.Exit(0)
            Catch ex As Exception
                Console.WriteLine("FAILED: " & ex.ToString())
                Console.Out.Flush()
                Environment.Exit(1)
            End Try
        End If
        Dim caller As MethodBase = New StackFrame(1).GetMethod()
        Dim info As New ProcessStartInfo("mono", """" & New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath & """ " & args) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .WorkingDirectory = Directory.GetCurrentDirectory()}
        info.EnvironmentVariables(TestVariable) = caller.DeclaringType.FullName & "." & caller.Name
        ' Mono keeps Registry.CurrentUser under ~/.mono/registry: each run gets its own.
        info.EnvironmentVariables("HOME") = Directory.GetCurrentDirectory()
        Using child As Process = Process.Start(info)
            Dim errors = child.StandardError.ReadToEndAsync()
            Dim output As String = child.StandardOutput.ReadToEnd()
            If Not child.WaitForExit(180000) Then child.Kill()
            Assert.True(child.ExitCode = 0, output & errors.Result)
            Return output
        End Using
    End Function

    ''' <summary>
    ''' The child's entry point: runs the test named in SETQUEW_TEST.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim name As String = Environment.GetEnvironmentVariable(TestVariable)
        If name Is Nothing Then Return
        Dim watcher As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler watcher.Tick, AddressOf AnswerDialogs
        watcher.Start()
        Dim typeName As String = name.Substring(0, name.LastIndexOf("."c))
        Dim test As Type = Assembly.GetExecutingAssembly().GetType(typeName)
        Try
            test.GetMethod(name.Substring(typeName.Length + 1)).Invoke(Activator.CreateInstance(test), Nothing)
        Catch ex As TargetInvocationException
            Console.WriteLine("FAILED: " & ex.InnerException.ToString())
            Environment.Exit(1)
        End Try
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                Console.WriteLine("MSG: " & Left(text, 300))
                Console.Out.Flush()
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes)
            ElseIf f.GetType() Is GetType(Form) AndAlso f.Modal Then
                ' Visual Basic's InputBox: a plain form with one text box.
                If InputText IsNot Nothing Then f.Controls.OfType(Of TextBox)().First().Text = InputText
                f.DialogResult = DialogResult.OK
            ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                ' A file dialog: accepts the name it proposes.
                Descendants(f).OfType(Of Button)().First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
            End If
        Next
    End Sub

    Private Function Descendants(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>
    ''' Pumps the UI until condition holds (a background worker's completion arrives this way).
    ''' </summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 60)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > limit Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Public Sub DoubleClick(target As Control)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>A control that its form keeps private, by name.</summary>
    Public Function Find(owner As Control, name As String) As Control
        Return owner.Controls.Find(name, True).First()
    End Function

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function
End Module
