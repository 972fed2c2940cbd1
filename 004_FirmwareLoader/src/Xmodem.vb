' Sends the text held in fileReader to an instrument over the shared SerialPort1 using XMODEM with
' a one-byte checksum, showing progress on Form1. InizializeSerialPort sets the port's name, speed
' and framing, and GetSerialPortNames lists the available ports in Form1.ComboBox1. The read and
' write helpers do nothing while the port is closed, and fileReader and lunghezza_fileReader must
' already be set before xmodemTransmit runs. xmodemTransmit waits for a NAK, builds each packet in
' xbuff, writes it through Outbyte, reads the answer through Inbyte and ends with EOT.
Imports System
Imports System.IO.Ports
Imports System.Threading

Module Xmodem
    ''''''''''''''''definizione variabili''''''''''''''''''''''''''''''''
    Public SerialPort1 As New SerialPort()

    ''' <summary>
    ''' Packet buffer using indexes 0 to 131; the one- to three-byte ACK, CAN and EOT sends also
    ''' overwrite its first bytes, so each block header is rebuilt before sending.
    ''' </summary>
    Public xbuff(132) As Byte
    Public strFileName As String
    Public soloNome As String
    Public PortCom As String
    Public BaudRate As Int32
    Public Language As String
    Public BaudRate01 As Int32
    ''' <summary>
    ''' Each character becomes one byte through Asc, so the text must hold only characters whose
    ''' code fits in a byte.
    ''' </summary>
    Public fileReader As String
    ''' <summary>
    ''' Number of characters of fileReader to send; xmodemTransmit uses it as the total length, and
    ''' Outbyte shows it as the progress denominator.
    ''' </summary>
    Public lunghezza_fileReader As Int32
    Public cont_attesa As Long
    '''''model name e firmware version
    Public model_name_high As String
    Public model_name_low As String
    Public firmware_ver As String
    Public firmware_date As String
    Public sernum_rx As String

    Public Structure FormatoData
        Dim anno As String
        Dim mese As String
        Dim giorno As String
    End Structure

    Public Pausa As Int32
    Public CodStrumento As String
    Public CodStrumentoFile As String
    Public CodTipoProgrammaFile As String

    Public FlagNak As Int32 = 0

    ''''''''''''''''funzioni''''''''''''''''''''''''''''''''''''''''''''
    Private Function InLine() As String
        ' Reads one line with a 5 s timeout and strips CR characters; a timeout or a closed port
        ' gives "".
        Dim RispostaParziale As String = ""

        If SerialPort1.IsOpen = True Then
            SerialPort1.ReadTimeout = 5000
            Try
                RispostaParziale = SerialPort1.ReadLine
                RispostaParziale = RispostaParziale.Replace(vbCr, "")
                Return RispostaParziale
            Catch ex As TimeoutException
                Return RispostaParziale
            End Try
        End If

        Return RispostaParziale

    End Function


    ''' <summary>
    ''' Waits at most 1 s for one byte. A timeout, any other read error or a closed port returns
    ''' Nothing, which is 0 as a Byte; 0 matches none of the control bytes, so callers treat it as
    ''' no answer.
    ''' </summary>
    Private Function Inbyte() As Byte

        Try
            If SerialPort1.IsOpen Then SerialPort1.ReadTimeout = 1000
        Catch ex As Exception
            Return Nothing
        End Try

        If SerialPort1.IsOpen = True Then
            SerialPort1.ReadTimeout = 1000
            Try
                Inbyte = SerialPort1.ReadByte
            Catch ex As TimeoutException
                Return Nothing
            Catch ex As Exception
                Return Nothing
            End Try

        End If

    End Function


    ''' <summary>
    ''' Write errors are swallowed, so the caller sees a failed write only as a missing answer. The
    ''' bar then grows by count, including headers, control bytes and resent packets, so its value
    ''' is not the number of file bytes sent.
    ''' </summary>
    Private Sub Outbyte(ByVal c() As Byte, ByVal offset As Integer, ByVal count As Integer)
        If SerialPort1.IsOpen = True Then
            Try
                SerialPort1.Write(c, offset, count)
            Catch ex As Exception
            End Try

            'avanzamento della barra di avanzamento
            Try
                If Form1.ProgressBar1.Value < Form1.ProgressBar1.Maximum Then

                    Form1.ProgressBar1.Step = 1
                    ' Setting Value above Maximum throws, and the Catch swallows the exception:
                    ' with Maximum 1000 and Value 924, adding 132 fails and the bar stays at 924.
                    Form1.ProgressBar1.Value = Form1.ProgressBar1.Value + count
                    Form1.ProgressBar1.Refresh()
                    Form1.Refresh()
                    Form1.ToolStripStatusLabel1.Text = (Form1.ProgressBar1.Value).ToString & "/" & (lunghezza_fileReader).ToString

                End If

            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub flushinput()

    End Sub

    ''''''''''''''' programma  principale  '''''''''''''''''''''''
    Function xmodemTransmit() As Int32
        ' Returns cnt on success, or -1 if the receiver cancels, -2 if no NAK arrives, -4 if a
        ' block gets no ACK and -5 if EOT gets no ACK. A 300-byte file goes out as blocks 1 to 3,
        ' the third holding 44 data bytes and 84 CTRLZ, and the call returns 384.
        Dim i As Int32
        Dim st As Int32
        Dim ic As Byte
        Dim checksum, len As Int32
        Dim retry, retrans As Int32
        Dim control As Boolean
        Dim contatore_errore As Int32 = 1

        control = True
        retrans = SOH
        Dim bufcnt, bytesleft, cnt As Int32
        cnt = 0
        len = lunghezza_fileReader
        Dim j As Int32
        ' Opening wait of 16 reads, each taking up to 1 s. Bytes other than NAK and CAN are
        ' skipped, and a CAN followed by anything but a second CAN also keeps the wait going.
        For i = 0 To 15
            ic = Inbyte()
            st = ic
            If (st >= 0) Then
                Select Case (st)
                    Case NAK
                        control = True
                        GoTo done
                    Case CAN
                        ic = Inbyte()
                        st = ic
                        If (st = CAN) Then
                            xbuff(0) = ACK
                            Outbyte(xbuff, 0, 1)
                            flushinput()
                            xmodemTransmit = -1
                            Exit Function
                        End If
                End Select
            End If
        Next

        ' No NAK arrived: send three CANs, hide the transfer panels, show the failure text and
        ' return -2.
        xbuff(0) = CAN
        xbuff(1) = CAN
        xbuff(2) = CAN
        Outbyte(xbuff, 0, 3)
        'panel  file

        Form1.Panel5.Visible = False
        Form1.GroupBox1.Visible = False
        Form1.Label1.Text = TXT_LB(22)
        flushinput()

        xmodemTransmit = -2
        Exit Function
done: 'pacchetto[132]
NextPack: 'get next block
        xbuff(0) = SOH
        xbuff(1) = CByte(retrans)
        ' Complement of the block number: block 1 gives 254.
        xbuff(2) = CByte(255 - retrans)
        'pack by 128bytes(1 blocco)
        bufcnt = BYTE_RX_XMODEM_loader
        'prendi i byte rimanenti prima della scrittura 
        bytesleft = (len - cnt)
        'vuoi mandare meno del blocco
        If (bytesleft > bufcnt) Then

            bytesleft = bufcnt 'copia i 128 byte 
        Else
            ' The whole data area is filled with CTRLZ before the copy, so every byte the copy
            ' does not reach stays padding.
            For i = 3 To bufcnt + 2
                xbuff(i) = CTRLZ
            Next
        End If

        If (bytesleft > 0) Then

                '''''''''generazione pacchetto**** byte 4-131
                For i = 0 To bytesleft - 1
                    xbuff(i + 3) = Asc(fileReader.Substring((i + cnt), 1))
                Next
                'calcolo controllo byte
                checksum = 0
                ' Sums the 128 data bytes, keeping the total in 0..255 at each step; for example,
                ' a running total of 300 becomes 44.
                For j = 3 To 130

                    checksum = checksum + xbuff(j)
                    checksum = checksum And 255
                Next
                xbuff(131) = CByte(checksum)
                '****invio pacchetto   
                'sended of packet data
                For retry = 0 To MAXRETRANS
                    Outbyte(xbuff, 0, BUFFER_XMODEM_loader)
                    cont_attesa = 65535
                    Do
                        If cont_attesa > 0 Then
                            cont_attesa = cont_attesa - 1
                            If cont_attesa = 0 Then
                                Exit Do
                            End If
                        End If
                    Loop
                    ' control is True only for the first send of the first block, which adds 400
                    ' ms before its answer is read.
                    If control = True Then
                        Thread.Sleep(400)
                    Else

                    End If
                    'memorizzazione risposta
                    ic = Inbyte()
                    control = False
                    st = ic
                    If (st >= 0) Then

                        If st = ACK Then
                            'got ack
                            If (retrans < &HFF) Then
                                retrans = retrans + 1
                            Else
                                retrans = 0
                            End If
                            ' cnt advances by a full 128 even after a short block.
                            cnt = cnt + bufcnt
                            contatore_errore = contatore_errore + 1
                            If contatore_errore = 12 Then
                                contatore_errore = 0
                            End If
                            GoTo NextPack
                        End If
                        If (st = CAN) Then
                            'ricezione di un can 
                            xbuff(0) = ACK
                            Outbyte(xbuff, 0, 1)
                            flushinput()
                            xmodemTransmit = -1
                            Exit Function
                        End If
                    End If
                Next 'for retry
                ' Reached after MAXRETRANS + 1 = 26 sends of one block with neither an ACK nor a
                ' CAN in reply.
                xbuff(0) = CAN
                xbuff(1) = CAN
                xbuff(2) = CAN
                Outbyte(xbuff, 0, 3)
                'panel  file

                Form1.Panel5.Visible = False
                Form1.GroupBox1.Visible = False
                Form1.Label1.Text = TXT_LB(22)

                xmodemTransmit = -4
                Exit Function

        Else
            ' Reached once cnt has reached or passed len, after a short or a full final block (or
            ' at once for an empty file). EOT is tried up to 11
            ' times, and each try takes about 7 s (1 s + 5 s + 1 s read timeout).
            For i = 0 To 10
                Thread.Sleep(1000)
                xbuff(0) = EOT
                Outbyte(xbuff, 0, 1)

                Thread.Sleep(5000)

                ic = Inbyte()
                If ic = ACK Then
                    Exit For
                End If
            Next


            flushinput()
            If ic = ACK Then
                xmodemTransmit = cnt
            Else
                xmodemTransmit = -5 'resp non corretto
            End If
        End If

    End Function

    Public Sub InizializeSerialPort(ByVal portName As String, ByVal baudRate As Integer, ByVal _property As String)

        ' _property takes a form like "8N1": only "8N2" exactly selects two stop bits, and parity
        ' stays None whatever the middle letter is.
        If _property = "8N2" Then
            SerialPort1.StopBits = System.IO.Ports.StopBits.Two
        Else : SerialPort1.StopBits = System.IO.Ports.StopBits.One
        End If

        Dim dataBits As Int32
        Dim parita As Parity = Parity.None 'nessun bit  di parità 

        ' The first character gives the data bits, so "7N1" gives 7; a non-digit throws
        ' FormatException, and an empty string throws from Substring.
        dataBits = Convert.ToInt16(_property.Substring(0, 1))
        SerialPort1.PortName = portName
        SerialPort1.BaudRate = baudRate
        SerialPort1.Parity = parita
        SerialPort1.DataBits = dataBits
        SerialPort1.WriteBufferSize = 100
        SerialPort1.ReadBufferSize = 1000

    End Sub

    ''' <summary>
    ''' Returns count - 1, the index of the last name added to ComboBox1, which is -1 when no port
    ''' exists.
    ''' </summary>
    Function GetSerialPortNames() As Int32
        Dim contatore As Int32 = 0
        'Restituisce l'indice dell'ultima serial port installata
        Form1.ComboBox1.Items.Clear()

        For Each sp As String In My.Computer.Ports.SerialPortNames
            ' aggiungi la COM all  list box

            Form1.ComboBox1.Items.Add(sp)
            contatore = contatore + 1
        Next
        Return contatore - 1
    End Function
End Module
