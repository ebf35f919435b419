<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SystemInformationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BenchmarkResultsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultithreadedBenchmarkToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SinglethreadedBenchmarkToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutUsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.PerformanceCounter1 = New System.Diagnostics.PerformanceCounter()
        Me.PerformanceCounter2 = New System.Diagnostics.PerformanceCounter()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.bgThread = New System.ComponentModel.BackgroundWorker()
        CType(Me.PerformanceCounter1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PerformanceCounter2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(470, 24)
        '
        'MenuToolStripMenuItem
        '
        Me.MenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SystemInformationToolStripMenuItem1, Me.BenchmarkResultsToolStripMenuItem1, Me.MultithreadedBenchmarkToolStripMenuItem1, Me.SinglethreadedBenchmarkToolStripMenuItem1, Me.AboutUsToolStripMenuItem1})
        Me.MenuToolStripMenuItem.Name = "MenuToolStripMenuItem"
        Me.MenuToolStripMenuItem.Text = "Menu"
        '
        'SystemInformationToolStripMenuItem1
        '
        Me.SystemInformationToolStripMenuItem1.Name = "SystemInformationToolStripMenuItem1"
        Me.SystemInformationToolStripMenuItem1.Text = "System Information"
        '
        'BenchmarkResultsToolStripMenuItem1
        '
        Me.BenchmarkResultsToolStripMenuItem1.Name = "BenchmarkResultsToolStripMenuItem1"
        Me.BenchmarkResultsToolStripMenuItem1.Text = "Benchmark Results"
        '
        'MultithreadedBenchmarkToolStripMenuItem1
        '
        Me.MultithreadedBenchmarkToolStripMenuItem1.Name = "MultithreadedBenchmarkToolStripMenuItem1"
        Me.MultithreadedBenchmarkToolStripMenuItem1.Text = "Multithreaded Benchmark"
        '
        'SinglethreadedBenchmarkToolStripMenuItem1
        '
        Me.SinglethreadedBenchmarkToolStripMenuItem1.Name = "SinglethreadedBenchmarkToolStripMenuItem1"
        Me.SinglethreadedBenchmarkToolStripMenuItem1.Text = "Singlethreaded Benchmark"
        '
        'AboutUsToolStripMenuItem1
        '
        Me.AboutUsToolStripMenuItem1.Name = "AboutUsToolStripMenuItem1"
        Me.AboutUsToolStripMenuItem1.Text = "About Us"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Black Hole V4 CPU Benchmark"
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Run Benchmark 1, then Benchmark 2, for your total score."
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 84)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(210, 30)
        Me.Button2.Text = "Benchmark 1 (multithreaded)"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(232, 84)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(210, 30)
        Me.Button5.Text = "Benchmark 2 (single-threaded)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 124)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Benchmarking in progress."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 150)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Multithreaded benchmark times"
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 150)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Single-threaded benchmark times"
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "First half (seconds):"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(190, 175)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(120, 20)
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(12, 178)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "First half (seconds):"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(190, 175)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(120, 20)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 206)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Second half (seconds):"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(190, 203)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(120, 20)
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(12, 206)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "Second half (seconds):"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(190, 203)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(120, 20)
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(320, 175)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(120, 20)
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 240)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Benchmark 2 score:"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(190, 237)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(120, 20)
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(320, 240)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Scores"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 276)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Multithreaded score:"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(190, 273)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(120, 20)
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 304)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Single-threaded score:"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(190, 301)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(120, 20)
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(12, 332)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "Total score:"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(190, 329)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Size = New System.Drawing.Size(120, 20)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 366)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(210, 30)
        Me.Button3.Text = "Submit score and see ranking"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(232, 366)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(210, 30)
        Me.Button1.Text = "Exit"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PerformanceCounter1
        '
        Me.PerformanceCounter1.CategoryName = "Processor"
        Me.PerformanceCounter1.CounterName = "% Processor Time"
        Me.PerformanceCounter1.InstanceName = "_Total"
        '
        'PerformanceCounter2
        '
        Me.PerformanceCounter2.CategoryName = "Memory"
        Me.PerformanceCounter2.CounterName = "% Committed Bytes In Use"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 410)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Black Hole V4"
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        CType(Me.PerformanceCounter1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PerformanceCounter2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
