Public Class Beta2Tests

    Private Shared Function Start() As RunningProgram
        Return New RunningProgram(GetType(Black_Hole_V4_Beta2.Form1).Assembly)
    End Function

    <Fact>
    Public Sub StartShowsBenchmarkOneAndHidesTheRest()
        Using app = Start()
            For Each hidden In {"Label16", "Button4", "Button5", "TextBox6", "TextBox7", "TextBox11", "TextBox12", "TextBox10", "Label27", "Label37", "Label38"}
                Assert.False(app.Visible(hidden), hidden)
            Next
            For Each shown In {"Button1", "Button2", "TextBox3", "TextBox2", "TextBox4", "Label10"}
                Assert.True(app.Visible(shown), shown)
            Next
            Assert.True(app.OnUi(Function() app.Part("Timer1").Enabled AndAlso app.Part("Timer2").Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub MenuSwitchesBetweenMultiSingleAndThreadedFields()
        Dim boxes = {"TextBox3", "TextBox2", "TextBox4", "TextBox7", "TextBox1", "TextBox11", "TextBox12", "TextBox10"}
        Using app = Start()
            For Each view In {New With {.Item = "SinglethreadedBenchmarkToolStripMenuItem1", .Shown = {"TextBox7", "TextBox1", "TextBox11"}},
                              New With {.Item = "ThreadedBenchmarkToolStripMenuItem", .Shown = {"TextBox12", "TextBox10"}},
                              New With {.Item = "MultithreadedBenchmarkToolStripMenuItem1", .Shown = {"TextBox3", "TextBox2", "TextBox4"}}}
                app.Click(app.Part(view.Item))
                For Each box In boxes
                    Assert.True(view.Shown.Contains(box) = app.Visible(box), view.Item & ": " & box)
                Next
            Next
        End Using
    End Sub

End Class
