' Runs two timed CPU benchmarks on the form and shows their scores, and switches which result
' boxes are visible. Benchmark 1 starts helper threads, times two halves of an integer loop on the
' UI thread, then stops the helpers and scales its score by the thread count into TextBox6 and
' TextBox5. Benchmark 2 pins the process to the first logical processor, times an integer pass and
' a Double pass, and writes five times their score into TextBox8. It adds Benchmark 1's TextBox6
' value into TextBox13, so the total includes Benchmark 1 only if that ran first. The menu
' handlers toggle the two timing layouts and open other forms.
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Threading
Imports System.Runtime.CompilerServices
Imports System.Web.Services.Protocols
Imports System.Web.Services
Imports System.Threading.Thread
Imports System.IO
Imports System.Web
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Button2"

    ''' <summary>
    ''' Benchmark 1, multithreaded: one helper thread per further logical processor (at most five)
    ''' runs a Fux routine while the UI thread times two halves of integer loops.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MessageBox.Show("Benchmarking will begin once you press OK. Please note that it may take several minutes to complete the benchmark depending on the speed of your CPU. The application may become unresponsive for a period of time during benchmarking; please leave the benchmark running.", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Label16.Show()
        Label16.Text = "Benchmarking in progress."
        Dim helpers As New List(Of Thread)
        ' Take(ProcessorCount - 1) sets the helper count: 4 processors start Fux1 to Fux3, 1
        ' processor starts none, and 8 processors still start only five.
        For Each work As ThreadStart In New ThreadStart() {AddressOf Fux1, AddressOf Fux2, AddressOf Fux3, AddressOf Fux4, AddressOf Fux5}.Take(Environment.ProcessorCount - 1)
            helpers.Add(New Thread(work))
            helpers.Last.Start()
        Next
        ' Each iteration adds and then subtracts 1, so d stays 0; the loop exists only to use CPU
        ' time.
        Dim d As Integer
        Dim halves(1) As Long
        Dim shownIn() As TextBox = {TextBox3, TextBox4}
        For half = 0 To 1
            Dim start As Date = Now
            For block = 1 To 16
                ' The inner loop runs 2,000,000,001 iterations, and each half repeats it 16 times.
                For i = -1000000000 To 1000000000
                    d = d + 1
                    d = d - 1
                Next
            Next
            ' Ticks are 100-nanosecond units, so dividing by TicksPerSecond gives seconds:
            ' 250,000,000 ticks show as 25.
            halves(half) = Now.Ticks - start.Ticks
            shownIn(half).Text = halves(half) / TimeSpan.TicksPerSecond
            ' The UI thread is busy in the loops and does not pump messages, so this forced
            ' repaint is what makes the first half's time appear before the second half starts.
            shownIn(half).Parent.Refresh()
        Next
        For Each helper In helpers
            ' Helpers are stopped only after both halves are timed, so the other processors stay
            ' loaded for the whole measurement.
            helper.Abort()
        Next
        ' Each half scores 1e11 divided by its ticks: two halves of 20 s (200,000,000 ticks each)
        ' give 500 + 500 = 1000, and the Double result is rounded into the Long.
        Dim score As Long = (100000000000 / halves(1)) + (100000000000 / halves(0))
        ' Scaling by helpers plus the UI thread means 1000 with three helpers shows 4000.
        TextBox6.Text = score * (helpers.Count + 1)
        TextBox5.Text = TextBox6.Text
        Label16.Text = "Benchmark 1 complete."
        ' Hiding the button stops the benchmark from being started again.
        Button2.Hide()
        MessageBox.Show("Benchmark 1 completed!", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region 'Button2

#Region "Button3"

    ''' <summary>
    ''' Passes a fixed web address to Process.Start, which opens it with the system's default
    ''' handler.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Process.Start("http://www.computerforum.com/212578-official-smiles-benchmark-2-0-ranking-thread-new-version-p.html")

    End Sub

#End Region 'Button3

