' A Windows form that sends a firmware file over a serial port, using settings passed as one
' command-line argument in the form port;baud;language;framing. On load, LeggiSetup parses that
' argument into the shared PortCom, BaudRate, Language and SerProperty, and any bad field falls
' back to CaricoDefault; the form then builds its labels and configures the port. Browse picks a
' file and enables Start. Start opens the port, either waits for a NAK or sends an update command,
' and hands off to TrasmettoFile, which reads the file and calls xmodemTransmit. After a success,
' Timer1 waits a few seconds, closes the port and turns Start into an exit button; until then
' InizioTrasmettoFile blocks closing the window.
Imports System.IO
Imports System.IO.Ports

Public Class Form1
    ''' <summary>
    ''' True once a transfer has finished; Button4 then closes the form instead of starting another
    ''' transfer.
    ''' </summary>
    Dim fg_exit As Boolean = False

    ''' <summary>
    ''' Eleven rates at indexes 0 to 10; the LeggiSetup loop and BaudRate01 depend on this order and
    ''' count, so "115200" is index 7.
    ''' </summary>
    Dim baudrate_scelta() As String = {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200", "230400", "460800", "921600"} ' inserire qui la frequenza.


    ''' <summary>
    ''' Serial framing as text: "8N2" (8 data bits, no parity, 2 stop bits) or "8N1", kept in step
    ''' with the two radio buttons.
    ''' </summary>
    Dim SerProperty As String = "8N2"
    ''' <summary>
    ''' BaudRate01 = 7 is the index of "115200" in baudrate_scelta, so the index and the rate agree.
    ''' </summary>
    Private Sub CaricoDefault()
        BaudRate01 = 7
        BaudRate = 115200

        Language = "ITA"
        '----------------------------
        PortCom = "COM1"

        SerProperty = "8N2"


    End Sub
    ''' <summary>
    ''' Parses RigaDiComando as port;baud;language;framing into the shared settings; any missing or
    ''' unknown field resets them all through CaricoDefault and stops.
    ''' </summary>
    Private Sub LeggiSetup()
        Dim Campi() As String

        Campi = RigaDiComando.Split(";")
        ' Fewer than four fields, such as "COM3;9600", means defaults.
        If Campi.Length < 4 Then
            CaricoDefault()
            Return
        End If


        PortCom = Campi(0)
        If PortCom = "" Then
            CaricoDefault()
            Return
        End If
        Dim n As Integer
        ' Linear search for the exact baud text. When nothing matches, the loop ends with n = 11,
        ' which the next test catches; for "9600" it stops at n = 3 and BaudRate becomes 9600.
        For n = 0 To 10
            If baudrate_scelta(n) = Campi(1) Then
                Exit For
            End If
        Next
        If n > 10 Then
            CaricoDefault()
            Return
        End If

        BaudRate01 = n
        BaudRate = Convert.ToInt32(baudrate_scelta(n))

        Language = Campi(2)
        ' Only these seven language codes are accepted; any other value reverts to defaults.
        If Language <> "BRA" And Language <> "POR" And Language <> "ENG" And Language <> "ITA" And Language <> "GER" And Language <> "SPA" And Language <> "FRA" Then
            CaricoDefault()
            Return
        End If
        Try
            SerProperty = Campi(3)
        Catch ex As Exception
            SerProperty = "8N2"
        End Try




    End Sub
    ''' <summary>
    ''' Closing is refused while InizioTrasmettoFile is set, which covers both the transfer and the
    ''' pause Timer1 runs after it.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If InizioTrasmettoFile = True Then
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fg_exit = False


        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""

        ' The baud list is filled from baudrate_scelta, so its entries are exactly the ones
        ' LeggiSetup accepts.
        ComboBox2.Items.Clear()
        For i As Integer = 0 To baudrate_scelta.Length - 1
            ComboBox2.Items.Add(baudrate_scelta(i))
        Next
        GetSerialPortNames()
        RigaDiComando = ""
        Try
            ' Item(0) throws when no argument was given, and the catch supplies the default setup
            ' string.
            RigaDiComando = My.Application.CommandLineArgs.Item(0)

        Catch ex As Exception
            RigaDiComando = "COM1;115200;ITA;8N2"
        End Try
        Try
            ' This first pass only presets the controls, and a string with fewer than four fields
            ' throws here and loads defaults. LeggiSetup then re-parses the same string, and the
            ' controls are set again from its result.
            Dim Campi() As String = RigaDiComando.Trim.Split(";")
            ComboBox1.Text = Campi(0).Trim
            ComboBox2.Text = Campi(1).Trim
            If Campi(3) = "8N2" Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            End If


        Catch ex As Exception
            CaricoDefault()
        End Try

        '------------------
        InizioTrasmettoFile = False

        LeggiSetup()

        CaricaStringhe()
        ProgressBar1.Visible = False
        ' Equal minimum and maximum sizes fix the window at 480 by 260.
        Me.ClientSize = New System.Drawing.Size(480, 260)
        Me.MinimumSize = New System.Drawing.Size(480, 260)
        Me.MaximumSize = New System.Drawing.Size(480, 260)

        Timer1.Interval = 1000
        Timer1.Enabled = False


        ' The title shows major.minor.build.private from the file version of the running assembly.
        Dim Titolo As String = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location()).FileMajorPart & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location()).FileMinorPart & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location()).FileBuildPart() & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location()).FilePrivatePart()

        Me.Text = TXT_LB(10) + " [" + Titolo + "]"


        Me.Panel1.Visible = True
        Me.Panel2.Visible = True
        Me.Label4.Text = TXT_LB(26)
        Me.Label5.Text = TXT_LB(27)
        Me.GroupBox1.Text = TXT_LB(3)

        Me.GroupBox1.Visible = True
        Me.Label1.Text = TXT_LB(0)
        Me.GroupBox1.Enabled = True


        Me.Panel5.Visible = True
        Me.Button3.Text = TXT_LB(15)
        Me.Button4.Text = TXT_LB(18)
        Me.Button4.Enabled = False
        Me.Button4.Visible = True
        Me.Label1.Text = TXT_LB(9)

        ' Applies the port settings without opening the port; xOpen applies them again just before
        ' opening.
        InizializeSerialPort(PortCom, BaudRate, SerProperty)
        Me.ComboBox1.Text = PortCom
        Me.ComboBox2.Text = BaudRate
        ' Setting Checked raises the radio handlers, which leave SerProperty at the value chosen
        ' here.
        If SerProperty = "8N2" Then
            Me.RadioButton1.Checked = False
            Me.RadioButton2.Checked = True
        Else
            Me.RadioButton1.Checked = True
            Me.RadioButton2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the port was configured with the current settings and opened; on
    ''' failure it shows TXT_LB(6) and returns False. Success disables the settings group while the
    ''' port is open.
    ''' </summary>
    Private Function xOpen() As Boolean
        xOpen = False


        Try
            InizializeSerialPort(PortCom, BaudRate, SerProperty)
        Catch ex As Exception
            MsgBox(TXT_LB(6))
            Exit Function
        End Try
        Try
            SerialPort1.Open()
        Catch ex As Exception
            MsgBox(TXT_LB(6))
            Exit Function
        End Try

        GroupBox1.Enabled = False
        xOpen = True
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        OpenFileDialog1.FileName = ""
        ' FilterIndex is 1-based, so .a43 files are listed by default.
        OpenFileDialog1.Filter = "a43 files (*.a43)|*.a43|Hex files (*.hex)|*.hex|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = ""

        If OpenFileDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Return
        ' SafeFileName keeps only the name; FileName is the full path that TrasmettoFile reads.
        soloNome = OpenFileDialog1.SafeFileName
        strFileName = OpenFileDialog1.FileName
        TextBox1.Text = strFileName

        Button4.Enabled = True
    End Sub
    ''' <summary>
    ''' Reads the whole chosen file as text into the shared fileReader for xmodemTransmit. A read
    ''' error or a result of zero or less ends in RipristinoComandi, with an error line in TextBox1.
    ''' </summary>
    Private Sub TrasmettoFile()

        Label1.Text = TXT_LB(28)
        Me.Refresh()
        ProgressBar1.Visible = True
        InizioTrasmettoFile = True

        Try
            fileReader = My.Computer.FileSystem.ReadAllText(strFileName)
        Catch ex As Exception
            InizioTrasmettoFile = False
            TextBox1.AppendText(vbCrLf + TXT_LB(5) + vbCrLf)
            RipristinoComandi()
            Return
        End Try
        lunghezza_fileReader = fileReader.Length
        ProgressBar1.Minimum = 0
        ' An empty file gets a maximum of 100 instead of 0.
        If (lunghezza_fileReader > 0) Then
            ProgressBar1.Maximum = lunghezza_fileReader
        Else
            ProgressBar1.Maximum = 100
        End If

        ' On success InizioTrasmettoFile stays True and the port stays open until Timer1 clears
        ' them after Pausa counts down.
        If xmodemTransmit() > 0 Then
            Label1.Text = TXT_LB(4) + vbCrLf
            ProgressBar1.Value = ProgressBar1.Maximum
            Pausa = 5
            Timer1.Enabled = True
            Cursor = Cursors.WaitCursor
        Else
            InizioTrasmettoFile = False
            TextBox1.AppendText(vbCrLf + TXT_LB(5) + vbCrLf)
            RipristinoComandi()
        End If
    End Sub
    ''' <summary>
    ''' After a start that failed, closes the port and gives back the settings, the file box,
    ''' Browse and Start, so the user can try again.
    ''' </summary>
    Private Sub RipristinoComandi()
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If
        GroupBox1.Enabled = True
        TextBox1.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
    End Sub
    ''' <summary>
    ''' Acts as Start, or after a finished transfer as exit; fg_exit picks which.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If fg_exit = False Then

            TextBox1.Enabled = False
            Button3.Enabled = False


            Button4.Enabled = False
            Me.Refresh()
            Dim Risposta As String = ""
            If xOpen() = False Then
                RipristinoComandi()
                Exit Sub
            End If

            ' Stale input is discarded, then the code waits up to 3 s for one byte. ReadChar gives
            ' an Integer, so the test is on its decimal text against that of NAK.
            If FlagNak = 0 Then
                SerialPort1.DiscardInBuffer()
                SerialPort1.ReadTimeout = 3000
                Try

                    Dim valoreRicevuto As Integer = SerialPort1.ReadChar()

                    Risposta = valoreRicevuto.ToString


                    If Risposta = Convert.ToString(NAK) Then
                        TrasmettoFile()
                        Exit Sub

                    End If
                Catch ex As TimeoutException

                End Try

                ' Reached when no byte came within 3 s or the byte was not NAK: the update command
                ' is sent with CR LF, and the transfer starts anyway.
                SerialPort1.Write(StrUPDATE_FIRMWARE & vbCrLf)

                TrasmettoFile()


            Else
                ' A nonzero FlagNak skips the handshake and starts the transfer at once.
                TrasmettoFile()
            End If


        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Ticks once a second after a successful transfer. Pausa goes 5, 4, 3, 2, 1, so the block runs
    ''' on the fourth tick, about 4 s later; Pausa then drops to 0 and stays there, so the block
    ''' runs once per transfer.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Pausa > 0 Then Pausa = Pausa - 1
        If Pausa = 1 Then
            ' Shows the full length over itself to mark the transfer complete.
            ToolStripStatusLabel1.Text = lunghezza_fileReader.ToString & "/" & lunghezza_fileReader.ToString
            Me.Cursor = Cursors.Default
            If SerialPort1.IsOpen = True Then
                SerialPort1.Close()
            End If

            GroupBox1.Visible = False
            Label1.Text = TXT_LB(21)
            Button4.Enabled = True
            Button4.Text = TXT_LB(21)
            Me.Refresh()
            ' From here Button4 closes the form, and closing is allowed again.
            fg_exit = True
            InizioTrasmettoFile = False

        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        PortCom = ComboBox1.Text
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        BaudRate = Convert.ToInt32(ComboBox2.Text)

    End Sub

    ''' <summary>
    ''' Each radio handler sets SerProperty from its own state, so whichever fires, RadioButton1
    ''' means 8N1 and RadioButton2 means 8N2.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            SerProperty = "8N1"
        Else
            SerProperty = "8N2"
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            SerProperty = "8N2"
        Else
            SerProperty = "8N1"
        End If
    End Sub


End Class
