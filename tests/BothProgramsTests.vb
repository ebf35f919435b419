Imports System.Diagnostics

' The jobs that both programs share: the start, About, System Information and Exit.
Public Class BothProgramsTests

    ''' <summary>
    ''' Each row gives the program's main form type, whose assembly is started, the controls that
    ''' must be hidden right after start, and those that must be visible.
    ''' </summary>
    <Theory>
    <InlineData(GetType(Black_Hole_V4.Form1), New String() {"Label16", "Button3", "TextBox6", "TextBox7", "TextBox11", "Label27", "Label37", "Label38"},
                New String() {"Button1", "Button2", "Button5", "TextBox3", "TextBox4", "Label10"})>
    <InlineData(GetType(Black_Hole_V4_Beta2.Form1), New String() {"Label16", "Button4", "Button5", "TextBox6", "TextBox7", "TextBox11", "TextBox12", "TextBox10", "Label27", "Label37", "Label38"},
                New String() {"Button1", "Button2", "TextBox3", "TextBox2", "TextBox4", "Label10"})>
    Public Sub StartShowsBenchmarkOneAndHidesTheRest(ByVal form1 As Type, ByVal hidden As String(), ByVal shown As String())
        Using app As New RunningProgram(form1.Assembly)
            Assert.All(hidden, Sub(name) Assert.False(app.Visible(name), name))
            Assert.All(shown, Sub(name) Assert.True(app.Visible(name), name))
            ' Timers are reached by reflection like controls, and both must already be running
            ' once the main form shows.
            Assert.True(app.OnUi(Function() app.Part("Timer1").Enabled AndAlso app.Part("Timer2").Enabled))
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(Black_Hole_V4.Form1))>
    <InlineData(GetType(Black_Hole_V4_Beta2.Form1))>
    Public Sub AboutShowsTitleAndVersionAndClosesOnOk(ByVal form1 As Type)
        Using app As New RunningProgram(form1.Assembly)
            app.Click(app.Part("AboutUsToolStripMenuItem1"))
            ' The menu click is only queued, so WaitFor polls every 100 ms, for up to 30 s, until
            ' an undisposed Form4 is open.
            Dim about = RunningProgram.WaitFor(Function() app.OpenForm("Form4"))
            ' My.Application.Info describes the process's entry assembly: here, the test runner.
            Dim entry = Reflection.Assembly.GetEntryAssembly()
            Assert.Equal("Version " & entry.GetName().Version.ToString(), app.OnUi(Function() app.Part("Label2", about).Text))
            ' Single fails the test unless the entry assembly carries exactly one title attribute.
            Assert.Equal(entry.GetCustomAttributes(GetType(Reflection.AssemblyTitleAttribute), False).Cast(Of Reflection.AssemblyTitleAttribute)().Single().Title, app.OnUi(Function() app.Part("Label1", about).Text))
            app.OnUi(Sub() app.Part("Button1", about).PerformClick())
            ' OK must leave the About form disposed, not merely hidden.
            Assert.True(app.OnUi(Function() about.IsDisposed))
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(Black_Hole_V4.Form1))>
    <InlineData(GetType(Black_Hole_V4_Beta2.Form1))>
    Public Sub SystemInformationShowsThisMachine(ByVal form1 As Type)
        ' Only the first "model name" line is used, so on a machine with several processors the
        ' label must show the first one's model.
        Dim cpuinfo = IO.File.ReadAllLines("/proc/cpuinfo").First(Function(l) l.StartsWith("model name"))
        ' A line such as "MemTotal:  8000000 kB" splits into three fields, and the second is the
        ' size in kB.
        Dim memTotalKb = CDbl(IO.File.ReadAllLines("/proc/meminfo").First(Function(l) l.StartsWith("MemTotal:")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
        Using app As New RunningProgram(form1.Assembly)
            app.Click(app.Part("SystemInformationToolStripMenuItem1"))
            Dim info = RunningProgram.WaitFor(Function() app.OpenForm("Form3"))
            ' Labels 1 to 7 are read in one UI call, so shown(0) is Label1 and shown(5) is Label6,
            ' and Labels 4, 5 and 7 go unchecked.
            Dim shown = app.OnUi(Function() Enumerable.Range(1, 7).Select(Function(i) CStr(app.Part("Label" & i, info).Text)).ToArray())
            Assert.Equal("Operating system: " & New Microsoft.VisualBasic.Devices.ComputerInfo().OSFullName, shown(0))
            Assert.Equal("Processor: " & cpuinfo.Substring(cpuinfo.IndexOf(":"c) + 1).Trim(), shown(1))
            ' Example: 8,000,000 kB / 1024 gives 7812.5, so the label must read "Memory: 7812.5
            ' MB".
            Assert.Equal("Memory: " & Math.Round(memTotalKb / 1024, 2) & " MB", shown(2))
            ' The load changes from moment to moment, so only its form is checked: a whole number
            ' of percent.
            Assert.Matches("^CPU load: \d+ %$", shown(5))
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(Black_Hole_V4.Form1))>
    <InlineData(GetType(Black_Hole_V4_Beta2.Form1))>
    Public Sub ExitEndsTheProgram(ByVal form1 As Type)
        ' Windows of the forms that earlier tests closed in this process may linger on the display.
        Dim earlier = Xdotool("search --onlyvisible --name ^Exit$").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        ' The program runs in a mono process of its own, so that its exit and exit code can be
        ' observed without ending the test runner.
        Using program = Process.Start("mono", """" & form1.Assembly.Location & """")
            Try
                ' A search with no new window yields only empty entries, so FirstOrDefault gives
                ' Nothing and WaitFor keeps polling.
                Dim exitButton = RunningProgram.WaitFor(Function() Xdotool("search --onlyvisible --name ^Exit$").Split(ControlChars.Lf).FirstOrDefault(Function(w) w <> "" AndAlso Not earlier.Contains(w)))
                ' The click lands 10 pixels right of and below the Exit window's top-left corner.
                Xdotool("mousemove --window " & exitButton & " 10 10 click 1")
                Assert.True(program.WaitForExit(30000), "still running")
                Assert.Equal(0, program.ExitCode)
            Finally
                ' The process is killed when an assertion fails or it hangs, so its window cannot
                ' turn up in later searches.
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs xdotool and returns its standard output, for a search one window id per line. The test
    ''' fails if xdotool takes more than 30 s.
    ''' </summary>
    Private Shared Function Xdotool(ByVal arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using tool = Process.Start(info)
            Assert.True(tool.WaitForExit(30000), "xdotool " & arguments)
            Return tool.StandardOutput.ReadToEnd()
        End Using
    End Function

End Class
