Imports ALVEDOR.Basics.bnNETBasis

''' <summary>Jobs 1, 2, 11 and 12: start, reading a CSV file, help and close.</summary>
Public Class FensterTests

    <Fact>
    Public Sub Start_stellt_letzte_Datei_Option_und_Ordner_wieder_her_und_loescht_das_alte_Log()
        AufUiThread(
            Sub()
                Dim datei = Csv("start.csv", "Artikelnummer;Kurztext;Preis", "4711;Schraube;1,50")
                clsBnNETRegistry.ValueToRegistry(Ablage, "BnArtikelImport", "Defaultpfad")
                Dim altesLog = Logdatei("bnArtikelImport_Datei.log")
                File.WriteAllText(altesLog, "alt")

                Using fenster = Starten(datei, herstellernummer:=True)
                    Assert.Equal({"Artikelnummer", "Kurztext", "Preis"},
                                 fenster.dgv_Artikeldaten.Rows.Cast(Of DataGridViewRow).Select(Function(z) CStr(z.Cells("colCSV").Value)))
                    Assert.True(fenster.cb_Herstellernummer.Checked)
                    Assert.Equal(Ablage, fenster.ofd_Konf.InitialDirectory)
                    Assert.Equal(Ablage, fenster.sfd_Konf.InitialDirectory)
                    Assert.True(fenster.btn_Import.Enabled)
                    Assert.False(File.Exists(altesLog))
                End Using
            End Sub)
    End Sub
End Class
