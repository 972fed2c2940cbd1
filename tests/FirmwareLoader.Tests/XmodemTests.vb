''' <summary>
''' Transfers to the stand-in instrument, and to a far end that the test plays on a socat pair.
''' The code's own waits make each good transfer take several seconds.
''' </summary>
Public Class XmodemTests
    Implements IDisposable

    Private ReadOnly porta As String = "/tmp/fw-xmodem" & Process.GetCurrentProcess().Id
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own output folder.
    ''' </summary>
    Private ReadOnly uscita As String = Path.Combine(Cartella, Guid.NewGuid().ToString("N"))
    Private ReadOnly ricevuto As String = Path.Combine(uscita, "received.bin")
    Private linea As Process

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The port is closed before Ferma stops the process behind the line, and that process
        ' removes its links when it ends.
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Firmware_Loader.My.MyProject.Forms.Form1.Dispose()
        Ferma(linea)
        If Directory.Exists(uscita) Then Directory.Delete(uscita, True)
    End Sub

    ''' <summary>
    ''' The form is bypassed here. The buffer globals are filled, UPDATE is sent for the far end,
    ''' and xmodemTransmit returns the byte count or a negative code.
    ''' </summary>
    Private Function Trasmetti(dati As String) As Integer
        fileReader = dati
        lunghezza_fileReader = dati.Length
        InizializeSerialPort(porta, 115200, "8N2")
        SerialPort1.Open()
        SerialPort1.Write("UPDATE" & vbCrLf)
        Return xmodemTransmit()
    End Function

    <Fact>
    Public Sub Start_uploads_the_file_padded_to_whole_blocks_then_Exit_closes()
        linea = Strumento(porta, uscita)
        Dim firmware = Path.Combine(Cartella, "firmware.a43")
        Dim dati = New String("A"c, 200) & New String("z"c, 100)
        File.WriteAllText(firmware, dati)
        Dim form = MostraForm(porta & ";115200;ENG;8N2")
        strFileName = firmware
        form.Button4.Enabled = True

        form.Button4.PerformClick()
        Assert.Equal("Uploading executed correctly" & vbCrLf, form.Label1.Text)
        ' 300 bytes fill three 128-byte blocks, 384 bytes in all, so 84 CTRL-Z bytes pad the last
        ' block.
        Assert.Equal(dati & New String(ChrW(CTRLZ), 84), File.ReadAllText(ricevuto))
        ' Start becomes Exit some time after success, so the test waits for the new caption.
        Attendi(Function() form.Button4.Text = "Exit", 10)
        form.Button4.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub A_file_of_whole_blocks_is_ended_with_EOT_and_counted()
        linea = Strumento(porta, uscita)
        Dim dati = New String("B"c, 256)
        ' 256 bytes are exactly two blocks, so there is no padding and the result equals the data
        ' length.
        Assert.Equal(256, Trasmetti(dati))
        Assert.Equal(dati, File.ReadAllText(ricevuto))
    End Sub

    <Fact>
    Public Sub An_empty_file_ends_with_EOT_and_returns_0()
        linea = Strumento(porta, uscita)
        Assert.Equal(0, Trasmetti(""))
        Assert.Equal(0, New FileInfo(ricevuto).Length)
    End Sub

    <Fact>
    Public Sub A_receiver_that_cancels_gets_minus_1_and_no_NAK_gives_minus_2()
        linea = Coppia(porta, porta & "b")
        Using ricevente As New SerialPort(porta & "b")
            ricevente.Open()
            ' Both CANs are queued before the transfer starts, so they are the first reply the
            ' transmitter reads, which gives -1.
            ricevente.Write(New Byte() {CAN, CAN}, 0, 2)
            Assert.Equal(-1, Trasmetti("data"))
            ricevente.ReadLine() ' UPDATE
            Assert.Equal(ACK, ricevente.ReadByte())
            ' Nothing is written on the second try, so no NAK arrives and the transmitter gives -2
            ' after its wait.
            SerialPort1.Close()
            Assert.Equal(-2, Trasmetti("data"))
        End Using
    End Sub
End Class
