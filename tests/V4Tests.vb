Public Class V4Tests

    Private Shared Function Start() As RunningProgram
        Return New RunningProgram(GetType(Black_Hole_V4.Form1).Assembly)
    End Function

    <Fact>
    Public Sub StartShowsBenchmarkOneAndHidesTheRest()
        Using app = Start()
            For Each hidden In {"Label16", "Button3", "TextBox6", "TextBox7", "TextBox11", "Label27", "Label37", "Label38"}
                Assert.False(app.Visible(hidden), hidden)
            Next
            For Each shown In {"Button1", "Button2", "Button5", "TextBox3", "TextBox4", "Label10"}
                Assert.True(app.Visible(shown), shown)
            Next
            Assert.True(app.OnUi(Function() app.Part("Timer1").Enabled AndAlso app.Part("Timer2").Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub MenuSwitchesBetweenMultiAndSingleThreadedFields()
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

End Class
