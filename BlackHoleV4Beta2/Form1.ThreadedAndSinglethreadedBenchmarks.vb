' Runs two CPU timing benchmarks on the main form and combines their scores. Button4_Click_1 is
' the multithreaded run, called Benchmark 2. It starts up to three helper threads according to the
' processor count and limits the process to as many processors as there are busy threads. It then
' times two batches of integer loops on the UI thread and writes a score to TextBox14, after which
' it reveals Button5. Button5_Click is the single-threaded run, called Benchmark 3: it pins the
' process to one processor, times three batches, writes TextBox8, sums TextBox6, TextBox8 and
' TextBox14 into TextBox13, then widens the affinity again. The remaining handlers only switch
' which labels and boxes are visible or open other forms.
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached to an event elsewhere. It passes a fixed
    ''' web address to Process.Start, which opens it with the system's default handler for that kind
    ''' of address.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Performance And Ranking link
        System.Diagnostics.Process.Start("http://www.computerforum.com/212578-official-smiles-benchmark-2-0-ranking-thread-new-version-p.html")
    End Sub 'End

    ''' <summary>
    ''' Runs three timed blocks of counting loops on the UI thread, shows each block's seconds,
    ''' turns the three tick counts into a score, and adds it to the other two benchmark scores.
    ''' Button4_Click_1 reveals this button only after it has filled TextBox14, which this method
    ''' reads near its end.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Affinity mask 1 allows only the first processor, so every timed loop below runs on one
        ' core. The mask stays at 1 until the blocks at the end of this method, so an exception in
        ' between leaves the process pinned.
        System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 1
        'This block shows and hides boxes etc.
        Label10.Hide()
        Label6.Hide()
        Label5.Hide()
        TextBox3.Hide()
        TextBox2.Hide()
        TextBox4.Hide()

        Label27.Show()
        Label37.Show()
        Label38.Show()
        Label2.Show()
        Label1.Show()

        ' TextBox7, TextBox1 and TextBox11 are the three boxes this method fills with seconds.
        ' TextBox12 and TextBox10, which hold Button4_Click_1's times, are hidden.
        TextBox7.Show()

        TextBox11.Show()
        TextBox1.Show()

        Label16.Show()
        TextBox12.Hide()
        TextBox10.Hide()

        Label16.Text = "Benchmarking in progress."
        'This block shows and hides boxes etc.

        MessageBox.Show("Benchmarking will begin once you press OK. Please note that it may take several minutes to complete the benchmark depending on the speed of your CPU. The application may become unresponsive for a period of time during benchmarking; please leave the benchmark running.", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)
        'This is to tell the user what is happening.

        'These declare the needed variables.
        Dim TestHalf1timeResult As Int64
        Dim TestHalf2timeResult As Int64
        Dim TestHalf3timeResult As Int64
        'These declare the needed variables.

        'three
        Dim start3 As System.DateTime = Now

        ' d2 starts at 0, and each pass adds and then subtracts 1, so it ends where it began. The
        ' loops only spend a known number of passes: each -1000000000 To 1000000000 loop runs
        ' 2,000,000,001 times, and this block has 19 of those plus two of 1,000,000,000, about 40
        ' billion passes.
        Dim d2 As Integer
        Dim i2 As Integer
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        ' These two loops cover only 1 To 1000000000, half the range of the loops around them.
        For i2 = 1 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = 1 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        Dim end3 As System.DateTime = Now
        ' DateTime ticks are 100-nanosecond units, so the difference is the elapsed wall-clock
        ' time of the block, and a change of the system clock during the run would alter it.
        TestHalf1timeResult = (end3.Ticks - start3.Ticks)
        ' Dividing by TicksPerSecond, which is 10,000,000, gives seconds as a Double. For example,
        ' 550,000,000 ticks shows 55. The Double becomes text by implicit conversion.
        TextBox7.Text = (TestHalf1timeResult / TimeSpan.TicksPerSecond)
        ' The UI thread stays busy until this handler returns, so repainting the parent here is
        ' what makes this time appear before the next block starts.
        TextBox7.Parent.Refresh()

        'one
        Dim start As System.DateTime = Now
        ' d2 is an Integer, so d2 + 0.1 is computed as a Double and rounded back when stored. 0.1
        ' rounds to 0 and -0.1 rounds to 0, so d2 stays 0. This loop runs 999,000,001 times.
        For i2 = 1000000 To 1000000000
            d2 = d2 + 0.1
            d2 = d2 - 0.1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        Dim end4 As System.DateTime = Now
        ' This second block's time goes into TestHalf2timeResult and TextBox1. The score formula
        ' below weights it with 45,000,000,000.
        TestHalf2timeResult = (end4.Ticks - start.Ticks)
        TextBox1.Text = (TestHalf2timeResult / TimeSpan.TicksPerSecond)
        TextBox1.Parent.Refresh()

        'two
        Dim startFP As System.DateTime = Now
        ' iFP is a Double, so this loop steps a floating-point counter from 1 to 1,000,000,000.
        ' dFP keeps its default 0, so each pass stores 12.568 rounded to 13 and then -12.568
        ' rounded to -13. d2 stays at -13 through the ±1 loops that follow.
        Dim iFP As Double
        Dim dFP As Double
        For iFP = 1 To 1000000000
            d2 = dFP + 12.568
            d2 = dFP - 12.568
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        For i2 = -1000000000 To 1000000000
            d2 = d2 + 1
            d2 = d2 - 1
        Next
        Dim endFP As System.DateTime = Now
        ' This third block's time fills TestHalf3timeResult and TextBox11. The score formula below
        ' weights it with 100,000,000,000.
        TestHalf3timeResult = (endFP.Ticks - startFP.Ticks)
        TextBox11.Text = (TestHalf3timeResult / TimeSpan.TicksPerSecond)
        TextBox11.Parent.Refresh()

        Dim s As Int64

        ' Each term divides a fixed constant by a measured time in ticks, so a faster run gives a
        ' higher score. TestHalf1timeResult is the first timed part, TestHalf2timeResult the second
        ' and TestHalf3timeResult the third. For example,
        ' 550,000,000, 1,000,000,000 and 450,000,000 ticks each give 100, so s is 300 and TextBox8
        ' shows 1200. The result of / is a Double that is rounded when stored in the Int64. A zero
        ' tick count gives Infinity, and converting that to Int64 throws an OverflowException.
        s = ((55000000000 / TestHalf1timeResult) + (100000000000 / TestHalf3timeResult) + (45000000000 / TestHalf2timeResult))
        ' TextBox8 holds four times the summed score as text. This method reads that value back a
        ' few lines below as Benchmark3Score.
        TextBox8.Text = (s + s + s + s)

        'end

        Label16.Text = ("Benchmark 3 complete.")
        ' Hiding Button5 keeps this benchmark from being started a second time from this button.
        Button5.Hide()


        ' These read the three scores back from text boxes through implicit String to Int64
        ' conversion. Text that is not a number, such as an empty box, throws InvalidCastException
        ' here, after the benchmark has already run and before the affinity is widened. TextBox14
        ' is written by Button4_Click_1, and no code in this file writes TextBox6.
        Dim Benchmark1Score As Int64 = TextBox6.Text
        Dim Benchmark3Score As Int64 = TextBox8.Text
        Dim Benchmark2Score As Int64 = TextBox14.Text


        'We take the totals above and add them all together
        TextBox13.Text = (Benchmark1Score + Benchmark3Score + Benchmark2Score)

        Label8.Hide()
        TextBox5.Text = TextBox6.Text ' This copies the value in Textbox 6 to textbox 5
        TextBox9.Text = TextBox8.Text ' This copies the value in Textbox 8 to textbox 9

        MessageBox.Show("Benchmark 3 completed!", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information) ' This is the message box that informs the user of its completion

        'These blocks let the application run on all CPUs again: the mask 2^N - 1, computed above
        '16 processors, with every bit set from 64 on
        If System.Environment.ProcessorCount = 1 Then
            ' With one processor the mask is 1, the same value set at the start, so nothing
            ' changes.
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 1
        End If
        If System.Environment.ProcessorCount = 2 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 3
        End If
        If System.Environment.ProcessorCount = 3 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 7
        End If

        If System.Environment.ProcessorCount = 4 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 15
        End If

        If System.Environment.ProcessorCount = 5 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 31
        End If
        If System.Environment.ProcessorCount = 6 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 63
        End If

        If System.Environment.ProcessorCount = 7 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 127
        End If

        If System.Environment.ProcessorCount = 8 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 255
        End If

        If System.Environment.ProcessorCount = 9 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 511
        End If

        If System.Environment.ProcessorCount = 10 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 1023
        End If

        If System.Environment.ProcessorCount = 11 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 2047
        End If

        If System.Environment.ProcessorCount = 12 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 4095
        End If

        If System.Environment.ProcessorCount = 13 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 8191
        End If

        If System.Environment.ProcessorCount = 14 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 16383
        End If
        If System.Environment.ProcessorCount = 15 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 32767
        End If

        If System.Environment.ProcessorCount = 16 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 65535

        End If
        ' The test against 64 matters because Visual Basic masks a Long shift count to its low six
        ' bits. 1L << 64 would equal 1, and subtracting 1 would give a mask of 0. With 20
        ' processors the mask is (1L << 20) - 1 = 1,048,575.
        If System.Environment.ProcessorCount > 16 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = If(System.Environment.ProcessorCount < 64, (1L << System.Environment.ProcessorCount) - 1, -1L)
        End If

    End Sub

    ''' <summary>
    ''' The form's default instance is shown modelessly, so this handler returns at once and the
    ''' main form stays usable.
    ''' </summary>
    Private Sub SystemInformationToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SystemInformationToolStripMenuItem1.Click
        'This opens the system information page.
        Form3.Show()
    End Sub

    ''' <summary>
    ''' Switches to the view with Label10, Label6, Label5, TextBox3, TextBox4 and TextBox2, and
    ''' hides both benchmarks' time boxes. Label1, Label2 and Label16 are left as they are.
    ''' </summary>
    Private Sub MultithreadedBenchmarkToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultithreadedBenchmarkToolStripMenuItem1.Click
        'This block is for SHOWING/HIDING/ WHEN USER SELECTS TAB IN TOOLSTRIP
        Label10.Show()
        Label6.Show()
        Label5.Show()
        TextBox3.Show()
        TextBox4.Show()
        Label27.Hide()
        Label37.Hide()
        Label38.Hide()

        TextBox7.Hide()

        TextBox11.Hide()
        TextBox1.Hide()
        TextBox2.Show()
        TextBox12.Hide()
        TextBox10.Hide()
        'This block is for SHOWING/HIDING/ WHEN USER SELECTS TAB IN TOOLSTRIP
    End Sub

    ''' <summary>
    ''' Mirrors the handler above: it shows the three single-threaded time boxes TextBox7, TextBox1
    ''' and TextBox11 with their labels, and hides the other views' boxes.
    ''' </summary>
    Private Sub SinglethreadedBenchmarkToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SinglethreadedBenchmarkToolStripMenuItem1.Click
        'This block is for SHOWING/HIDING/ WHEN USER SELECTS TAB IN TOOLSTRIP
        Label10.Hide()
        Label6.Hide()
        Label5.Hide()
        TextBox3.Hide()
        TextBox4.Hide()
        Label27.Show()
        Label37.Show()
        Label38.Show()
        TextBox7.Show()

        TextBox11.Show()
        TextBox2.Hide()
        TextBox1.Show()
        TextBox12.Hide()
        TextBox10.Hide()
        'This block is for SHOWING/HIDING/ WHEN USER SELECTS TAB IN TOOLSTRIP
    End Sub

    ''' <summary>
    ''' Has no Handles clause; when called, it shows Form2's default instance modelessly.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Form2.Show()
    End Sub

    Private Sub AboutUsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutUsToolStripMenuItem1.Click
        'This opens about us page.
        Form4.Show()
    End Sub

    ''' <summary>
    ''' Starts helper threads according to the processor count, then times two blocks of counting
    ''' loops on the UI thread while the helpers run. It shows each block's seconds, stops the
    ''' helpers, and writes a score scaled by the number of busy threads to TextBox14.
    ''' </summary>
    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Label1, Label2 and TextBox1 belong to the single-threaded view and are hidden. TextBox12
        ' and TextBox10, which receive this method's two times, are shown.
        Label10.Hide()
        Label6.Hide()
        Label5.Hide()
        Label1.Hide()
        Label2.Hide()
        TextBox3.Hide()
        TextBox2.Hide()
        TextBox4.Hide()

        TextBox1.Hide()

        Label27.Show()
        Label37.Show()
        Label38.Show()

        TextBox10.Show()
        TextBox12.Show()
        Label16.Show()

        'Threads

        'Thread 1
        Dim Thread2 = New Threading.Thread(AddressOf Fux62)
        ' Three threads are created here but none has started yet. Which of Thread4, Thread2 and
        ' Thread3 start depends on the processor count below, and all three are aborted after the
        ' second timed block.
        Dim Thread3 = New Threading.Thread(AddressOf Fux63)


        'one
        Dim Thread4 As New System.Threading.Thread(AddressOf Fux64)


        ' The message box appears before any helper starts, so no helper is running while the user
        ' reads it.
        MessageBox.Show("Benchmarking will begin once you press OK. Please note that it may take several minutes to complete the benchmark depending on the speed of your CPU. The application may become unresponsive for a period of time during benchmarking; please leave the benchmark running.", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)
        'This is to tell the user what is happening.

        If System.Environment.ProcessorCount = 1 Then ' 1 Processor
            ' With one processor no helper starts, so only this thread's loops are timed.
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 1
        End If
        If System.Environment.ProcessorCount = 2 Then ' 2 Processors
            ' Mask 3 allows processors 0 and 1, one for this thread and one for Thread4.
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 3
            Thread4.Start()
        End If

        If System.Environment.ProcessorCount = 3 Then ' 3 Processors
            ' Mask 7 allows processors 0 to 2 for this thread, Thread4 and Thread2.
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 7
            Thread4.Start()
            Thread2.Start()
        End If

        If System.Environment.ProcessorCount = 4 Then '4 Processors
            ' Mask 15 allows processors 0 to 3. From four processors up to 34, every branch allows
            ' four processors and starts all three helpers, so four busy threads share four
            ' processors.
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 15
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()

        End If

        If System.Environment.ProcessorCount = 5 Then '5 Processors

            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 15
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If

        If System.Environment.ProcessorCount = 6 Then '6 Processors

            ' 23 sets bits 0, 1, 2 and 4, which is still four processors.
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 23
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 7 Then '7 Processors

            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 15
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If

        ' From 8 to 34 processors the mask is 85, which sets bits 0, 2, 4 and 6. The four threads
        ' are therefore placed on every second processor among the first eight.
        If System.Environment.ProcessorCount = 8 Then
            'CPU Information

            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()

        End If
        If System.Environment.ProcessorCount = 9 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 10 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 11 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If

        If System.Environment.ProcessorCount = 12 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 13 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 14 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 15 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 16 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 17 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 18 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 19 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 20 Then
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If


        If System.Environment.ProcessorCount = 21 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If



        If System.Environment.ProcessorCount = 22 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 23 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 24 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 25 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If

        If System.Environment.ProcessorCount = 26 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 27 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 28 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 29 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 30 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 31 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 32 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If

        ' 34 is the highest count handled. Above it no branch matches, so the affinity mask is
        ' left as it was.
        If System.Environment.ProcessorCount = 33 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        If System.Environment.ProcessorCount = 34 Then
            'CPU Information
            System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = 85
            Thread4.Start()
            Thread2.Start()
            Thread3.Start()
        End If
        ' Label16 is updated only after the helpers have started, and it is not repainted until
        ' the UI thread is free again.
        Label16.Show()
        Label16.Text = ("Benchmarking in progress.")


        ' i and d are Integer, and d returns to 0 after each pass, as d2 does in Button5_Click.
        Dim i As Integer
        Dim d As Integer
        ' These two untimed loops run before the first timestamp. Their 2,000,000,000 passes, made
        ' while the helpers are already running, count toward neither time.
        For i = 1 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = 1 To 1000000000
            d = d + 1
            d = d - 1
        Next

        'Two Integer Benchmarking
        Dim TestHalf1time As System.DateTime

        TestHalf1time = Now

        ' Sixteen loops of 2,000,000,001 passes each, 32,000,000,016 in all, run between the first
        ' pair of timestamps.
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next

        Dim TestHalf2time = Now

        ' The first block's ticks are stored, and its seconds are shown in TextBox12, for example
        ' 1,000,000,000 ticks shows 100.
        Dim TestHalf1timeResult As Int64 = (TestHalf2time.Ticks - TestHalf1time.Ticks)
        TextBox12.Text = (TestHalf1timeResult / TimeSpan.TicksPerSecond)
        ' The UI thread is still busy, so this repaint is the only way the first time shows before
        ' the second block finishes.
        TextBox12.Parent.Refresh()

        Dim TestHalf2timeResult As Int64
        ' TestHalf1time is reused as the start of the second block. After this line it no longer
        ' holds the first block's start, but TestHalf1timeResult already keeps that block's
        ' result.
        TestHalf1time = Now

        ' The second block has the same sixteen full-range loops as the first, so the two times
        ' can be compared directly.
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        For i = -1000000000 To 1000000000
            d = d + 1
            d = d - 1
        Next
        TestHalf2time = Now

        TestHalf2timeResult = (TestHalf2time.Ticks - TestHalf1time.Ticks)
        TextBox10.Text = (TestHalf2timeResult / TimeSpan.TicksPerSecond)
        TextBox10.Parent.Refresh()

        ' The helpers are stopped only after the second timestamp, so they stay busy through both
        ' timed blocks. Abort is called on all three threads, including any that did not start for
        ' the current processor count.
        Thread4.Abort()
        Thread2.Abort()
        Thread3.Abort()

        Dim MultiThreadedMultiplier As Int64

        ' The multiplier is the processor count, capped at 4 to match the most threads that are
        ' busy at once. Above 34 processors no helper started, so only this thread counts.
        If System.Environment.ProcessorCount < 4 Then
            ' For example, 2 processors gives a multiplier of 2 and 3 gives 3, matching the one or
            ' two helpers started above.
            MultiThreadedMultiplier = System.Environment.ProcessorCount
        ElseIf System.Environment.ProcessorCount > 34 Then
            MultiThreadedMultiplier = 1
        Else
            MultiThreadedMultiplier = 4
        End If

        ' Now we have the time
        TestHalf2timeResult = (TestHalf2time.Ticks - TestHalf1time.Ticks)

        TextBox10.Text = (TestHalf2timeResult / TimeSpan.TicksPerSecond)

        Dim results6 As Int64 ' The answer
        ' Each term divides 100,000,000,000 by a block's ticks, so 1,000,000,000 ticks for each
        ' block gives 100 + 100 = 200, and a multiplier of 4 makes TextBox14 show 800. The Double
        ' result is rounded into the Int64, and a zero tick count gives Infinity, which throws an
        ' OverflowException on that conversion.
        results6 = ((100000000000 / TestHalf2timeResult) + (100000000000 / TestHalf1timeResult))
        TextBox14.Text = (results6 * MultiThreadedMultiplier)
        Label16.Text = ("Benchmark 2 complete.")
        ' Showing Button5 and hiding Button4 makes Benchmark 3 available only after this run, so
        ' TextBox14 already holds a score when Button5_Click reads it. The affinity mask set above
        ' stays in place until Button5_Click replaces it.
        Button5.Show()
        Button4.Hide()
        MessageBox.Show("Benchmark 2 completed!", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Shows only TextBox10 and TextBox12, the two time boxes that Button4_Click_1 fills, and hides
    ''' the time boxes of the other views.
    ''' </summary>
    Private Sub ThreadedBenchmarkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThreadedBenchmarkToolStripMenuItem.Click
        Me.TextBox10.Show()
        Me.TextBox12.Show()
        Me.TextBox3.Hide()
        Me.TextBox4.Hide()

        Me.TextBox7.Hide()

        Me.TextBox11.Hide()
        Me.TextBox1.Hide()
        Me.TextBox2.Hide()

    End Sub

    'Enumerations are used to interpret data in a more human-friendly way.
    'Visit http://msdn.microsoft.com/library for information on enumerations.
    Public Enum InfoTypes
        ''' <summary>
        ''' Without explicit values the members count from 0 in declared order, so
        ''' OperatingSystemName is 0 and VideocardMem is 4.
        ''' </summary>
        OperatingSystemName
        ProcessorName
        AmountOfMemory
        VideocardName
        VideocardMem
    End Enum

End Class
