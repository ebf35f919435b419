' A Windows Forms window that shows hardware details and processor load, and provides fixed CPU
' workloads. GetInfo answers one question per call, either from the Visual Basic ComputerInfo
' object or from a WMI query, and returns display text. On load the form hides a set of controls
' and starts two timers; Timer1 samples two performance counters into the public cpu and ram
' fields. Fux1 to Fux5 are identical parameterless busy loops that keep only local state, so each
' can run on its own thread beside the others to load several cores at once.
Imports System.Text
Imports System.Threading
Imports System.Web
Imports System.Management
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PerformanceCounter1 As System.Diagnostics.PerformanceCounter
    Friend WithEvents PerformanceCounter2 As System.Diagnostics.PerformanceCounter
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents bgThread As System.ComponentModel.BackgroundWorker
    Friend WithEvents MenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemInformationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BenchmarkResultsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultithreadedBenchmarkToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SinglethreadedBenchmarkToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutUsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The latest samples of PerformanceCounter1 and PerformanceCounter2, rounded to whole numbers
    ''' and rewritten on every Timer1 tick. Both stay 0 until the first tick.
    ''' </summary>
    Public cpu, ram As Integer

#Region "Functions"
#Region "Get HW"
    ''' <summary>
    ''' Picks the value GetInfo returns. The member order fixes the underlying numbers, from 0 for
    ''' OperatingSystemName to 5 for LicenseKey.
    ''' </summary>
    Enum InfoTypes
        OperatingSystemName
        VideocardName
        VideocardMem
        ProcessorName
        AmountOfMemory
        LicenseKey
    End Enum


    ''' <summary>
    ''' Runs only the branch that matches InfoType and returns its text. Each call queries the
    ''' system again, so nothing is cached between calls.
    ''' </summary>
    Public Function GetInfo(ByVal InfoType As InfoTypes) As String

        Dim ComputerInfo As New Microsoft.VisualBasic.Devices.ComputerInfo
        Dim strResult As String

        Dim ProcessorName As String
        Dim VideoCardMem As String
        Dim VideoCardName As String

        ' Both searchers are built on every call, but WMI is queried only when a branch calls Get.
        ' The processor searcher names no namespace, so it uses the default WMI scope.
        Dim searcher As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_VideoController")
        Dim processorSearcher As New ManagementObjectSearcher("SELECT * FROM Win32_Processor")

        ' Display information from Win32_VideoController 
        If InfoType = InfoTypes.OperatingSystemName Then
            strResult = ComputerInfo.OSFullName
        ElseIf InfoType = InfoTypes.ProcessorName Then
            Dim queryCollection As ManagementObjectCollection = processorSearcher.Get()
            Dim mo As ManagementObject
            ' With several processor objects the loop keeps the Name of the last one. If the query
            ' returns none, ProcessorName is never assigned and the function returns Nothing.
            For Each mo In queryCollection
                ProcessorName = mo.GetPropertyValue("Name").ToString()
            Next
            strResult = ProcessorName
        ElseIf InfoType = InfoTypes.AmountOfMemory Then
            ' TotalPhysicalMemory is in bytes, and dividing twice by 1024 gives megabytes to two
            ' decimals. For example, 8589934592 bytes becomes "8192 MB" and 17000000000 bytes
            ' becomes "16212.46 MB".
            strResult = Math.Round(Val(ComputerInfo.TotalPhysicalMemory) / 1024 / 1024, 2) & " MB"
        ElseIf InfoType = InfoTypes.VideocardName Then
            Dim queryCollection As ManagementObjectCollection = searcher.Get()
            Dim mo As ManagementObject
            ' On a machine with several display adapters, the name of the last adapter WMI returns
            ' is the one reported.
            For Each mo In queryCollection
                VideoCardName = mo.GetPropertyValue("Name").ToString()
            Next
            strResult = VideoCardName
        ElseIf InfoType = InfoTypes.VideocardMem Then
            Dim queryCollection As ManagementObjectCollection = searcher.Get()
            Dim mo As ManagementObject
            ' A controller that reports no AdapterRAM gives an empty string, shown as 0 MB.
            For Each mo In queryCollection
                ' Only the last adapter's AdapterRAM survives the loop. Like the total memory, it
                ' is in bytes.
                VideoCardMem = Convert.ToString(mo.GetPropertyValue("AdapterRAM"))
            Next
            ' Uses the same byte-to-megabyte conversion as AmountOfMemory, so 1073741824 bytes
            ' becomes "1024 MB".
            strResult = Math.Round(Val(VideoCardMem) / 1024 / 1024, 2) & " MB"
        End If

        Return strResult

    End Function
