' Runs a CPU benchmark on the calling thread while extra threads load the remaining logical
' processors, then turns three loop timings into one score scaled by the processor count. After a
' confirmation dialog, the process affinity is set to the first N processors and N - 1 helper
' threads are started, where N is Environment.ProcessorCount. An untimed warm-up loop comes first,
' then three timed phases, each written to its own text box in seconds. The helper threads are
' then aborted in a branch that must mirror the one that started them, and the score is computed
' and shown before the buttons are switched. Only counts from 1 to 34 get helper threads; higher
' counts run on the calling thread alone with a multiplier of 1.
Imports System.IO.Ports
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Security.Cryptography
Imports System.Environment
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The same handler is wired to Button2.Click and to BackgroundWorker1.DoWork. It runs on the
    ''' UI thread for a click and on the worker's thread for DoWork, and sender and e are not read.
    ''' Every timed loop runs on whichever thread called it. The method returns only after the whole
    ''' benchmark and the final message box are done.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click, BackgroundWorker1.DoWork
        'CPU Benchmark
        Dim Starttime1 As Date
        ' Interval1, Interval2 and Interval3 hold differences of Date.Ticks, in units of 100
        ' nanoseconds, so 10,000,000 is one second. Long is needed because an Integer would
        ' overflow after 2,147,483,647 ticks, about 214 seconds, which one timed phase can exceed.
        Dim Interval1 As Long
        Dim Interval2 As Long
        Dim Stoptime1 As Date
        Dim Starttime2 As Date
        ' Ends up equal to the logical processor count for 1 to 34 processors and 1 above that.
        ' The per-thread score is multiplied by it, so each helper thread is credited with the
        ' same work as the calling thread.
        Dim MultiThreadedMultiplier As Long
        Dim Interval3 As Long
        Dim Stoptime2 As Date
        Dim Starttime3 As Date
        Dim Stoptime3 As Date

        ' Constructing a Thread only binds it to its method; nothing runs until Start is called in
        ' the branch below that matches the processor count. Each thread is a local of this call,
        ' so only this method can abort it, and the abort branches further down must name the same
        ' threads as the start branches. Threads created this way are foreground threads, so any
        ' still running would keep the process alive after the form closes.
        Dim Thread1 As New System.Threading.Thread(AddressOf Fux1)
        Dim Thread2 As New System.Threading.Thread(AddressOf Fux2)
        Dim Thread3 As New System.Threading.Thread(AddressOf Fux3)
        Dim Thread4 As New System.Threading.Thread(AddressOf Fux4)
        Dim Thread5 As New System.Threading.Thread(AddressOf Fux5)
        Dim Thread6 As New System.Threading.Thread(AddressOf Fux6)
        Dim Thread7 As New System.Threading.Thread(AddressOf Fux7)
        Dim Thread8 As New System.Threading.Thread(AddressOf Fux8)
        Dim Thread9 As New System.Threading.Thread(AddressOf Fux9)
        Dim Thread10 As New System.Threading.Thread(AddressOf Fux10)
        Dim Thread11 As New System.Threading.Thread(AddressOf Fux11)
        Dim Thread12 As New System.Threading.Thread(AddressOf Fux12)
        Dim Thread13 As New System.Threading.Thread(AddressOf Fux13)
        Dim Thread14 As New System.Threading.Thread(AddressOf Fux14)
        Dim Thread15 As New System.Threading.Thread(AddressOf Fux15)
        Dim Thread16 As New System.Threading.Thread(AddressOf Fux16)
        Dim Thread17 As New System.Threading.Thread(AddressOf Fux17)
        Dim Thread18 As New System.Threading.Thread(AddressOf Fux18)
        Dim Thread19 As New System.Threading.Thread(AddressOf Fux19)
        Dim Thread20 As New System.Threading.Thread(AddressOf Fux20)
        Dim Thread21 As New System.Threading.Thread(AddressOf Fux21)
        Dim Thread22 As New System.Threading.Thread(AddressOf Fux22)
        Dim Thread23 As New System.Threading.Thread(AddressOf Fux23)
        Dim Thread24 As New System.Threading.Thread(AddressOf Fux24)
        Dim Thread25 As New System.Threading.Thread(AddressOf Fux25)
        Dim Thread26 As New System.Threading.Thread(AddressOf Fux26)
        Dim Thread27 As New System.Threading.Thread(AddressOf Fux27)
        Dim Thread28 As New System.Threading.Thread(AddressOf Fux28)
        Dim Thread29 As New System.Threading.Thread(AddressOf Fux29)
        Dim Thread30 As New System.Threading.Thread(AddressOf Fux30)
        Dim Thread31 As New System.Threading.Thread(AddressOf Fux31)
        Dim Thread32 As New System.Threading.Thread(AddressOf Fux32)
        Dim Thread33 As New System.Threading.Thread(AddressOf Fux33)
        Dim Thread34 As New System.Threading.Thread(AddressOf Fux34)
        Dim Thread35 As New System.Threading.Thread(AddressOf Fux35)
        Dim Thread36 As New System.Threading.Thread(AddressOf Fux36)
        Dim Thread37 As New System.Threading.Thread(AddressOf Fux37)
        Dim Thread38 As New System.Threading.Thread(AddressOf Fux38)
        Dim Thread39 As New System.Threading.Thread(AddressOf Fux39)
        Dim Thread40 As New System.Threading.Thread(AddressOf Fux40)
        Dim Thread41 As New System.Threading.Thread(AddressOf Fux41)
        Dim Thread42 As New System.Threading.Thread(AddressOf Fux42)
        Dim Thread43 As New System.Threading.Thread(AddressOf Fux43)
        Dim Thread44 As New System.Threading.Thread(AddressOf Fux44)
        Dim Thread45 As New System.Threading.Thread(AddressOf Fux45)
        Dim Thread46 As New System.Threading.Thread(AddressOf Fux46)
        Dim Thread47 As New System.Threading.Thread(AddressOf Fux47)
        Dim Thread48 As New System.Threading.Thread(AddressOf Fux48)
        Dim Thread49 As New System.Threading.Thread(AddressOf Fux49)
        Dim Thread50 As New System.Threading.Thread(AddressOf Fux50)
        Dim Thread51 As New System.Threading.Thread(AddressOf Fux51)
        Dim Thread52 As New System.Threading.Thread(AddressOf Fux52)
        Dim Thread53 As New System.Threading.Thread(AddressOf Fux53)
        Dim Thread54 As New System.Threading.Thread(AddressOf Fux54)
        Dim Thread55 As New System.Threading.Thread(AddressOf Fux55)
        Dim Thread56 As New System.Threading.Thread(AddressOf Fux56)
        Dim Thread57 As New System.Threading.Thread(AddressOf Fux57)
        Dim Thread58 As New System.Threading.Thread(AddressOf Fux58)
        Dim Thread59 As New System.Threading.Thread(AddressOf Fux59)
        Dim Thread60 As New System.Threading.Thread(AddressOf Fux60)
        Dim Thread61 As New System.Threading.Thread(AddressOf Fux61)
        Dim Thread62 As New System.Threading.Thread(AddressOf Fux62)
        Dim Thread63 As New System.Threading.Thread(AddressOf Fux63)
        ' Thread64 is the last one declared; the largest start branch, for 34 processors, uses
        ' Thread1 to Thread33.
        Dim Thread64 As New System.Threading.Thread(AddressOf Fux64)

        ' The dialog is modal, so affinity, threads and timing all start only after the user
        ' presses OK, and the time spent waiting falls in no interval.
        MessageBox.Show("Benchmarking will begin once you press OK. Please note that it may take several minutes to complete the benchmark depending on the speed of your CPU. The application may become unresponsive for a period of time during benchmarking; please leave the benchmark running.", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' With one processor, the mask 1 allows only processor 0 and no helper thread is started,
        ' so the calling thread runs the loops alone. The affinity applies to the whole process,
        ' every thread included.
        If Environment.ProcessorCount = 1 Then
            '1 thread
            Process.GetCurrentProcess.ProcessorAffinity = CType(1, System.IntPtr)
        End If

        ' Every branch follows one pattern. The mask 2^N - 1 sets the low N bits,
        ' which allows the process to run on processors 0 to N - 1; for example, 4 gives 15,
        ' binary 1111. N - 1 of the threads above are started, and the UI thread runs the timed
        ' loops itself, giving N threads for N processors.
        If Environment.ProcessorCount = 2 Then
            ' For two processors, the mask 3, binary 11, allows processors 0 and 1, and Thread1 is
            ' the only helper.
            Process.GetCurrentProcess.ProcessorAffinity = CType(3, System.IntPtr)
            ' The helpers start here, before the warm-up loop, so they run alongside all three
            ' timed phases for as long as their methods keep running.
            Thread1.Start()
        End If

        ' Each If is tested on its own rather than through ElseIf; since the conditions are
        ' disjoint, at most one start branch runs. For three processors the mask is 7, binary 111,
        ' with Thread1 and Thread2 as helpers.
        If Environment.ProcessorCount = 3 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(7, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
        End If

        If Environment.ProcessorCount = 4 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(15, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
        End If

        ' Five processors: 2^5 - 1 = 31, binary 11111, allows processors 0 to 4, with Thread1 to
        ' Thread4 plus the calling thread.
        If Environment.ProcessorCount = 5 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(31, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
        End If

        If Environment.ProcessorCount = 6 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(63, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
        End If

        If Environment.ProcessorCount = 7 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(127, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
        End If

        ' Eight processors: 255 fills one byte, 11111111, and Thread1 to Thread7 are started.
        If Environment.ProcessorCount = 8 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(255, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
        End If

        If Environment.ProcessorCount = 9 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(511, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
        End If

        If Environment.ProcessorCount = 10 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(1023, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
        End If

        If Environment.ProcessorCount = 11 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(2047, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
        End If

        ' Twelve processors: 4095 is 2^12 - 1, binary twelve ones, and Thread1 to Thread11 are
        ' started.
        If Environment.ProcessorCount = 12 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(4095, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
        End If

        If Environment.ProcessorCount = 13 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(8191, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
        End If

        If Environment.ProcessorCount = 14 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(16383, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
        End If

        If Environment.ProcessorCount = 15 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(32767, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
        End If

        ' Sixteen processors: 65535 sets the low 16 bits, and Thread1 to Thread15 are started.
        ' These are the same fifteen threads that the end of the method aborts in every case.
        If Environment.ProcessorCount = 16 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(65535, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
        End If

        ' From 17 processors on, the mask no longer fits in 16 bits: 131071 is 2^17 - 1, and
        ' Thread1 to Thread16 are started.
        If Environment.ProcessorCount = 17 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(131071, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
        End If

        If Environment.ProcessorCount = 18 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(262143, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
        End If

        If Environment.ProcessorCount = 19 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(524287, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
        End If

        ' Twenty processors: 1048575 is 2^20 - 1, and Thread1 to Thread19 are started.
        If Environment.ProcessorCount = 20 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(1048575, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
        End If

        If Environment.ProcessorCount = 21 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(2097151, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
        End If

        If Environment.ProcessorCount = 22 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(4194303, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
        End If

        If Environment.ProcessorCount = 23 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(8388607, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
        End If

        ' Twenty-four processors: 16777215 is 2^24 - 1, three full bytes of ones, with Thread1 to
        ' Thread23 started.
        If Environment.ProcessorCount = 24 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(16777215, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
        End If

        If Environment.ProcessorCount = 25 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(33554431, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
        End If

        If Environment.ProcessorCount = 26 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(67108863, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
        End If

        If Environment.ProcessorCount = 27 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(134217727, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
        End If

        If Environment.ProcessorCount = 28 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(268435455, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
            Thread27.Start()
        End If

        If Environment.ProcessorCount = 29 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(536870911, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
            Thread27.Start()
            Thread28.Start()
        End If

        If Environment.ProcessorCount = 30 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(1073741823, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
            Thread27.Start()
            Thread28.Start()
            Thread29.Start()
        End If

        ' Thirty-one processors: 2147483647 is 2^31 - 1, the largest value an Integer can hold, so
        ' this is the last mask written as an Integer literal.
        If Environment.ProcessorCount = 31 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(2147483647, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
            Thread27.Start()
            Thread28.Start()
            Thread29.Start()
            Thread30.Start()
        End If

        ' Thirty-two processors: 4294967295 is 2^32 - 1, beyond the Integer range, so the literal
        ' is a Long before CType turns it into an IntPtr.
        If Environment.ProcessorCount = 32 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(4294967295, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
            Thread27.Start()
            Thread28.Start()
            Thread29.Start()
            Thread30.Start()
            Thread31.Start()
        End If

        ' Thirty-three processors: 8589934591 is 2^33 - 1, with Thread1 to Thread32 started.
        If Environment.ProcessorCount = 33 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(8589934591, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
            Thread27.Start()
            Thread28.Start()
            Thread29.Start()
            Thread30.Start()
            Thread31.Start()
            Thread32.Start()
        End If

        ' Thirty-four processors is the last case, with mask 17179869183 (2^34 - 1) and Thread1 to
        ' Thread33. For 35 or more processors no branch matches, so no helper starts and the
        ' process keeps whatever affinity it already had.
        If Environment.ProcessorCount = 34 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(17179869183, System.IntPtr)
            Thread1.Start()
            Thread2.Start()
            Thread3.Start()
            Thread4.Start()
            Thread5.Start()
            Thread6.Start()
            Thread7.Start()
            Thread8.Start()
            Thread9.Start()
            Thread10.Start()
            Thread11.Start()
            Thread12.Start()
            Thread13.Start()
            Thread14.Start()
            Thread15.Start()
            Thread16.Start()
            Thread17.Start()
            Thread18.Start()
            Thread19.Start()
            Thread20.Start()
            Thread21.Start()
            Thread22.Start()
            Thread23.Start()
            Thread24.Start()
            Thread25.Start()
            Thread26.Start()
            Thread27.Start()
            Thread28.Start()
            Thread29.Start()
            Thread30.Start()
            Thread31.Start()
            Thread32.Start()
            Thread33.Start()
        End If

        ' Timer4 is given a period of 5000 ms, five seconds, and enabled just before the loops
        ' take over the thread.
        Timer4.Interval = 5000
        Timer4.Enabled = True
        ' The label is made visible and given its progress text before any loop starts, so the
        ' text is in place for the rest of the run.
        Label16.Show()
        Label16.Text = "Benchmarking in progress."

        ' In this declaration a6 and a7 are both Double, while only a5 is Integer. a7 is never
        ' assigned, so it stays 0.0 throughout, and a5 starts at 0.
        Dim a5 As Integer, a6, a7 As Double
        ' This warm-up of 1,000,000,000 iterations comes before Starttime1, so its time is in no
        ' interval. The helper threads already run during it, so the timed phases begin with them
        ' under way. Adding and then subtracting 1 returns a5 to 0 on each pass, so the Integer
        ' never overflows.
        For x = 1 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next
        ' Starttime1 is read from Now, the local clock time, right after the warm-up, so Interval1
        ' covers only the thirteen loops that follow.
        Starttime1 = Now

        ' Each of the thirteen loops runs from -1,000,000,000 to 1,000,000,000 inclusive, which is
        ' 2,000,000,001 iterations of one addition and one subtraction. All thirteen together make
        ' 26,000,000,013 iterations inside Interval1.
        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        ' The second to thirteenth loops repeat the first exactly. Because a5 is back to 0 after
        ' every pass, each loop starts from the same state and does the same work.
        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        ' This is the thirteenth and last loop measured by Interval1. Adding or removing one of
        ' these loops changes Interval1 by about a thirteenth, and with it the 50000000000 /
        ' Interval1 term of the score.
        For a4 = -1000000000 To 1000000000
            a5 = a5 + 1
            a5 = a5 - 1
        Next

        ' Stoptime1 is taken immediately after the last loop and before any text is written, so
        ' updating and repainting the form is not counted.
        Stoptime1 = Now
        ' For example, a run of 13 seconds gives 130,000,000 ticks here.
        Interval1 = Stoptime1.Ticks - Starttime1.Ticks
        ' Dividing by TimeSpan.TicksPerSecond, 10,000,000, gives seconds as a Double, 13 in that
        ' example, which reaches the text box through implicit conversion to String.
        TextBox3.Text = Interval1 / TimeSpan.TicksPerSecond
        ' Refresh makes the parent container invalidate and repaint itself and its child controls
        ' at once. This makes the first time visible even though the next loop keeps the thread
        ' busy straight afterwards.
        TextBox3.Parent.Refresh()
        ' Starttime2 is taken after the Refresh, so the repaint falls between the two measured
        ' spans and in neither.
        Starttime2 = Now

        ' This loop runs from 100,000,000 to 1,000,000,000 inclusive, which is 900,000,001
        ' iterations, fewer than in any one of the thirteen loops above.
        For a4 = 100000000 To 1000000000

            ' a5 + 0.1 is computed as a Double, 0.1, and assigning it back to the Integer rounds
            ' it to the nearest whole number, 0. This implicit narrowing compiles only with Option
            ' Strict Off.
            a5 = a5 + 0.1
            ' 0 - 0.1 is -0.1, which also rounds to 0, so a5 stays 0. Each pass therefore costs
            ' two Double operations and two conversions back to Integer.
            a5 = a5 - 0.1
        Next

        ' Stoptime2 again comes before the text update, so the repaint below is not counted in
        ' Interval2.
        Stoptime2 = Now
        Interval2 = Stoptime2.Ticks - Starttime2.Ticks
        ' For example, 90,000,000 ticks are shown as 9 seconds in TextBox2.
        TextBox2.Text = Interval2 / TimeSpan.TicksPerSecond
        TextBox2.Parent.Refresh()
        ' Starttime3 follows the second Refresh, which keeps that repaint out of Interval3.
        Starttime3 = Now

        ' a6 is a Double, so this counter adds 1.0 on each pass from 1 to 1,000,000,000, for
        ' 1,000,000,000 iterations. Every whole number below 2^53 is exact in a Double, so the
        ' count is exact.
        For a6 = 1 To 1000000000

            ' With a7 at 0.0, a7 + 1.12 is 1.12, which rounds to 1 when stored in the Integer a5.
            a5 = a7 + 1.12
            ' 0.0 - 1.12 is -1.12, which rounds to -1, so a5 alternates between 1 and -1 and ends
            ' at -1. Its value depends only on a7, never on a5 itself.
            a5 = a7 - 1.12
        Next

        ' Stoptime3 is taken before any worker thread is aborted, so the time spent aborting is
        ' not counted in Interval3, even though Interval3 is computed further down.
        Stoptime3 = Now
        ' With one processor no helper was started, so there is nothing to abort.
        If Environment.ProcessorCount = 1 Then
            MultiThreadedMultiplier = 1

        End If

        ' From here on, each branch aborts exactly the helpers that its start branch above
        ' started: for N processors, Thread1 to Thread(N - 1). The two lists must stay in step,
        ' because a started thread that is not aborted keeps running after the benchmark unless
        ' its method returns on its own.
        If Environment.ProcessorCount = 2 Then
            ' Thread.Abort raises ThreadAbortException inside the target thread to end it. This
            ' works on .NET Framework, while .NET Core and later throw
            ' PlatformNotSupportedException instead.
            Thread1.Abort()
            MultiThreadedMultiplier = 2

        End If

        If Environment.ProcessorCount = 3 Then
            Thread1.Abort()
            Thread2.Abort()
            MultiThreadedMultiplier = 3

        End If

        If Environment.ProcessorCount = 4 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            MultiThreadedMultiplier = 4

        End If

        If Environment.ProcessorCount = 5 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            MultiThreadedMultiplier = 5

        End If

        If Environment.ProcessorCount = 6 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            MultiThreadedMultiplier = 6

        End If

        If Environment.ProcessorCount = 7 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            MultiThreadedMultiplier = 7

        End If

        ' The eight-processor branch aborts Thread1 to Thread7 and sets no multiplier; the
        ' assignment after all the branches supplies 8.
        If Environment.ProcessorCount = 8 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
        End If

        If Environment.ProcessorCount = 9 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            MultiThreadedMultiplier = 9

        End If

        If Environment.ProcessorCount = 10 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            MultiThreadedMultiplier = 10

        End If

        If Environment.ProcessorCount = 11 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            MultiThreadedMultiplier = 11

        End If

        If Environment.ProcessorCount = 12 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            MultiThreadedMultiplier = 12

        End If

        If Environment.ProcessorCount = 13 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            MultiThreadedMultiplier = 13

        End If

        If Environment.ProcessorCount = 14 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            MultiThreadedMultiplier = 14

        End If

        If Environment.ProcessorCount = 15 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            MultiThreadedMultiplier = 15

        End If

        If Environment.ProcessorCount = 16 Then
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            MultiThreadedMultiplier = 16

        End If

        ' From 17 processors on, each abort branch also sets the process affinity again, to the
        ' same mask its start branch applied (here 131071, 2^17 - 1). These branches leave the
        ' multiplier to the assignment after the branches.
        If Environment.ProcessorCount = 17 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(131071, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
        End If

        If Environment.ProcessorCount = 18 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(262143, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
        End If

        If Environment.ProcessorCount = 19 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(524287, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
        End If

        If Environment.ProcessorCount = 20 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(1048575, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
        End If

        If Environment.ProcessorCount = 21 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(2097151, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
        End If

        If Environment.ProcessorCount = 22 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(4194303, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
        End If

        If Environment.ProcessorCount = 23 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(8388607, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
        End If

        If Environment.ProcessorCount = 24 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(16777215, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
        End If

        If Environment.ProcessorCount = 25 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(33554431, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
        End If

        If Environment.ProcessorCount = 26 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(67108863, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
        End If

        If Environment.ProcessorCount = 27 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(134217727, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
        End If

        If Environment.ProcessorCount = 28 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(268435455, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
            Thread27.Abort()
        End If

        If Environment.ProcessorCount = 29 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(536870911, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
            Thread27.Abort()
            Thread28.Abort()
        End If

        If Environment.ProcessorCount = 30 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(1073741823, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
            Thread27.Abort()
            Thread28.Abort()
            Thread29.Abort()
        End If

        If Environment.ProcessorCount = 31 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(2147483647, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
            Thread27.Abort()
            Thread28.Abort()
            Thread29.Abort()
            Thread30.Abort()
        End If

        ' Thirty-two processors: Thread1 to Thread31 are aborted and the mask 4294967295 is set
        ' again.
        If Environment.ProcessorCount = 32 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(4294967295, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
            Thread27.Abort()
            Thread28.Abort()
            Thread29.Abort()
            Thread30.Abort()
            Thread31.Abort()

        End If

        If Environment.ProcessorCount = 33 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(8589934591, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
            Thread27.Abort()
            Thread28.Abort()
            Thread29.Abort()
            Thread30.Abort()
            Thread31.Abort()
            Thread32.Abort()
        End If

        ' The thirty-four-processor branch is the last, aborting Thread1 to Thread33. Above 34
        ' none of these branches runs, which matches the start section, where no helper was
        ' started.
        If Environment.ProcessorCount = 34 Then
            Process.GetCurrentProcess.ProcessorAffinity = CType(17179869183, System.IntPtr)
            Thread1.Abort()
            Thread2.Abort()
            Thread3.Abort()
            Thread4.Abort()
            Thread5.Abort()
            Thread6.Abort()
            Thread7.Abort()
            Thread8.Abort()
            Thread9.Abort()
            Thread10.Abort()
            Thread11.Abort()
            Thread12.Abort()
            Thread13.Abort()
            Thread14.Abort()
            Thread15.Abort()
            Thread16.Abort()
            Thread17.Abort()
            Thread18.Abort()
            Thread19.Abort()
            Thread20.Abort()
            Thread21.Abort()
            Thread22.Abort()
            Thread23.Abort()
            Thread24.Abort()
            Thread25.Abort()
            Thread26.Abort()
            Thread27.Abort()
            Thread28.Abort()
            Thread29.Abort()
            Thread30.Abort()
            Thread31.Abort()
            Thread32.Abort()
            Thread33.Abort()
        End If

        ' This overwrites whatever the branches above assigned, so the score multiplier is the
        ' logical processor count, or 1 above 34 processors, where no worker started.
        MultiThreadedMultiplier = Environment.ProcessorCount
        ' For example, 48 processors give a multiplier of 1, so a per-thread score of 2700 is
        ' shown as 2700 rather than 129,600.
        If Environment.ProcessorCount > 34 Then
            MultiThreadedMultiplier = 1
        End If
        ' Interval3 covers only the third loop, from Starttime3 to Stoptime3, in ticks.
        Interval3 = Stoptime3.Ticks - Starttime3.Ticks
        ' Shown in seconds like the other two times, but only now, after the abort branches; for
        ' example, 50,000,000 ticks appear as 5.
        TextBox4.Text = Interval3 / TimeSpan.TicksPerSecond
        ' The score adds three rates, each a fixed constant divided by a time in ticks, so faster
        ' runs score higher. Interval3 is the third loop, Interval1 is the thirteen blocks and
        ' Interval2 is the rounding loop. For example, 50,000,000 ticks (5 s) gives 2000,
        ' 250,000,000 ticks (25 s) gives 200 and 100,000,000 ticks (10 s) gives 500, for 2700. The
        ' third loop counts double because its constant is twice the other two. Assigning to Long
        ' rounds the Double sum. A zero interval makes a quotient infinite, and the conversion to
        ' Long then throws OverflowException.
        Dim Result4 As Long = (100000000000.0# / Interval3) + (50000000000.0# / Interval1) + (50000000000.0# / Interval2)
        ' The per-thread score is multiplied by MultiThreadedMultiplier; for example, 2700 × 8 =
        ' 21600. The product is shown through implicit conversion to text.
        TextBox6.Text = (Result4 * MultiThreadedMultiplier)
        ' Thread1 to Thread15 are aborted once more whatever the processor count. This happens
        ' after the score is shown, so any time it takes falls outside all three intervals and the
        ' score.
        Thread1.Abort()
        Thread2.Abort()
        Thread3.Abort()
        Thread4.Abort()
        Thread5.Abort()
        Thread6.Abort()
        Thread7.Abort()
        Thread8.Abort()
        Thread9.Abort()
        Thread10.Abort()
        Thread11.Abort()
        Thread12.Abort()
        Thread13.Abort()
        Thread14.Abort()
        Thread15.Abort()
        ' The label changes only at the end, once all three timings and the score are in place.
        Label16.Text = "Benchmark 1 complete."
        ' Button4 is shown and Button2 hidden, so this benchmark can't be started again from
        ' Button2 once it has finished.
        Button4.Show()
        Button2.Hide()
        ' TextBox5 receives a copy of the score text just written to TextBox6.
        TextBox5.Text = TextBox6.Text
        ' TextBox9 is set from TextBox8, which this method does not write, so it gets whatever
        ' TextBox8 already holds.
        TextBox9.Text = TextBox8.Text
        ' This second modal dialog blocks the thread until OK is pressed, so the method returns
        ' only after the user has acknowledged the result.
        MessageBox.Show("Benchmark 1 completed!", "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
