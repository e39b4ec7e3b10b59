' Le prove dei due lavori di Module1; quella degli aggiornamenti vuole gli stand-in di stubs/avvia.sh.
Public Class ProveModule1
    ''' <summary>
    ''' Returns a new empty directory with a random name under the temp path, so each test gets its
    ''' own CartellaOK_Geo and no files from earlier runs.
    ''' </summary>
    Private Function NuovaCartella() As String
        NuovaCartella = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(NuovaCartella)
    End Function

    <Fact>
    Public Sub CartellaDocfaSalvataECancellaPlani()
        ' CaricaCartellaDefaultDocfa reads CartellaOK_Geo, so it must be set before that call.
        CartellaOK_Geo = NuovaCartella()
        Dim docfa = NuovaCartella()
        File.WriteAllText(Path.Combine(docfa, "NCUSTO.DAT"), "")
        File.WriteAllText(Path.Combine(CartellaOK_Geo, "OK_GeoPlan.TXT"), docfa)
        File.WriteAllText(Path.Combine(CartellaOK_Geo, "plani.emp"), "")
        File.WriteAllText(Path.Combine(CartellaOK_Geo, "plani.png"), "")
        ' With a folder path saved in OK_GeoPlan.TXT, loading must adopt that folder and delete
        ' plani.emp and plani.png.
        CaricaCartellaDefaultDocfa()
        Assert.Equal(docfa, CartellaDocfa)
        Assert.False(File.Exists(Path.Combine(CartellaOK_Geo, "plani.emp")))
        Assert.False(File.Exists(Path.Combine(CartellaOK_Geo, "plani.png")))
    End Sub

    <Fact>
    Public Sub CartellaSceltaConAccentiSalvata() 'vuole un display (xvfb-run)
        CartellaOK_Geo = NuovaCartella()
        ' No OK_GeoPlan.TXT exists yet, so the folder dialog opens; the accented name checks that
        ' the chosen path is saved unchanged.
        Dim docfa = Directory.CreateDirectory(NuovaCartella() + "\Docfà").FullName
        Global.OK_ArchiviDocfa.My.MyProject.Forms.Form1.FolderBrowserDialog1.SelectedPath = docfa
        Dim timer As New Windows.Forms.Timer With {.Interval = 500, .Enabled = True}
        ' The timer fires while the modal dialog blocks, clicking its default button to accept the
        ' preset SelectedPath.
        AddHandler timer.Tick, Sub() Windows.Forms.Application.OpenForms.OfType(Of Windows.Forms.Form).Last().AcceptButton.PerformClick() 'OK nella finestra di scelta
        CaricaCartellaDefaultDocfa()
        timer.Dispose()
        Assert.Equal(docfa, File.ReadAllText(Path.Combine(CartellaOK_Geo, "OK_GeoPlan.TXT")))
    End Sub

    <Fact>
    Public Sub AggiornamentiDallaPaginaServita()
        CartellaOK_Geo = NuovaCartella()
        ' The result must land in aggiornamenti.txt inside the tempdocfa folder of CartellaOK_Geo.
        VerificaAggiornamenti()
        ' Entries are expected back to back, with no separators between them.
        Assert.Equal("01/12/2026 è uscita la 4.00.501/06/2026corretto il calcolo01/01/2026 nuova release",
                     File.ReadAllText(Path.Combine(CartellaOK_Geo, "tempdocfa", "aggiornamenti.txt")))
    End Sub
End Class
