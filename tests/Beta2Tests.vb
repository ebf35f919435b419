''' <summary>
''' Starts the Beta2 program afresh for each test through RunningProgram, acts on it through menu
''' items and buttons, and reads controls back on its UI thread. The menu test checks which of eight
''' fields each of three views leaves visible. The benchmark test runs benchmarks 1, 2 and 3 in that
''' order, checking after each that the next one's button has appeared. It recomputes every score
''' from the times the fields show, turned back into ticks.
''' </summary>
Public Class Beta2Tests

    Private Shared Function Start() As RunningProgram
        Return New RunningProgram(GetType(Black_Hole_V4_Beta2.Form1).Assembly)
    End Function

    <Fact>
    Public Sub MenuSwitchesBetweenMultiSingleAndThreadedFields()
        Dim boxes = {"TextBox3", "TextBox2", "TextBox4", "TextBox7", "TextBox1", "TextBox11", "TextBox12", "TextBox10"}
        Using app = Start()
            For Each view In {New With {.Item = "SinglethreadedBenchmarkToolStripMenuItem1", .Shown = {"TextBox7", "TextBox1", "TextBox11"}},
                              New With {.Item = "ThreadedBenchmarkToolStripMenuItem", .Shown = {"TextBox12", "TextBox10"}},
                              New With {.Item = "MultithreadedBenchmarkToolStripMenuItem1", .Shown = {"TextBox3", "TextBox2", "TextBox4"}}}
                ' Click only queues the menu item's click on the UI thread, and the Visible reads
                ' that follow are queued behind it.
                app.Click(app.Part(view.Item))
                For Each box In boxes
                    ' A field must be visible exactly when the view lists it, so the other five or
                    ' six must be hidden.
                    Assert.True(view.Shown.Contains(box) = app.Visible(box), view.Item & ": " & box)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BenchmarksOneTwoAndThreeScoreByTheirTimes()
        Using app = Start()
            Assert.Equal("Benchmark 1 completed!", app.RunBenchmark("Button2"))
            Dim t = {"TextBox3", "TextBox2", "TextBox4"}.Select(AddressOf app.Ticks).ToArray()
            Assert.All(t, Sub(ticks) Assert.True(ticks > 0))
            ' Example: with 0.5 s in TextBox3 and TextBox2 (5,000,000 ticks) and 1 s in TextBox4,
            ' each term is 10,000, so 30,000, and on 4 processors the score is 120,000.
            Assert.Equal(CLng(1.0E+11 / t(2) + 5.0E+10 / t(0) + 5.0E+10 / t(1)) * Environment.ProcessorCount, CLng(app.Text("TextBox6")))
            Assert.True(app.Visible("Button4"))

            Assert.Equal("Benchmark 2 completed!", app.RunBenchmark("Button4"))
            t = {"TextBox12", "TextBox10"}.Select(AddressOf app.Ticks).ToArray()
            Assert.All(t, Sub(ticks) Assert.True(ticks > 0))
            Assert.Equal(CLng(1.0E+11 / t(1) + 1.0E+11 / t(0)) * Math.Min(Environment.ProcessorCount, 4), CLng(app.Text("TextBox14")))
            Assert.True(app.Visible("Button5"))
            Assert.False(app.Visible("Button4"))

            Assert.Equal("Benchmark 3 completed!", app.RunBenchmark("Button5"))
            t = {"TextBox7", "TextBox1", "TextBox11"}.Select(AddressOf app.Ticks).ToArray()
            Assert.All(t, Sub(ticks) Assert.True(ticks > 0))
            ' Unlike the first two, benchmark 3's sum is multiplied by a fixed 4, whatever the
            ' processor count.
            Assert.Equal(CLng(5.5E+10 / t(0) + 1.0E+11 / t(2) + 4.5E+10 / t(1)) * 4, CLng(app.Text("TextBox8")))
            Assert.Equal(CLng(app.Text("TextBox6")) + CLng(app.Text("TextBox8")) + CLng(app.Text("TextBox14")), CLng(app.Text("TextBox13")))
        End Using
    End Sub

End Class
