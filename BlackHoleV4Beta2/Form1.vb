' Gathers system details and keeps a live sample of two performance counters, next to a set of
' long CPU-bound loops that make up a fixed workload. GetInfo answers one query per call. It reads
' the operating system name and physical memory from ComputerInfo, and the processor and video
' adapter details from WMI. Loading the form hides a group of controls and starts Timer1 and
' Timer2. From then on, Timer1 keeps overwriting the public cpu and ram fields with the latest
' counter readings. The Fux routines use only their own locals, and each one from Fux4 upward just
' reruns Fux1.
Imports System.Management
Imports System.Math
Imports Microsoft.VisualBasic.Devices
Imports System.Threading
Imports System.ComponentModel
Imports System.Media
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' Started in Form1_Load; each tick refreshes cpu and ram from the two performance counters.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Read by Timer1_Tick into the cpu field.
    ''' </summary>
    Friend WithEvents PerformanceCounter1 As System.Diagnostics.PerformanceCounter
    ''' <summary>
    ''' Read by Timer1_Tick into the ram field.
    ''' </summary>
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
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ThreadedBenchmarkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Both start at 0 and are overwritten on each Timer1 tick with whole-number counter readings.
    ''' </summary>
    Public cpu, ram As Integer

    ''' <summary>
    ''' Builds one string per call, chosen by InfoType. A value that matches none of the five
    ''' branches falls off the end and returns Nothing. The two searchers are created on every call,
    ''' but they only query WMI when Get is enumerated in a branch.
    ''' </summary>
    Public Function GetInfo(ByVal InfoType As InfoTypes) As String
        Dim OS As New Devices.ComputerInfo
        Dim VID As String
        Dim VCARD As String
        Dim PROC As String
        ' Names the root\CIMV2 namespace explicitly. The processor searcher below leaves the
        ' namespace out and so uses the default WMI scope.
        Dim WMI As New Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_VideoController")
        Dim WMI2 As New ManagementObjectSearcher("SELECT * FROM Win32_Processor")
        Dim MYOBJECT As ManagementObject
        Dim MYOBJECT2 As ManagementObject
        Dim MYOBJECT3 As ManagementObject
        ' The operating system name comes from ComputerInfo.OSFullName and needs no WMI query.
        If InfoType = InfoTypes.OperatingSystemName Then
            Return OS.OSFullName
        ElseIf InfoType = InfoTypes.ProcessorName Then
            ' Each processor object overwrites PROC, so on a machine reporting several processors
            ' the last one wins. With no results, PROC stays Nothing and Nothing is returned.
            For Each MYOBJECT In WMI2.Get
                PROC = MYOBJECT.GetPropertyValue("Name").ToString
            Next
            Return PROC
        ElseIf InfoType = InfoTypes.AmountOfMemory Then
            ' TotalPhysicalMemory is in bytes. Val of its text form is divided twice by 1024 and
            ' rounded to two places, so 8589934592 bytes gives 8192 MB.
            Return Round(Microsoft.VisualBasic.Val(OS.TotalPhysicalMemory) / 1024 / 1024, 2) & " MB"
        ElseIf InfoType = InfoTypes.VideocardName Then
            ' Same last-wins rule as the processor loop: with several adapters, only the final
            ' adapter's name is returned.
            For Each MYOBJECT2 In WMI.Get
                VCARD = MYOBJECT2.GetPropertyValue("Name").ToString
            Next
            Return VCARD
        ElseIf InfoType = InfoTypes.VideocardMem Then
            ' This re-runs the video controller query instead of reusing the name loop's results,
            ' and keeps only the last adapter's AdapterRAM. An adapter that reports none gives an
            ' empty string, shown as 0 MB.
            For Each MYOBJECT3 In WMI.Get
                VID = Convert.ToString(MYOBJECT3.GetPropertyValue("AdapterRAM"))
            Next
            ' Same byte-to-megabyte conversion as the memory branch, so an AdapterRAM of
            ' 2147483648 gives 2048 MB.
            Return Round(Microsoft.VisualBasic.Val(VID) / 1024 / 1024, 2) & " MB"
        End If
    End Function
    ''' <summary>
    ''' Hides a set of labels, text boxes and Button4 so they start invisible, then starts Timer1
    ''' and Timer2. Timer3 and Timer4 are not enabled here.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label27.Hide()
        Label17.Hide()
        Label37.Hide()
        Label38.Hide()
        TextBox7.Hide()
        TextBox11.Hide()
        Label16.Hide()
        TextBox6.Hide()
        Button4.Hide()
        TextBox12.Hide()
        TextBox10.Hide()
        ' Enabling Timer1 at load means cpu and ram begin updating as soon as the form appears.
        Timer1.Enabled = True
        Timer2.Enabled = True
End Sub
Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' NextValue returns a Single, and assigning it to an Integer relies on implicit narrowing,
        ' which rounds to the nearest whole number, so 37.6 is stored as 38. For counters computed
        ' from two samples, the first NextValue returns 0, so the first tick can store 0.
        cpu = PerformanceCounter1.NextValue
        ram = PerformanceCounter2.NextValue

    End Sub
    ''' <summary>
    ''' End stops the whole process at once, so FormClosing and FormClosed handlers do not run.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End


    End Sub
    ''' <summary>
    ''' Runs twelve back-to-back loops of one billion iterations each, twelve billion passes in
    ''' total. It makes no UI calls, so running it on the UI thread freezes the form until it
    ''' finishes.
    ''' </summary>
    Sub Fux1()
        ' sdz is an Integer, so sdz + 0.1 is computed as a Double and rounded back on assignment.
        ' 0 + 0.1 rounds to 0 and 0 - 0.1 also rounds to 0, so sdz never leaves 0. The cost is the
        ' conversions and the loop overhead.
        Dim sdz As Integer
        Dim Ctr As Integer = 1
        ' Ctr starts at 1 and loops while below 1000000001, which is exactly 1000000000
        ' iterations, ending at 1000000001. That is well inside the Integer limit of 2147483647.
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        ' Resetting Ctr to 1 before each loop is what gives every block its full billion
        ' iterations. Without the reset, Ctr would already be 1000000001 and each later loop would
        ' exit at once.
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
    End Sub
    ''' <summary>
    ''' Performs the same twelve billion-iteration loops as Fux1, written out separately instead of
    ''' calling it, so its run time matches Fux1's.
    ''' </summary>
    Sub Fux2()
        Dim sdz As Integer
        Dim Ctr As Integer = 1
        While Ctr < 1000000001

            ' The same Integer rounding as in Fux1 keeps sdz at 0 throughout.
            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
    End Sub
    ''' <summary>
    ''' Another independent copy of the Fux1 workload. All its state is local, so calls running on
    ''' different threads do not share any values.
    ''' </summary>
    Sub Fux3()
        Dim sdz As Integer
        Dim Ctr As Integer = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
        Ctr = 1
        While Ctr < 1000000001

            sdz = sdz + 0.1
            sdz = sdz - 0.1
            Ctr += 1
        End While
    End Sub
    ''' <summary>
    ''' Runs Fux1 once on whichever thread calls it. Each wrapper below repeats exactly this, so
    ''' calling any of them costs one full Fux1 run.
    ''' </summary>
    Sub Fux4()
        Fux1()
    End Sub
    Sub Fux5()
        Fux1()
    End Sub
    Sub Fux6()
        Fux1()
    End Sub
    Sub Fux7()
        Fux1()
    End Sub
    Sub Fux8()
        Fux1()
    End Sub
    Sub Fux9()
        Fux1()
    End Sub
    Sub Fux10()
        Fux1()
    End Sub
    Sub Fux11()
        Fux1()
    End Sub
    Sub Fux12()
        Fux1()
    End Sub
    Sub Fux13()
        Fux1()
    End Sub
    Sub Fux14()
        Fux1()
    End Sub
    Sub Fux15()
        Fux1()
    End Sub
    Sub Fux16()
        Fux1()
    End Sub
    Sub Fux17()
        Fux1()
    End Sub
    Sub Fux18()
        Fux1()
    End Sub
    Sub Fux19()
        Fux1()
    End Sub
    Sub Fux20()
        Fux1()
    End Sub
    Sub Fux21()
        Fux1()
    End Sub
    Sub Fux22()
        Fux1()
    End Sub
    Sub Fux23()
        Fux1()
    End Sub
    Sub Fux24()
        Fux1()
    End Sub
    Sub Fux25()
        Fux1()
    End Sub
    Sub Fux26()
        Fux1()
    End Sub
    Sub Fux27()
        Fux1()
    End Sub
    Sub Fux28()
        Fux1()
    End Sub
    Sub Fux29()
        Fux1()
    End Sub
    Sub Fux30()
        Fux1()
    End Sub
    Sub Fux31()
        Fux1()
    End Sub
    Sub Fux32()
        Fux1()
    End Sub
    Sub Fux33()
        Fux1()
    End Sub
    Sub Fux34()
        Fux1()
    End Sub
    Sub Fux35()
        Fux1()
    End Sub
    Sub Fux36()
        Fux1()
    End Sub
    Sub Fux37()
        Fux1()
    End Sub
    Sub Fux38()
        Fux1()
    End Sub
    Sub Fux39()
        Fux1()
    End Sub
    Sub Fux40()
        Fux1()
    End Sub
    Sub Fux41()
        Fux1()
    End Sub
    Sub Fux42()
        Fux1()
    End Sub
    Sub Fux43()
        Fux1()
    End Sub
    Sub Fux44()
        Fux1()
    End Sub
    Sub Fux45()
        Fux1()
    End Sub
    Sub Fux46()
        Fux1()
    End Sub
    Sub Fux47()
        Fux1()
    End Sub
    Sub Fux48()
        Fux1()
    End Sub
    Sub Fux49()
        Fux1()
    End Sub
    Sub Fux50()
        Fux1()
    End Sub
    Sub Fux51()
        Fux1()
    End Sub
    Sub Fux52()
        Fux1()
    End Sub
    Sub Fux53()
        Fux1()
    End Sub
    Sub Fux54()
        Fux1()
    End Sub
    Sub Fux55()
        Fux1()
    End Sub
    Sub Fux56()
        Fux1()
    End Sub
    Sub Fux57()
        Fux1()
    End Sub
    Sub Fux58()
        Fux1()
    End Sub
    Sub Fux59()
        Fux1()
    End Sub
    Sub Fux60()
        Fux1()
    End Sub
    Sub Fux61()
        Fux1()
    End Sub
    Sub Fux62()
        Fux1()
    End Sub
    Sub Fux63()
        Fux1()
    End Sub
    ''' <summary>
    ''' Last wrapper. Fux4 through Fux64 give 61 entry points that all do the same work.
    ''' </summary>
    Sub Fux64()
        Fux1()
    End Sub

    
End Class
