''' <summary>
''' Holds the XMODEM control bytes and packet sizes used by xmodemTransmit, a few shared public
''' fields, and TXT_LB, the table of user-interface texts. CaricaStringhe first fills that table in
''' English and then overwrites it using the language code in Language. It must therefore run after
''' Language is set and before any form reads TXT_LB. xmodemTransmit itself reads TXT_LB(22) for its
''' failure label.
''' </summary>
Module Module1
    Public RigaDiComando As String

    ' costanti globali
    Public Const SOH As Byte = &H1
    ''' <summary>
    ''' xmodemTransmit sends this byte alone after the last data block to close the transfer, and
    ''' repeats it until the receiver answers with ACK or the tries run out.
    ''' </summary>
    Public Const EOT As Byte = &H4
    ''' <summary>
    ''' Read as the receiver's acceptance of a block or of EOT; xmodemTransmit also sends it back to
    ''' confirm a CAN from the receiver before returning -1.
    ''' </summary>
    Public Const ACK As Byte = &H6
    ''' <summary>
    ''' During the opening wait of xmodemTransmit, only this byte starts the sending of blocks;
    ''' while blocks are being sent it is not tested for, and like any other non-ACK answer it makes
    ''' the same packet go out again.
    ''' </summary>
    Public Const NAK As Byte = &H15
    ''' <summary>
    ''' From the receiver, two in a row during the opening wait, or one after a packet, cancel the
    ''' transfer; the sender writes three of them when it gives up.
    ''' </summary>
    Public Const CAN As Byte = &H18
    ''' <summary>
    ''' Fills the unused tail of the last, short block so that every packet carries exactly 128 data
    ''' bytes; the padding is counted in the checksum.
    ''' </summary>
    Public Const CTRLZ As Byte = &H1A
    ''' <summary>
    ''' Full packet length, 132: SOH, block number, its complement, 128 data bytes and one checksum
    ''' byte (3 + 128 + 1). xbuff holds 133 bytes, so its last element is never sent.
    ''' </summary>
    Public Const BUFFER_XMODEM_loader As Byte = &H84
    ''' <summary>
    ''' Data bytes per block, 128. cnt grows by this on each ACK, so after a final short block it
    ''' passes the file length: a 300-byte file ends with cnt = 384.
    ''' </summary>
    Public Const BYTE_RX_XMODEM_loader As Byte = &H80
    ''' <summary>
    ''' Retries of a block: xmodemTransmit sends each block up to MAXRETRANS + 1 times.
    ''' </summary>
    Public Const MAXRETRANS As Byte = 25

    Public Const StrUPDATE_FIRMWARE = "UPDATE"

    Public DeltaLog9 As Boolean

    Public InizioTrasmettoFile As Boolean

    '********************************
    '*******    TRANSLATION    *******
    Public TXT_LB(29) As String

    ''' <summary>
    ''' Only indexes 0 to 28 are written, so TXT_LB(29) stays Nothing. Texts are looked up by
    ''' position, so a new text needs the same index filled in the default block and in every
    ''' language case, or that language keeps the English default for it.
    ''' </summary>
    Sub CaricaStringhe()
        ' These English texts remain the result for any Language that no Case below matches,
        ' including Nothing.
        TXT_LB(0) = "wait, please..."
        TXT_LB(1) = "USB"
        TXT_LB(2) = "RS232"
        TXT_LB(3) = "Serial Port Setup"
        TXT_LB(4) = "Uploading executed correctly"
        TXT_LB(5) = "Error"
        TXT_LB(6) = "COM not available"
        TXT_LB(7) = "This instrument is ready for the upload"
        TXT_LB(8) = "This instrument is not qualified in order to execute start"
        TXT_LB(9) = "Select the program to send and press Start"
        TXT_LB(10) = "Firmware Loader"
        TXT_LB(11) = "Next"
        TXT_LB(12) = "Select connection type and press Connect..."
        TXT_LB(13) = "Press connect..."
        TXT_LB(14) = "Connect..."

        TXT_LB(15) = "Browse..."
        TXT_LB(16) = "Press button to request uploading"
        TXT_LB(17) = "Request Upload"
        TXT_LB(18) = "Start"
        TXT_LB(19) = "Press next"
        TXT_LB(20) = "Press button to start uploading"
        TXT_LB(21) = "Exit"
        TXT_LB(22) = "Uploading failed"
        TXT_LB(23) = "Open"
        TXT_LB(24) = "Corrupted file"
        TXT_LB(25) = "The user cannot upgrade this firmware version. Please contact support."
        TXT_LB(26) = "Port"
        TXT_LB(27) = "Baudrate"
        TXT_LB(28) = "Updating..."

        ' Language is the public field declared in the Xmodem module. A matched case such as "ITA"
        ' overwrites every index from 0 to 28, so writing the defaults first and the case second
        ' decides which texts remain.
        Select Case Language
            ' Indexes 16 and 20 receive the same Italian sentence, so the request prompt and the
            ' start prompt read alike.
            Case "ITA"
                TXT_LB(0) = "attendere..."
                TXT_LB(1) = "USB"
                TXT_LB(2) = "RS232"
                TXT_LB(3) = "Setup porta seriale"
                TXT_LB(4) = "Aggiornamento eseguito correttamente"
                TXT_LB(5) = "Errore"
                TXT_LB(6) = "COM non disponibile"
                TXT_LB(7) = "Lo strumento è in attesa di upload"
                TXT_LB(8) = "Questo strumento non è abilitato per l'aggiornamento"
                TXT_LB(9) = "Seleziona il programma da caricare e premi Start"
                TXT_LB(10) = "Firmware Loader"
                TXT_LB(11) = "Avanti"
                TXT_LB(12) = "Seleziona il tipo di connessione e premi Connetti..."
                TXT_LB(13) = "Premi Connetti..."
                TXT_LB(14) = "Connetti..."
                TXT_LB(15) = "Ricerca..."
                TXT_LB(16) = "Premi il tasto per eseguire l'aggiornamento"
                TXT_LB(17) = "Richiesta aggiornamento"
                TXT_LB(18) = "Start"
                TXT_LB(19) = "Premi Avanti"
                TXT_LB(20) = "Premi il tasto per eseguire l'aggiornamento"
                TXT_LB(21) = "Uscita"
                TXT_LB(22) = "Aggiornamento fallito"
                TXT_LB(23) = "Apri"
                TXT_LB(24) = "File corrotto"
                TXT_LB(25) = "Non è possibile aggiornare questa versione del firmware. Contattare l’assistenza."
                TXT_LB(26) = "Porta"
                TXT_LB(27) = "Baudrate"
                TXT_LB(28) = "Aggiornamento in corso..."

            ' Assigns the same texts as the default block, so "ENG" yields the same table as an
            ' unmatched code.
            Case "ENG"
                TXT_LB(0) = "wait, please..."
                TXT_LB(1) = "USB"
                TXT_LB(2) = "RS232"
                TXT_LB(3) = "Serial Port Setup"
                TXT_LB(4) = "Uploading executed correctly"
                TXT_LB(5) = "Error"
                TXT_LB(6) = "COM not available"
                TXT_LB(7) = "This instrument is ready for the upload"
                TXT_LB(8) = "This instrument is not qualified in order to execute start"
                TXT_LB(9) = "Select the program to send and press Start"
                TXT_LB(10) = "Firmware Loader"
                TXT_LB(11) = "Next"
                TXT_LB(12) = "Select connection type and press Connect..."
                TXT_LB(13) = "Press connect..."
                TXT_LB(14) = "Connect..."

                TXT_LB(15) = "Browse..."
                TXT_LB(16) = "Press button to request uploading"
                TXT_LB(17) = "Request Upload"
                TXT_LB(18) = "Start"
                TXT_LB(19) = "Press next"
                TXT_LB(20) = "Press button to start uploading"
                TXT_LB(21) = "Exit"
                TXT_LB(22) = "Uploading failed"
                TXT_LB(23) = "Open"
                TXT_LB(24) = "Corrupted file"
                TXT_LB(25) = "The user cannot upgrade this firmware version. Please contact support."
                TXT_LB(26) = "Port"
                TXT_LB(27) = "Baudrate"
                TXT_LB(28) = "Updating..."

            ' Here, as in GER, SPA, POR and BRA, index 28 keeps the English "Updating...".
            Case "FRA"
                TXT_LB(0) = "Attendre, SVP..."
                TXT_LB(1) = "USB"
                TXT_LB(2) = "RS232"
                TXT_LB(3) = "Réglage Port Série"
                TXT_LB(4) = "Téléchargement réussi"
                TXT_LB(5) = "Erreur"
                TXT_LB(6) = "COM non disponible"
                TXT_LB(7) = "Cet instrument est pret pour le téléchargment"
                TXT_LB(8) = "Cet instrument n'est pas habiliter à effectuer le téléchargement"
                TXT_LB(9) = "Sélectionner le programme à envoyer et appuyer Start"
                TXT_LB(10) = "Chargeur Firmware"
                TXT_LB(11) = "Prochain"
                TXT_LB(12) = "Sélectionner type de connexion et appuyer Connecter..."
                TXT_LB(13) = "Appuyer connecter..."
                TXT_LB(14) = "Connecter..."

                TXT_LB(15) = "Naviguer..."
                TXT_LB(16) = "Appuyer touche pour demander téléchargement"
                TXT_LB(17) = "Demander téléchargement"
                TXT_LB(18) = "Start"
                TXT_LB(19) = "Appuyer prochain"
                TXT_LB(20) = "Appuyer touche pour commencer téléchargement"
                TXT_LB(21) = "Sortir"
                TXT_LB(22) = "Téléchargement échoué"
                TXT_LB(23) = "Ouvrir"
                TXT_LB(24) = "Fichier altéré"
                TXT_LB(25) = "L’usager ne peut pas mettre à jour cette version du logiciel. Veuillez SVP contacter le service après-vente."
                TXT_LB(26) = "Port"
                TXT_LB(27) = "Baudrate"
                TXT_LB(28) = "Updating..."

            Case "GER"
                TXT_LB(0) = "Bitte warten..."
                TXT_LB(1) = "USB"
                TXT_LB(2) = "RS232"
                TXT_LB(3) = "Serial-Port Einstellungen"
                TXT_LB(4) = "Uploading korrekt ausgeführt"
                TXT_LB(5) = "Fehler"
                TXT_LB(6) = "COM nicht verfügbar"
                TXT_LB(7) = "Gerät ist zum upload bereit"
                TXT_LB(8) = "Gerät ist zur Ausführung des uploads nicht befähigt"
                TXT_LB(9) = "Zu sendendes Programm wählen und Start drücken"
                TXT_LB(10) = "Firmware Loader"
                TXT_LB(11) = "Weiter"
                TXT_LB(12) = "Verbindungsart wählen und Verbinden drücken..."
                TXT_LB(13) = "Verbinden drücken..."
                TXT_LB(14) = "Verbinden..."
                TXT_LB(15) = "Browse..."
                TXT_LB(16) = "Zur Anforderung des uploading, Taste drücken"
                TXT_LB(17) = "Upload anfordern"
                TXT_LB(18) = "Start"
                TXT_LB(19) = "Weiter drücken"
                TXT_LB(20) = "Zum Starten des uploading, Taste drücken"
                TXT_LB(21) = "Exit"
                TXT_LB(22) = "Uploading gescheitert"
                TXT_LB(23) = "Öffnen"
                TXT_LB(24) = "Defekte Datei"
                TXT_LB(25) = "Firmwareversion nicht vom Benutzer aktualisierbar. Wenden Sie sich bitte an den Kundendienst."
                TXT_LB(26) = "Port"
                TXT_LB(27) = "Baudrate"
                TXT_LB(28) = "Updating..."

            Case "SPA"
                TXT_LB(0) = "espere, por favor..."
                TXT_LB(1) = "USB"
                TXT_LB(2) = "RS232"
                TXT_LB(3) = "Ajuste puerto serie"
                TXT_LB(4) = "La carga se ha ejecutado correctamente"
                TXT_LB(5) = "Error"
                TXT_LB(6) = "COM no disponible"
                TXT_LB(7) = "El instrumento está listo para cargar"
                TXT_LB(8) = "Este instrumento no está cualificado para cargar"
                TXT_LB(9) = "Seleccione el programa a enviar y pulse Start"
                TXT_LB(10) = "Cargador Firmware"
                TXT_LB(11) = "Siguiente"
                TXT_LB(12) = "Seleccione el tipo de conexión y pulse Conectar..."
                TXT_LB(13) = "Pulse conectar..."
                TXT_LB(14) = "Conectar..."
                TXT_LB(15) = "Examinar..."
                TXT_LB(16) = "Pulse la tecla para la petición de carga"
                TXT_LB(17) = "Petición de carga"
                TXT_LB(18) = "Start"
                TXT_LB(19) = "Pulse siguiente"
                TXT_LB(20) = "Pulse la tecla para empezar a cargar"
                TXT_LB(21) = "Salir"
                TXT_LB(22) = "Fallo de carga"
                TXT_LB(23) = "Abrir"
                TXT_LB(24) = "Archivo corrupto"
                TXT_LB(25) = "El usuario no puede ampliar esta versión del firmware. Sírvase contactar con el servicio de asistencia."
                TXT_LB(26) = "Port"
                TXT_LB(27) = "Baudrate"
                TXT_LB(28) = "Updating..."


            ' Only indexes 4, 9 and 15 are in Portuguese; the other indexes repeat the English
            ' texts.
            Case "POR"
                TXT_LB(0) = "wait, please..."
                TXT_LB(1) = "USB"
                TXT_LB(2) = "RS232"
                TXT_LB(3) = "Serial Port Setup"
                TXT_LB(4) = "Atualização realizada com sucesso"
                TXT_LB(5) = "Error"
                TXT_LB(6) = "COM not available"
                TXT_LB(7) = "This instrument is ready for the upload"
                TXT_LB(8) = "This instrument is not qualified in order to execute start"
                TXT_LB(9) = "Selecionar o programa e pressione o botão Start"
                TXT_LB(10) = "Firmware Loader"
                TXT_LB(11) = "Next"
                TXT_LB(12) = "Select connection type and press Connect..."
                TXT_LB(13) = "Press connect..."
                TXT_LB(14) = "Connect..."

                TXT_LB(15) = "Pesquisar..."
                TXT_LB(16) = "Press button to request uploading"
                TXT_LB(17) = "Request Upload"
                TXT_LB(18) = "Start"
                TXT_LB(19) = "Press next"
                TXT_LB(20) = "Press button to start uploading"
                TXT_LB(21) = "Exit"
                TXT_LB(22) = "Uploading failed"
                TXT_LB(23) = "Open"
                TXT_LB(24) = "Corrupted file"
                TXT_LB(25) = "The user cannot upgrade this firmware version. Please contact support."
                TXT_LB(26) = "Port"
                TXT_LB(27) = "Baudrate"
                TXT_LB(28) = "Updating..."

            ' Assigns exactly the same texts as the "POR" case, so both codes give one table.
            Case "BRA"
                TXT_LB(0) = "wait, please..."
                TXT_LB(1) = "USB"
                TXT_LB(2) = "RS232"
                TXT_LB(3) = "Serial Port Setup"
                TXT_LB(4) = "Atualização realizada com sucesso"
                TXT_LB(5) = "Error"
                TXT_LB(6) = "COM not available"
                TXT_LB(7) = "This instrument is ready for the upload"
                TXT_LB(8) = "This instrument is not qualified in order to execute start"
                TXT_LB(9) = "Selecionar o programa e pressione o botão Start"
                TXT_LB(10) = "Firmware Loader"
                TXT_LB(11) = "Next"
                TXT_LB(12) = "Select connection type and press Connect..."
                TXT_LB(13) = "Press connect..."
                TXT_LB(14) = "Connect..."

                TXT_LB(15) = "Pesquisar..."
                TXT_LB(16) = "Press button to request uploading"
                TXT_LB(17) = "Request Upload"
                TXT_LB(18) = "Start"
                TXT_LB(19) = "Press next"
                TXT_LB(20) = "Press button to start uploading"
                TXT_LB(21) = "Exit"
                TXT_LB(22) = "Uploading failed"
                TXT_LB(23) = "Open"
                TXT_LB(24) = "Corrupted file"
                TXT_LB(25) = "The user cannot upgrade this firmware version. Please contact support."
                TXT_LB(26) = "Port"
                TXT_LB(27) = "Baudrate"
                TXT_LB(28) = "Updating..."
        End Select

    End Sub

End Module