#End Region
#End Region '|End of functions|

    ''' <summary>
    ''' Hides the listed controls when the window opens and starts the timers. These timers are
    ''' enabled nowhere else in this class, so cpu and ram are not sampled until this handler has
    ''' run.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label27.Hide()
        Label17.Hide()
        Label37.Hide()
        Label38.Hide()
        TextBox7.Hide()
        TextBox11.Hide()
        Label16.Hide()
        Button3.Hide()
        TextBox6.Hide()

        Timer1.Enabled = True
        Timer2.Enabled = True
    End Sub

   
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' CInt rounds to the nearest integer and sends halves to the even number, so 42.5 becomes
        ' 42 and 43.5 becomes 44. A Windows Forms timer ticks on the UI thread, so both fields are
        ' written only from that thread.
        cpu = CInt(PerformanceCounter1.NextValue)
        ram = CInt(PerformanceCounter2.NextValue)
    End Sub

    ''' <summary>
    ''' End stops the process at once. It runs no further Visual Basic code, so form closing events
    ''' and any work still running on other threads are cut off.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

    ''' <summary>
    ''' Performs twelve passes of one billion iterations each, 12,000,000,000 in all, and returns
    ''' only when every pass has finished. There is no cancellation check or progress report, so
    ''' calling it on the UI thread freezes the window for the whole run, and the run time depends
    ''' on processor speed.
    ''' </summary>
    Public Sub Fux1()

        ' cal is an Integer, so cal + 0.1 is the Double 0.1, and assigning it back rounds to 0.
        ' Likewise 0 - 0.1 rounds back to 0, so cal stays 0 through every pass and can never
        ' overflow.
        Dim cal As Integer

        ' One billion is below Integer.MaxValue (2,147,483,647), so the counter can safely step
        ' one past the end to 1,000,000,001 when the loop exits.
        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

    End Sub

    ''' <summary>
    ''' Does the same twelve billion iterations as Fux1. Its cal is local, so running it at the same
    ''' time as the other Fux methods shares no state and needs no locking.
    ''' </summary>
    Public Sub Fux2()

        Dim cal As Integer

        ' Each iteration does two Double additions and two conversions back to Integer, which
        ' keeps one core busy without touching memory beyond the stack.
        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

    End Sub


    ''' <summary>
    ''' An independent copy of the same workload, giving a third thread its own fixed amount of work
    ''' with no shared fields.
    ''' </summary>
    Public Sub Fux3()

        Dim cal As Integer

        ' Every pass has the same upper bound, so the total work is fixed whatever the hardware.
        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

    End Sub

    ''' <summary>
    ''' A fourth identical workload. It finishes in roughly the same time as the others when each
    ''' runs on its own free core.
    ''' </summary>
    Public Sub Fux4()

        Dim cal As Integer

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

    End Sub

    ''' <summary>
    ''' The fifth identical workload. Five of these running at once give five threads equal
    ''' CPU-bound work.
    ''' </summary>
    Public Sub Fux5()

        Dim cal As Integer

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

        ' After this twelfth pass the sub returns with no value, so the only outcome a caller can
        ' observe is how long the call took.
        For i As Integer = 1 To 1000000000

            cal += 0.1

            cal -= 0.1


        Next

    End Sub

End Class
