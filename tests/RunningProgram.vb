Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts a program the way a user does, through its entry point (My.Application and its main
' form) on a UI thread of its own, and reaches its forms from the test thread.
Public Class RunningProgram
    Implements IDisposable

    Private ReadOnly thread As Thread
    Private ReadOnly answered As New HashSet(Of Form)
    Public ReadOnly MainForm As Form

    Public Sub New(ByVal program As Assembly)
        thread = New Thread(Sub() program.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
        thread.SetApartmentState(ApartmentState.STA)
        ' A program whose window failed to close must not keep the test runner from exiting.
        thread.IsBackground = True
        thread.Start()
        MainForm = WaitFor(Function() OpenForm("Form1"))
        WaitFor(Function() OnUi(Function() MainForm.Visible))
    End Sub

    Public Function OpenForm(ByVal typeName As String) As Form
        Return OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = typeName AndAlso Not f.IsDisposed))
    End Function

    ' A control, timer or menu item of a form (the designer's Friend members), by default the main form.
    Public Function Part(ByVal name As String, Optional ByVal owner As Form = Nothing) As Object
        owner = If(owner, MainForm)
        Return owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(owner)
    End Function

    Public Function Visible(ByVal name As String) As Boolean
        Return OnUi(Function() CBool(Part(name).Visible))
    End Function

    Public Function Text(ByVal name As String) As String
        Return OnUi(Function() CStr(Part(name).Text))
    End Function

    Public Function OnUi(Of T)(ByVal work As Func(Of T)) As T
        If MainForm Is Nothing Then Return work()
        Return CType(MainForm.Invoke(work), T)
    End Function

    Public Sub OnUi(ByVal work As Action)
        MainForm.Invoke(work)
    End Sub

    Public Sub Click(ByVal item As Object)
        MainForm.BeginInvoke(New Action(Sub() item.PerformClick()))
    End Sub

    ' Presses OK on the next message box the program shows and returns its text.
    Public Function AnswerMessageBox(Optional ByVal seconds As Integer = 600) As String
        Dim box = WaitFor(Function() OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Not answered.Contains(f))), seconds)
        answered.Add(box)
        Return OnUi(Function()
                        box.DialogResult = DialogResult.OK
                        ' Mono's message box paints its text itself and keeps it in this field.
                        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                    End Function)
    End Function

    ' Runs a benchmark from its button as a user does, pressing OK on the message box that opens
    ' it and on the one that closes it; returns the closing one's text.
    Public Function RunBenchmark(ByVal button As String) As String
        Click(Part(button))
        AnswerMessageBox()
        Return AnswerMessageBox()
    End Function

    ' A time the program shows in seconds, back in the 100 ns ticks it was measured in.
    Public Function Ticks(ByVal name As String) As Long
        Return CLng(Math.Round(CDbl(Text(name)) * TimeSpan.TicksPerSecond))
    End Function

    Public Shared Function WaitFor(Of T)(ByVal probe As Func(Of T), Optional ByVal seconds As Integer = 30) As T
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do
            Dim value = probe()
            If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            If DateTime.Now > deadline Then Throw New TimeoutException("Waited " & seconds & " s in vain.")
            Thread.Sleep(100)
        Loop
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub()
                 For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot MainForm).ToList()
                     f.Close()
                 Next
                 MainForm.Close()
             End Sub)
        thread.Join(30000)
    End Sub
End Class
