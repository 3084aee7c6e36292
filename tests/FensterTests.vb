Imports ALVEDOR.Basics.bnNETBasis

''' <summary>Jobs 1, 2, 11 and 12: start, reading a CSV file, help and close.</summary>
Public Class FensterTests

    ''' <summary>
    ''' The form is started with a CSV file, the manufacturer-number option and a saved folder
    ''' already in place. The test checks that all three are restored and that a log file from an
    ''' earlier run is removed.
    ''' </summary>
    <Fact>
    Public Sub Start_stellt_letzte_Datei_Option_und_Ordner_wieder_her_und_loescht_das_alte_Log()
        AufUiThread(
            Sub()
                Dim datei = Csv("start.csv", "Artikelnummer;Kurztext;Preis", "4711;Schraube;1,50")
                ' Defaultpfad is written before Starten, so both the open and the save dialog must
                ' take it up as their start folder.
                clsBnNETRegistry.ValueToRegistry(Ablage, "BnArtikelImport", "Defaultpfad")
                Dim altesLog = Logdatei("bnArtikelImport_Datei.log")
                File.WriteAllText(altesLog, "alt")

                Using fenster = Starten(datei, herstellernummer:=True)
                    ' Each field of the first record becomes one grid row in the colCSV column.
                    ' With three header fields, there are three rows.
                    Assert.Equal({"Artikelnummer", "Kurztext", "Preis"},
                                 fenster.dgv_Artikeldaten.Rows.Cast(Of DataGridViewRow).Select(Function(z) CStr(z.Cells("colCSV").Value)))
                    Assert.True(fenster.cb_Herstellernummer.Checked)
                    Assert.Equal(Ablage, fenster.ofd_Konf.InitialDirectory)
                    Assert.Equal(Ablage, fenster.sfd_Konf.InitialDirectory)
                    Assert.True(fenster.btn_Import.Enabled)
                    ' The old log must be gone as soon as the form is up, before any import runs.
                    Assert.False(File.Exists(altesLog))
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Choosing a file stores its full path as Letzter_Pfad and loads it into the grid with the
    ''' text cleaned up. A later Cancel empties the file box.
    ''' </summary>
    <Fact>
    Public Sub Dateiauswahl_merkt_den_Pfad_bereitet_die_Datei_auf_und_Abbrechen_leert_das_Feld()
        AufUiThread(
            Sub()
                ' The first record holds a bare line feed in its second field and a euro sign in
                ' its third. The expected rows below show how both are cleaned up.
                Dim datei = Csv("auswahl.csv", "Nr;Text" & vbLf & "lang;Preis €", "1;a;2,00 €")
                Using fenster = Starten()
                    Using New Dialoge(Dialoge.Datei(datei))
                        Klicken(fenster.tb_csv)
                    End Using
                    Assert.Equal(datei, fenster.tb_csv.Text)
                    Dim gespeichert As String = Nothing
                    clsBnNETRegistry.ValueFromRegistry(gespeichert, "BnArtikelImport", "Letzter_Pfad")
                    Assert.Equal(datei, gespeichert)
                    ' A bare line feed inside a record becomes a space, and the euro sign is written out.
                    Assert.Equal({"Nr", "Text lang", "Preis EUR"},
                                 fenster.dgv_Artikeldaten.Rows.Cast(Of DataGridViewRow).Select(Function(z) CStr(z.Cells("colCSV").Value)))

                    ' Unlike the catalogue dialog, Cancel here clears the text box.
                    Using New Dialoge(Dialoge.Knopf("Cancel"))
                        Klicken(fenster.tb_csv)
                    End Using
                    Assert.Equal("", fenster.tb_csv.Text)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Hilfe_nennt_Programmteil_und_Thema()
        AufUiThread(
            Sub()
                Using fenster = Starten(), dialoge As New Dialoge
                    Statusknopf(fenster, "Hilfe")
                    ' Single makes the test fail unless exactly one message was shown. That one
                    ' message must name both the program part and the help topic.
                    Assert.Contains("bnnetArtikel", dialoge.Meldungen.Single)
                    Assert.Contains("artikelimport-aus-excel", dialoge.Meldungen.Single)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Closing through the button stores the checkbox state under ImportAufBasisHerstellernummer
    ''' and disposes the form.
    ''' </summary>
    <Fact>
    Public Sub Schliessen_speichert_die_Herstellernummer_Option_und_beendet()
        AufUiThread(
            Sub()
                Using fenster = Starten()
                    fenster.cb_Herstellernummer.Checked = True
                    fenster.btn_Schließen.PerformClick()
                    ' The value starts as False, so the assertion holds only if True was actually
                    ' read back from the registry.
                    Dim gespeichert = False
                    clsBnNETRegistry.ValueFromRegistry(gespeichert, "BnArtikelImport", "ImportAufBasisHerstellernummer")
                    Assert.True(gespeichert)
                    Assert.True(fenster.IsDisposed)
                End Using
            End Sub)
    End Sub
End Class
