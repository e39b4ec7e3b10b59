Module Module1
    Public Planimetria As System.Drawing.Image
    Public NomePlanimetria As String
    Public XPLA, YPLA As Double
    Public OldMousX As Double
    Public OldMousY As Double
    Public PosizmouX, PosizmouY As Single
    Public ScalaPla As Single = 0.3
    Public Rotazione As Long = 1
    Public CartellaSalvataggio As String
    Public CartellaDocfa As String = "C:\DOCFA4"
    Public NomeDocfa, ProsigleComplete, Comunt As String  'ProsigleComplete è un comodo per salvare il Prosigle completo 
    Public IndiceProvincia As Integer               '<<< indice della provincia
    Public ProvinciaDocfa As String
    Public XX1 As Integer = 0 'x di partenza dei campi di immissione dati
    Public YY1 As Single = 0  'y di partenza dei campi di immissione dati
    Public CartellaOK_Geo As String = Application.StartupPath 'cartella del programma
    Public Connessione As Integer '-1 = nessuna rete
    Public FileRemoto, FileLocale As String 'indirizzo da scaricare e file di destinazione

    Public Sub VerificaConnessione()
        Connessione = If(My.Computer.Network.IsAvailable, 0, -1)
    End Sub
    Public Sub DownLoadDiretto() 'scarica FileRemoto in FileLocale, sovrascrivendolo
        My.Computer.FileSystem.CreateDirectory(IO.Path.GetDirectoryName(FileLocale))
        My.Computer.Network.DownloadFile(FileRemoto, FileLocale, "", "", False, 100000, True)
    End Sub

    Public Sub VerificaAggiornamenti() 'finestra per vedere la finestra degli aggiornamenti di Docfa
        VerificaConnessione()
        If Connessione = -1 Then
            MsgBox("NON sei connesso alla rete!")
            Exit Sub
        End If
        FileRemoto = "https://www.agenziaentrate.gov.it/portale/web/guest/software-docfa-4005"
        FileLocale = CartellaOK_Geo + "\tempdocfa\aggiornamenti.txt"
        DownLoadDiretto()
        Dim testo As String
        Dim pezzi

        testo = My.Computer.FileSystem.ReadAllText(CartellaOK_Geo + "\tempdocfa\aggiornamenti.txt")
        pezzi = Split(testo, "<li>in data",, CompareMethod.Binary)
        testo = ""
        ' Piece 0 is the page text before the first "<li>in data" and is skipped, as is the last
        ' piece. With no marker on the page, UBound is 0, the loop never runs and the file ends up
        ' empty.
        For i = 1 To UBound(pezzi) - 1
            testo = testo + Trim(pezzi(i))
        Next
        ' The punctuated endings must go before the bare "</li>", otherwise their ";", "," or "."
        ' would stay in the text.
        testo = Replace(testo, ";</li>", "")
        testo = Replace(testo, ",</li>", "")
        testo = Replace(testo, ".</li>", "")
        testo = Replace(testo, "</li>", "")
        testo = Replace(testo, vbTab, "")
        My.Computer.FileSystem.WriteAllText(CartellaOK_Geo + "\tempdocfa\aggiornamenti.txt", testo, False, New System.Text.UTF8Encoding(False))
        Dim cartellaNotepad As String
        cartellaNotepad = Environment.GetFolderPath(Environment.SpecialFolder.System)


        Process.Start(cartellaNotepad & "\NOTEPAD.EXE", FileLocale)
    End Sub
    Public Sub CaricaCartellaDefaultDocfa() 'Settaggio cartella di Docfa, lo salva
        If Dir(CartellaOK_Geo + "\" + "plani" + ".emp") <> "" Then Kill(CartellaOK_Geo + "\" + "plani" + ".emp")
        If Dir(CartellaOK_Geo + "\" + "plani" + ".png") <> "" Then Kill(CartellaOK_Geo + "\" + "plani" + ".png")
        ' A saved choice in OK_GeoPlan.TXT replaces this default.
        CartellaDocfa = "C:\Docfa4"

        If Dir(CartellaOK_Geo + "\" + "OK_GeoPlan.TXT") <> "" Then
            Dim file As String
            file = My.Computer.FileSystem.ReadAllText(CartellaOK_Geo + "\" + "OK_GeoPlan.TXT")
            CartellaDocfa = file

        End If
        ' NCUSTO.DAT proves the folder really is the Docfa installation, so a stale saved path or
        ' the default also leads to the folder dialog.
        If Dir(CartellaDocfa + "\" + "NCUSTO" + ".DAT") = "" Then 'A volte non mi diceva che aveva trovato il percorso di Docfa, allora puntava alla cartella principale... che dopo non trovava il Ncusto.DAT
            Form1.FolderBrowserDialog1.Description = "Seleziona la cartella di Installazione di DOCFA"
            Form1.FolderBrowserDialog1.ShowDialog()
            CartellaDocfa = Form1.FolderBrowserDialog1.SelectedPath
            ' An empty path means the dialog was cancelled, and End then closes the whole program.
            If CartellaDocfa <> "" Then

                My.Computer.FileSystem.WriteAllText(CartellaOK_Geo + "\" + "OK_GeoPlan.TXT", CartellaDocfa, False, New System.Text.UTF8Encoding(False)) 'deriva da quando l'utente deve comunicare dove sta Docfa! La salva nel file di settaggio



            Else
                MsgBox("IL file NCUSTO.DAT NON è STATO TROVATO!" + vbCrLf + "Verificare installazione di Docfa!")
                End
            End If
        End If

    End Sub


End Module
