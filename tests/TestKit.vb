Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs every Sub marked &lt;Test&gt; and drives the program's modal dialogs: each handler queued with
''' OnDialog gets the next modal form that opens, MessageBoxes included.
''' </summary>
<AttributeUsage(AttributeTargets.Method)> Public Class TestAttribute
    Inherits Attribute
End Class

Public Module TestKit

    Public Messages As New List(Of String)
    Private mobjHandlers As New Queue(Of Action(Of Form))
    Private mobjSeen As New List(Of Form)
    Private mobjErrors As New List(Of Exception)
    Private WithEvents mobjTimer As New System.Windows.Forms.Timer With {.Interval = 30}

    Public Function Main() As Integer
        Dim intPassed, intFailed As Integer
        Dim strOnly As String = Environment.GetEnvironmentVariable("TEST_ONLY")

        Application.EnableVisualStyles()
        For Each objMethod As MethodInfo In GetType(TestKit).Assembly.GetTypes().SelectMany(Function(t) t.GetMethods()).Where(Function(m) m.GetCustomAttributes(GetType(TestAttribute), False).Length > 0)
            Dim strName As String = objMethod.DeclaringType.Name & "." & objMethod.Name
            Dim intFailedBefore As Integer = intFailed
            If strOnly IsNot Nothing AndAlso Not strName.Contains(strOnly) Then Continue For
            ' A test whose dialog never comes would wait forever: it fails the run after two minutes.
            Dim objWatchdog As New Threading.Timer(Sub()
                                                       Console.WriteLine("FAIL " & strName & ": timed out")
                                                       Console.WriteLine(intPassed & " passed, " & (intFailedBefore + 1) & " failed")
                                                       Environment.Exit(1)
                                                   End Sub, Nothing, 120000, Threading.Timeout.Infinite)
            Try
                Reset()
                objMethod.Invoke(Nothing, Nothing)
                If mobjErrors.Count > 0 Then Throw New Exception("In a dialog", mobjErrors(0))
                intPassed += 1
                Console.WriteLine("PASS " & strName)
            Catch objException As Exception
                intFailed += 1
                Console.WriteLine("FAIL " & strName & ": " & If(objException.InnerException, objException).ToString)
            End Try
            objWatchdog.Dispose()
        Next
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("software\briretor\maxcopy", False)
        Console.WriteLine(intPassed & " passed, " & intFailed & " failed")
        ' Ends a run thread that a failed test left behind, too.
        Environment.Exit(If(intFailed = 0, 0, 1))
    End Function

    ''' <summary>
    ''' A clean start for each test: the globals, the registry key, the dialog queue and a new
    ''' scratch folder (returned).
    ''' </summary>
    Public Sub Reset()
        gobjXmlDoc = Nothing : gstrProjectFile = String.Empty : gblnLog = False : gstrLogFilePath = String.Empty
        gblnCommandLineMode = False : gblnSuppressVerifyFileCount = False : gblnCloseOnFinish = False
        briretor.Common.AppControl.Instance.LoggingMode = briretor.Common.Enums.EnumLoggingMode.Normal
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("software\briretor\maxcopy", False)
        For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList
            objForm.Dispose()
        Next
        mobjHandlers.Clear() : Messages.Clear() : mobjErrors.Clear()
        Scratch = Path.Combine(Path.GetTempPath, "maxcopy-tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Scratch)
    End Sub

    Public Scratch As String

    Public Sub Check(ByVal Condition As Boolean, ByVal Message As String)
        If Not Condition Then Throw New Exception(Message)
    End Sub

    Public Sub Same(ByVal Expected As Object, ByVal Actual As Object, ByVal What As String)
        If Not Object.Equals(Expected, Actual) Then Throw New Exception(What & ": expected <" & Convert.ToString(Expected) & "> but was <" & Convert.ToString(Actual) & ">")
    End Sub

    Public Sub OnDialog(ByVal Handler As Action(Of Form))
        mobjHandlers.Enqueue(Handler)
        mobjTimer.Start()
    End Sub

    ''' <summary>Answers a MessageBox with its button of that text, recording the message.</summary>
    Public Sub Answer(ByVal ButtonText As String)
        OnDialog(Sub(f) _clickButton(f, ButtonText))
    End Sub

    ''' <summary>Types the path into a file dialog and accepts it.</summary>
    Public Sub ChooseFile(ByVal FilePath As String)
        OnDialog(Sub(f)
                     Find(Of ComboBox)(f).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FilePath
                     _clickButton(f, If(f.Text.StartsWith("Save"), "Save", "Open"))
                 End Sub)
    End Sub

    Public Function Find(Of T As Control)(ByVal Parent As Control) As List(Of T)
        Dim objFound As New List(Of T)
        For Each objControl As Control In Parent.Controls
            If TypeOf objControl Is T Then objFound.Add(DirectCast(objControl, T))
            objFound.AddRange(Find(Of T)(objControl))
        Next
        Return objFound
    End Function

    ''' <summary>A private field, or a private WithEvents control, of the form.</summary>
    Public Function GetField(ByVal Target As Object, ByVal Name As String) As Object
        Dim objField As FieldInfo = Target.GetType.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance)
        If objField IsNot Nothing Then Return objField.GetValue(Target)
        Return Target.GetType.GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Target, Nothing)
    End Function

    ''' <summary>Lines of the Application event log that Mono keeps in MONO_EVENTLOG_TYPE's folder.</summary>
    Public Function EventLogText() As String
        Dim strFolder As String = Path.Combine(Environment.GetEnvironmentVariable("MONO_EVENTLOG_TYPE").Substring(6), "Application")
        If Not Directory.Exists(strFolder) Then Return String.Empty
        Return String.Join(vbLf, Directory.GetFiles(strFolder).Select(Function(f) File.ReadAllText(f)))
    End Function

    ''' <summary>Calls a form's private member, such as an event handler the designer wires.</summary>
    Public Function CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return Target.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, Args)
    End Function

    ''' <summary>Pumps the message loop until the condition holds, failing after the timeout.</summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), ByVal What As String, Optional ByVal Seconds As Integer = 30)
        Dim dtEnd As Date = Date.Now.AddSeconds(Seconds)
        While Not Condition()
            If Date.Now > dtEnd Then Throw New Exception("Timed out waiting for " & What & " (open: " & _
                String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType.Name & " " & f.Text & Convert.ToString(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)))) & ")")
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Public Sub WaitForHandlers()
        WaitFor(Function() mobjHandlers.Count = 0, "the expected dialogs")
    End Sub

    Private Sub _clickButton(ByVal objForm As Form, ByVal ButtonText As String)
        Dim objText As FieldInfo = objForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If objText IsNot Nothing Then Messages.Add(Convert.ToString(objText.GetValue(objForm)))
        Find(Of Button)(objForm).First(Function(b) b.Text.Replace("&", "") = ButtonText).PerformClick()
    End Sub

    Private Sub mobjTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mobjTimer.Tick
        Dim objForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso Not mobjSeen.Contains(f))
        If objForm Is Nothing OrElse mobjHandlers.Count = 0 Then Exit Sub
        mobjSeen.Add(objForm)
        ' A file dialog shows the same form each time, so a form counts as seen only while it is up.
        AddHandler objForm.VisibleChanged, Sub() If Not objForm.Visible Then mobjSeen.Remove(objForm)
        ' Run after the tick returns, so that a dialog the handler opens gets the next tick.
        Dim objHandler As Action(Of Form) = mobjHandlers.Dequeue()
        objForm.BeginInvoke(Sub()
                                Try
                                    objHandler(objForm)
                                Catch objException As Exception
                                    mobjErrors.Add(objException)
                                End Try
                            End Sub)
    End Sub

End Module
