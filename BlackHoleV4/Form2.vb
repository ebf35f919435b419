Imports System.Management
Imports System.Net

Public Class Form2

    ''' <summary>
    ''' Uploads this machine's scores to the scoreboard, shows the reply and the ranking of the
    ''' machines with the same processor. A failed call is shown in a message box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim service As New WebReference1.BlackHoleServiceService
            ' The program cannot learn its public address, so both addresses are this host's own.
            Dim address = Dns.GetHostAddresses(Dns.GetHostName()).First(Function(a) a.AddressFamily = Sockets.AddressFamily.InterNetwork).ToString
            Dim speed As Integer
            For Each mo As ManagementObject In New ManagementObjectSearcher("SELECT * FROM Win32_Processor").Get()
                speed = mo.GetPropertyValue("MaxClockSpeed")
            Next
            Dim processor = Form1.GetInfo(Form1.InfoTypes.ProcessorName)
            Label2.Text = service.storeData(address, address, TextBox1.Text, processor, speed, Form1.TextBox13.Text, Form1.TextBox6.Text, Form1.TextBox8.Text, Form1.GetInfo(Form1.InfoTypes.OperatingSystemName))
            TextBox2.Lines = service.getList(processor).Split(ControlChars.Lf)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Smiles App", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
