''' <summary>
''' Starts the V4 program afresh through RunningProgram and works it as a user would, reading
''' controls back on its UI thread. The menu test swaps between the multithreaded and
''' single-threaded fields. The benchmark test runs benchmark 1 then benchmark 2 and recomputes each
''' score from the shown times. It then starts the program anew to run benchmark 2 alone. The upload
''' test writes the scores straight into the fields, submits two users through Form2 and checks
''' their ranking against the scoreboard service.
''' </summary>
Public Class V4Tests

    Private Shared Function Start() As RunningProgram
        Return New RunningProgram(GetType(Black_Hole_V4.Form1).Assembly)
    End Function

    <Fact>
    Public Sub MenuSwitchesBetweenMultiAndSingleThreadedFields()
        ' The two groups are checked against each other, so each menu item must show one group and
        ' hide the other.
        Dim multiThreaded = {"Label10", "Label6", "Label5", "TextBox3", "TextBox4"}
        Dim singleThreaded = {"Label27", "Label37", "Label38", "TextBox7", "TextBox11"}
        Using app = Start()
            app.Click(app.Part("SinglethreadedBenchmarkToolStripMenuItem1"))
            Assert.All(singleThreaded, Sub(name) Assert.True(app.Visible(name), name))
            Assert.All(multiThreaded, Sub(name) Assert.False(app.Visible(name), name))
            app.Click(app.Part("MultithreadedBenchmarkToolStripMenuItem1"))
            Assert.All(multiThreaded, Sub(name) Assert.True(app.Visible(name), name))
            Assert.All(singleThreaded, Sub(name) Assert.False(app.Visible(name), name))
        End Using
    End Sub

    <Fact>
    Public Sub BenchmarksOneThenTwoScoreByTheirTimes()
        Using app = Start()
            Assert.Equal("Benchmark 1 completed!", app.RunBenchmark("Button2"))
            Dim first = app.Ticks("TextBox3"), second = app.Ticks("TextBox4")
            Assert.True(first > 0 AndAlso second > 0)
            ' Example: at 1 s in TextBox3 and 2 s in TextBox4, the sum is 10,000 + 5,000 = 15,000.
            ' On 8 processors the score is 15,000 × 6 = 90,000, on 2 processors 30,000.
            Dim busyThreads = Math.Min(Environment.ProcessorCount, 6)
            Assert.Equal(CLng(1.0E+11 / second + 1.0E+11 / first) * busyThreads, CLng(app.Text("TextBox6")))
            ' TextBox5 must show the same text as the benchmark 1 score.
            Assert.Equal(app.Text("TextBox6"), app.Text("TextBox5"))
            Assert.False(app.Visible("Button2"))

            Assert.Equal("Benchmark 2 completed!", app.RunBenchmark("Button5"))
            first = app.Ticks("TextBox7") : second = app.Ticks("TextBox11")
            Assert.True(first > 0 AndAlso second > 0)
            ' Benchmark 2's sum is multiplied by a fixed 5, whatever the processor count.
            Assert.Equal(CLng(1.0E+11 / first + 1.0E+11 / second) * 5, CLng(app.Text("TextBox8")))
            ' The total in TextBox13 must be the sum of both benchmark scores.
            Assert.Equal(CLng(app.Text("TextBox6")) + CLng(app.Text("TextBox8")), CLng(app.Text("TextBox13")))
            Assert.True(app.Visible("Button3"))
            Assert.False(app.Visible("Button5"))
        End Using
        ' Benchmark 2 is offered from the start: run alone, its score is the total.
        Using app = Start()
            Assert.Equal("Benchmark 2 completed!", app.RunBenchmark("Button5"))
            Assert.Equal(app.Text("TextBox8"), app.Text("TextBox13"))
        End Using
    End Sub

    ' Needs the scoreboard stand-in running on the port of the program's setting (tests/run.sh starts it).
    <Fact>
    Public Sub UploadRanksSubmissionsByTotalAndRefusesAnEmptyName()
        ' A fresh 32-hex-digit suffix keeps these names apart from rows stored by earlier runs,
        ' since the service keeps its rows as long as it runs.
        Dim run = Guid.NewGuid().ToString("N")
        Using app = Start()
            Dim ranking As String() = Nothing
            ' The low entry goes first, with a total of 300, and the high one after it, with a
            ' total of 700.
            For Each submission In {New With {.User = "low" & run, .Multi = 100, .Single = 200}, New With {.User = "high" & run, .Multi = 300, .Single = 400}}
                ' The scores as the two benchmarks leave them, with Button3 shown.
                app.OnUi(Sub()
                             ' Through late binding the Integer becomes the text "100".
                             app.Part("TextBox6").Text = submission.Multi
                             app.Part("TextBox8").Text = submission.Single
                             app.Part("TextBox13").Text = submission.Multi + submission.Single
                             app.Part("Button3").Show()
                             app.Part("Button3").PerformClick()
                         End Sub)
                Dim upload = RunningProgram.WaitFor(Function() app.OpenForm("Form2"))
                app.OnUi(Sub() app.Part("TextBox1", upload).Text = submission.User)
                ' The rank label is read right after this call returns, with no waiting, so the
                ' upload must be finished by then.
                app.OnUi(Sub() app.Part("Button1", upload).PerformClick())
                Assert.Matches("^Rank \d+ of \d+$", app.OnUi(Function() CStr(app.Part("Label2", upload).Text)))
                ' Only the list from the second upload is kept, and it must contain both entries.
                ranking = app.OnUi(Function() CType(app.Part("TextBox2", upload).Lines, String()))
            Next
            Dim high = Array.FindIndex(ranking, Function(line) line.StartsWith("high" & run & " | "))
            Dim low = Array.FindIndex(ranking, Function(line) line.StartsWith("low" & run & " | "))
            ' The list runs from highest total down, so high (700) must come before low (300), and
            ' both must be found.
            Assert.True(high >= 0 AndAlso low > high, String.Join(vbLf, ranking))
            ' The service writes user, processor, speed, total, multi, single and operating
            ' system, joined by " | ". So the low entry must end with its total 300 = 100 + 200
            ' and this machine's operating system name.
            Assert.EndsWith(" | total 300 | multi 100 | single 200 | " & New Microsoft.VisualBasic.Devices.ComputerInfo().OSFullName, ranking(low))

            Dim form2 = app.OpenForm("Form2")
            app.OnUi(Sub() app.Part("TextBox1", form2).Text = "")
            ' Click only queues the click, because the message box it opens would otherwise hold
            ' up the UI call. AnswerMessageBox then waits up to 30 s for that box.
            app.Click(app.Part("Button1", form2))
            Assert.Contains("user name", app.AnswerMessageBox(30))
            ' Refusing the empty name must leave Form2 open.
            Assert.False(app.OnUi(Function() form2.IsDisposed))
        End Using
    End Sub

End Class
