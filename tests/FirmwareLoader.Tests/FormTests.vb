''' <summary>
''' These tests drive the program's main form through the helpers in Lines. MostraForm sets the
''' command line and shows the My.Forms instance, and Privato reaches private fields and methods by
''' reflection. The tests then read back module-level state such as PortCom, BaudRate, SerialPort1,
''' strFileName and InizioTrasmettoFile. Modal dialogs are answered from a WinForms Timer, because
''' PerformClick blocks until the dialog closes and the Tick still runs inside the dialog's message
''' loop.
''' </summary>
Public Class FormTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' InizioTrasmettoFile is shared module state, so it is cleared here or the next test would
        ' start with a transfer marked as running.
        InizioTrasmettoFile = False
        ' Disposing the default instance makes My.Forms build a fresh Form1 on the next
        ' MostraForm, so no control state carries over between tests.
        Firmware_Loader.My.MyProject.Forms.Form1.Dispose()
        If SerialPort1.IsOpen Then SerialPort1.Close()
    End Sub

    <Fact>
    Public Sub Starts_with_the_setup_string_in_its_language()
        ' The setup string is port;baud;language;format, and here 8N1 selects RadioButton1 and one
        ' stop bit.
        Dim form = MostraForm("/tmp/fw-none;9600;FRA;8N1")
        ' The title ends with a four-part numeric version in brackets.
        Assert.Matches("^Chargeur Firmware \[\d+\.\d+\.\d+\.\d+\]$", form.Text)
        Assert.Equal("Réglage Port Série", form.GroupBox1.Text)
        Assert.Equal("Naviguer...", form.Button3.Text)
        Assert.Equal("/tmp/fw-none", PortCom)
        Assert.Equal(9600, BaudRate)
        Assert.Equal("9600", form.ComboBox2.Text)
        Assert.True(form.RadioButton1.Checked)
        Assert.Equal(StopBits.One, SerialPort1.StopBits)
        ' Start stays disabled until a file has been chosen.
        Assert.False(form.Button4.Enabled)
    End Sub

    <Fact>
    Public Sub Starts_with_COM1_115200_ITA_8N2_without_a_setup_string()
        Dim form = MostraForm(Nothing)
        Assert.Matches("^Firmware Loader \[", form.Text)
        Assert.Equal("Seleziona il programma da caricare e premi Start", form.Label1.Text)
        Assert.Equal("COM1", PortCom)
        Assert.Equal(115200, BaudRate)
        Assert.True(form.RadioButton2.Checked)
        Assert.Equal(StopBits.Two, SerialPort1.StopBits)
    End Sub

    ''' <summary>
    ''' Each case breaks one field: a missing format, an empty port, a baud rate not offered, or an
    ''' unknown language.
    ''' </summary>
    <Theory>
    <InlineData("COM3;9600;ENG")>
    <InlineData(";9600;ENG;8N1")>
    <InlineData("COM3;9601;ENG;8N1")>
    <InlineData("COM3;9600;USA;8N1")>
    Public Sub LeggiSetup_falls_back_to_the_defaults_on_a_bad_field(setup As String)
        Using form As New Form1()
            ' LeggiSetup reads RigaDiComando directly, so the form need not be shown. One bad
            ' field resets every field to the defaults, not only the faulty one.
            RigaDiComando = setup
            Privato(form, "LeggiSetup")
            Assert.Equal("COM1", PortCom)
            Assert.Equal(115200, BaudRate)
            Assert.Equal(7, BaudRate01)
            Assert.Equal("ITA", Language)
            Assert.Equal("8N2", Privato(form, "SerProperty"))
        End Using
    End Sub

    <Fact>
    Public Sub CaricaStringhe_loads_the_language_and_keeps_English_for_an_unknown_one()
        Language = "GER"
        CaricaStringhe()
        Assert.Equal("Fehler", TXT_LB(5))
        ' An unknown language code leaves the English table loaded, so entry 5 reads "Error" and
        ' not the German one from the previous load.
        Language = "USA"
        CaricaStringhe()
        Assert.Equal("Error", TXT_LB(5))
        Assert.Equal("Updating...", TXT_LB(28))
    End Sub

    <Fact>
    Public Sub Browse_shows_the_chosen_file_and_enables_Start()
        Dim form = MostraForm("/tmp/fw-none;115200;ENG;8N2")
        Directory.CreateDirectory(Cartella)
        Dim firmware = Path.Combine(Cartella, "browse.a43")
        File.WriteAllText(firmware, "data")
        ' The Tick runs on the UI thread while ShowDialog is blocking PerformClick, which lets it
        ' fill in the dialog.
        Dim risposta As New Timer() With {.Interval = 1000}
        AddHandler risposta.Tick, Sub()
                                      risposta.Stop()
                                      ' The dialog is the most recently opened form.
                                      Rispondi(Application.OpenForms.Cast(Of Form).Last(), firmware)
                                  End Sub
        risposta.Start()
        ' Mono's dialog opens in the folder it last used, saved per user; one that is gone stops it with a message box.
        form.OpenFileDialog1.InitialDirectory = Cartella
        form.Button3.PerformClick()
        Assert.Equal(firmware, form.TextBox1.Text)
        Assert.Equal(firmware, strFileName)
        Assert.True(form.Button4.Enabled)
        Assert.StartsWith("a43 files (*.a43)|*.a43|Hex files", form.OpenFileDialog1.Filter)
    End Sub

    ''' <summary>Answers an open-file dialog as a user would: the file name typed in its box, then Open.</summary>
    Private Sub Rispondi(dialogo As Control, nome As String)
        Dim controlli = Tutti(dialogo)
        ' The editable combo box is the file-name field, and the Open button is found by its
        ' caption.
        controlli.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = nome
        controlli.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
    End Sub

    Private Function Tutti(contenitore As Control) As IEnumerable(Of Control)
        ' This flattens the tree depth-first, with each control followed by all its descendants.
        Return contenitore.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Tutti(c)))
    End Function

    <Fact>
    Public Sub Serial_setup_in_the_window_sets_what_Start_opens()
        ' The process id keeps the link name unique to this run.
        Dim porta = "/tmp/fw-setup" & Process.GetCurrentProcess().Id
        Dim linea = Coppia(porta, porta & "b")
        Try
            Dim form = MostraForm(porta & ";115200;ENG;8N2")
            Assert.Equal(11, form.ComboBox2.Items.Count)
            form.ComboBox2.SelectedItem = "9600"
            form.RadioButton1.Checked = True
            ' xOpen returns True once the port opens, and it disables GroupBox1 so the settings
            ' cannot change under an open port.
            Assert.True(Privato(form, "xOpen"))
            Assert.True(SerialPort1.IsOpen)
            Assert.Equal(porta, SerialPort1.PortName)
            Assert.Equal(9600, SerialPort1.BaudRate)
            Assert.Equal(StopBits.One, SerialPort1.StopBits)
            Assert.False(form.GroupBox1.Enabled)
        Finally
            Ferma(linea)
        End Try
    End Sub

    <Fact>
    Public Sub A_failed_Start_closes_the_port_and_gives_the_controls_back()
        Dim porta = "/tmp/fw-failed" & Process.GetCurrentProcess().Id
        Dim linea = Coppia(porta, porta & "b")
        Try
            Dim form = MostraForm("/tmp/fw-none;115200;ENG;8N2")
            ' The timer closes the message box that a failed Start shows, which would otherwise
            ' block PerformClick.
            Dim avviso As New Timer() With {.Interval = 1000}
            AddHandler avviso.Tick, Sub()
                                        avviso.Stop()
                                        Application.OpenForms.Cast(Of Form).Last().Close()
                                    End Sub
            avviso.Start()
            form.Button4.Enabled = True
            ' The first click fails because the port path does not exist, and the controls must
            ' come back enabled.
            form.Button4.PerformClick() ' COM not available
            Assert.True(form.TextBox1.Enabled AndAlso form.Button3.Enabled AndAlso form.Button4.Enabled)

            PortCom = porta
            ' The port now exists but the file does not, so the failure comes after opening, and
            ' the port must be closed again and "Error" appended.
            strFileName = Path.Combine(Cartella, "missing.a43")
            form.Button4.PerformClick()
            Assert.False(InizioTrasmettoFile)
            Assert.False(SerialPort1.IsOpen)
            Assert.True(form.GroupBox1.Enabled AndAlso form.Button3.Enabled AndAlso form.Button4.Enabled)
            Assert.EndsWith("Error" & vbCrLf, form.TextBox1.Text)
        Finally
            Ferma(linea)
        End Try
    End Sub

    <Fact>
    Public Sub Closing_is_refused_while_a_transfer_runs()
        Dim form = MostraForm(Nothing)
        InizioTrasmettoFile = True
        ' FormClosing is cancelled while the flag is set, so the form survives this call.
        form.Close()
        Assert.False(form.IsDisposed)
        InizioTrasmettoFile = False
        form.Close()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub InizializeSerialPort_takes_two_stop_bits_only_for_8N2()
        ' The port is configured but not opened, so a path that does not exist is enough.
        InizializeSerialPort("/tmp/fw-none", 19200, "8N2")
        Assert.Equal(StopBits.Two, SerialPort1.StopBits)
        Assert.Equal(8, SerialPort1.DataBits)
        Assert.Equal(19200, SerialPort1.BaudRate)
        InizializeSerialPort("/tmp/fw-none", 19200, "7N1")
        Assert.Equal(StopBits.One, SerialPort1.StopBits)
        Assert.Equal(7, SerialPort1.DataBits)
        Assert.Equal(Parity.None, SerialPort1.Parity)
    End Sub
End Class