#Region "Button4"

    ''' <summary>
    ''' The relative name resolves against the current working directory, and WriteAllText replaces
    ''' any earlier result there.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim MyFile As String
        MyFile = "Smiles_App_Result.txt"
        System.IO.File.WriteAllText(MyFile, TextBox6.Text)
    End Sub
#End Region 'Button4

#Region "Button5"

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' A mask of 1 limits the process to the first logical processor, so this benchmark
        ' measures a single processor.
        Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(1)
        ' Switches to the single-threaded layout, the same one
        ' SinglethreadedBenchmarkToolStripMenuItem1_Click shows.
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
        Label16.Show()
        Label16.Text = "Benchmarking in progress."
        MessageBox.Show("Benchmarking will begin once you press OK. Please note that it may take several minutes to complete the benchmark depending on the speed of your CPU. The application may become unresponsive for a period of time during benchmarking; please leave the benchmark running.", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Dim time_start, time_end As Date
        Dim Value1, Value2, Benchmark1Score, Benchmark2Score, SmilesBench As Long
        Dim DoubleOps As Double
        Dim DoubleValue As Double
        time_start = Now
        For b = 1 To 1000000000
            Dim x As Integer
            ' x is an Integer, so 0 + 0.1 rounds back to 0 and the pair leaves x at 0.
            x = x + 0.1
            x = x - 0.1
        Next
        ' Value1 covers this loop, the one after it and the 1,000,000,000-step loop before them.
        For a = -1000000000 To 1000000000
            Dim x As Integer
            x = x + 1
            x = x - 1
        Next
        For a = -1000000000 To 1000000000
            Dim x As Integer
            x = x + 1
            x = x - 1
        Next
        time_end = Now
        Value1 = time_end.Ticks - time_start.Ticks
        TextBox7.Text = Value1 / TimeSpan.TicksPerSecond
        TextBox7.Parent.Refresh()
        time_start = Now
        For DoubleOps = 1 To 1000000000
            Dim x As Integer
            ' DoubleValue is never assigned, so it is 0; 12.568 rounds to 13 and -12.568 to -13
            ' when stored in the Integer x.
            x = DoubleValue + 12.568
            x = DoubleValue - 12.568
        Next
        For DoubleOps = 1 To 1000000000
            Dim x As Integer
            x = DoubleValue + 1
            x = DoubleValue - 1
        Next
        time_end = Now
        Value2 = time_end.Ticks - time_start.Ticks
        TextBox11.Text = Value2 / TimeSpan.TicksPerSecond
        TextBox11.Parent.Refresh()
        ' For example, 300,000,000 ticks for Value1 gives 333.33 and 200,000,000 ticks for Value2
        ' gives 500, so the rounded sum is 833.
        SmilesBench = (100000000000 / Value1 + 100000000000 / Value2)
        ' Adding the score five times, 833 shows as 4165.
        TextBox8.Text = SmilesBench + SmilesBench + SmilesBench + SmilesBench + SmilesBench
        Label16.Text = "Benchmark 2 complete."
        Button5.Hide()
        ' TextBox6 stays empty until Benchmark 1 has run; Val reads that as 0.
        Benchmark1Score = Val(TextBox6.Text)
        ' The text is converted back to a Long so it can be added numerically on the next line.
        Benchmark2Score = TextBox8.Text
        ' For example, 4000 from Benchmark 1 plus 4165 shows 8165.
        TextBox13.Text = Benchmark1Score + Benchmark2Score
        ' The revealed Button3 is handled by Button3_Click_1, which opens Form2.
        Button3.Show()
        Label8.Hide()
        TextBox5.Text = TextBox6.Text()
        TextBox9.Text = TextBox8.Text()
        MessageBox.Show("Benchmark 2 completed!", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' For N processors the mask is 2^N − 1, which sets the low N bits. For example, 4 gives
        ' 15, binary 1111. Above 16 processors it is computed, and from 64 on every bit is set.
        If Environment.ProcessorCount = 1 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(1)
        End If
        If Environment.ProcessorCount = 2 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(3)
        End If
        If Environment.ProcessorCount = 3 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(7)
        End If
        If Environment.ProcessorCount = 4 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(15)
        End If
        If Environment.ProcessorCount = 5 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(31)
        End If
        If Environment.ProcessorCount = 6 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(63)
        End If
        If Environment.ProcessorCount = 7 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(127)
        End If
        If Environment.ProcessorCount = 8 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(255)
        End If
        If Environment.ProcessorCount = 9 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(511)
        End If
        If Environment.ProcessorCount = 10 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(1023)
        End If
        If Environment.ProcessorCount = 11 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(2047)
        End If
        If Environment.ProcessorCount = 12 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(4095)
        End If
        If Environment.ProcessorCount = 13 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(8191)
        End If
        If Environment.ProcessorCount = 14 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(16383)
        End If
        If Environment.ProcessorCount = 15 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(32767)
        End If
        If Environment.ProcessorCount = 16 Then
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(65535)
        End If
        If Environment.ProcessorCount > 16 Then
            ' For example, 20 processors give (1 << 20) - 1 = 1,048,575, which sets the low 20
            ' bits.
            Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(If(Environment.ProcessorCount < 64, (1L << Environment.ProcessorCount) - 1, -1L))
        End If

    End Sub

#End Region 'Button 5

#Region "SystemInformation"

    ''' <summary>
    ''' Shows the default instance of Form3.
    ''' </summary>
    Private Sub SystemInformationToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SystemInformationToolStripMenuItem1.Click
        Form3.Show()
    End Sub

#End Region 'SystemInformation

#Region "Hide and Show Forms"

    ''' <summary>
    ''' Restores the multithreaded layout: the three labels and two boxes that Benchmark 1 fills
    ''' become visible, and the single-threaded ones are hidden.
    ''' </summary>
    Private Sub MultithreadedBenchmarkToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultithreadedBenchmarkToolStripMenuItem1.Click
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
    End Sub

    ''' <summary>
    ''' The opposite of the multithreaded layout, matching the switch Button5_Click makes before
    ''' timing.
    ''' </summary>
    Private Sub SinglethreadedBenchmarkToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SinglethreadedBenchmarkToolStripMenuItem1.Click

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
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Form2.Show()

    End Sub

    ''' <summary>
    ''' Shows the default instance of Form4.
    ''' </summary>
    Private Sub AboutUsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutUsToolStripMenuItem1.Click

        Form4.Show()

    End Sub

#End Region 'Hide and Show Forms

End Class
