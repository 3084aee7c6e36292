Imports Hauptfenster = bnArtikelImport.bnArtikelImport

''' <summary>Jobs 4 to 7 and the rules that the import rests on: the Import button's checks, faulty rows,
''' length limits, defaults and the long-text options.</summary>
Public Class ImportTests

    ''' <summary>
    ''' This is the closing message of a run that writes no log entries. Other tests build their
    ''' variants from it: "abgeschlossen. " plus a question about opening the log.
    ''' </summary>
    Private Const Abgeschlossen = "Einlesevorgang abgeschlossen" & vbCrLf &
        "Wenn in eine Access-Datenbank importiert wurde, muss die Datenbank im Anschluss komprimiert werden!"

    ''' <summary>
    ''' When no log exists, an empty string is returned. The Contains checks then fail with a
    ''' readable message instead of File.ReadAllText throwing.
    ''' </summary>
    Private Shared Function Log() As String
        Dim datei = Logdatei("bnArtikelImport_Datei.log")
        Return If(File.Exists(datei), File.ReadAllText(datei), "")
    End Function

    ''' <summary>
    ''' A first line holding a header is skipped when cb_Kopfzeileja is ticked, so the file yields
    ''' two articles. Each key is the catalogue "TEST" followed by the article number.
    ''' </summary>
    <Fact>
    Public Sub Import_nach_Artikelnummer_schreibt_Artikel_Preise_und_Langtext_mit_Vorgaben()
        AufUiThread(
            Sub()
                NeueDatenbank()
                Dim datei = Csv("artikel.csv", "Nr;Text;Netto;VK;Langtext;ME",
                                "4711;Schraube M8;1,50;2,99;Verzinkt;Stk",
                                "4712;Mutter M8;0,20;;;")
                Using fenster = Starten(datei)
                    Zuordnen(fenster, "Artikelnummer", "Kurztext 1", "Nettopreis", "VK 1", "Langtext", "Mengeneinheit")
                    Ankreuzen(fenster.cb_Kopfzeileja, fenster.cb_Fehlerja, fenster.cb_Langtextja, fenster.cb_aktualisieren, fenster.cbLangtextAdditivJa)
                    Assert.Equal({Abgeschlossen}, Importieren(fenster).Meldungen)
                End Using
                Assert.Equal(2L, Wert("SELECT COUNT(*) FROM ARTSATZA"))
                Assert.Equal({"TEST", "4711", "Schraube M8", "Stk", "4711"},
                             {Wert("SELECT Bereich FROM ARTSATZA WHERE Schluessel = 'TEST4711'"), Wert("SELECT Artikelnummer FROM ARTSATZA WHERE Schluessel = 'TEST4711'"),
                              Wert("SELECT Kurztext1 FROM ARTSATZA WHERE Schluessel = 'TEST4711'"), Wert("SELECT Mengeneinheit FROM ARTSATZA WHERE Schluessel = 'TEST4711'"),
                              Wert("SELECT LangtextNr FROM ARTSATZA WHERE Schluessel = 'TEST4711'")})
                ' TextKz 40 goes with an article whose long text was written in an additive
                ' import.
                Assert.Equal(40L, Wert("SELECT TextKz FROM ARTSATZA WHERE Schluessel = 'TEST4711'"))
                ' Preiskennzeichen is multiplied by 1.0 so that it compares as a Double alongside
                ' the two prices in the same array.
                Assert.Equal({1.5, 2.99, 1.0}, {Wert("SELECT NettoPreis FROM ARTSATZB WHERE Schluessel = 'TEST4711'"),
                                                Wert("SELECT VkPreis1 FROM ARTSATZB WHERE Schluessel = 'TEST4711'"),
                                                Wert("SELECT Preiskennzeichen FROM ARTSATZB WHERE Schluessel = 'TEST4711'") * 1.0})
                ' LANGTEXT uses the key "TEST" & "T" & number. ARTSATZA.LangtextNr holds only the
                ' plain number "4711".
                Assert.Equal("Verzinkt", Wert("SELECT Langtext FROM LANGTEXT WHERE LangtextNr = 'TESTT4711'"))
                ' An empty long text makes no LANGTEXT row; empty and unmapped fields take the defaults.
                Assert.Equal(1L, Wert("SELECT COUNT(*) FROM LANGTEXT"))
                Assert.Equal("Stck", Wert("SELECT Mengeneinheit FROM ARTSATZA WHERE Schluessel = 'TEST4712'"))
                ' Row 4712 leaves these fields unmapped or empty. It therefore gets the built-in
                ' defaults: Kostenart 90, Rabatt 0, no Rabattgruppe and ZeitKz 2.
                Assert.Equal({90L, 0.0, "", 2L},
                             {Wert("SELECT Kostenart FROM ARTSATZB WHERE Schluessel = 'TEST4712'"), Wert("SELECT Rabatt FROM ARTSATZB WHERE Schluessel = 'TEST4712'"),
                              Wert("SELECT Rabattgruppe FROM ARTSATZB WHERE Schluessel = 'TEST4712'"), Wert("SELECT ZeitKz FROM ARTSATZB WHERE Schluessel = 'TEST4712'")})
            End Sub)
    End Sub

    ''' <summary>
    ''' With the manufacturer-number option, rows are matched through IXHerstNummer, which is the
    ''' catalogue plus the number, e.g. "TESTH-1". A matched row is updated and an unmatched one is
    ''' not inserted.
    ''' </summary>
    <Fact>
    Public Sub Import_nach_Herstellernummer_aktualisiert_vorhandene_und_listet_fehlende()
        AufUiThread(
            Sub()
                NeueDatenbank("INSERT INTO ARTSATZA (Schluessel, Artikelnummer, HerstNummer, IXHerstNummer, Kurztext1) VALUES ('TEST100', '100', 'H-1', 'TESTH-1', 'alt')",
                              "INSERT INTO ARTSATZB (Schluessel, NettoPreis) VALUES ('TEST100', 1)")
                ' Missing manufacturer numbers go to a separate log. Its name carries the
                ' catalogue and today's date as dd-MM-yyyy.
                Dim liste = Logdatei("bnArtikelImport_NichtVorhandeneDatensätze_TEST_" & Date.Today.ToString("dd-MM-yyyy") & ".log")
                Using fenster = Starten(Csv("hersteller.csv", "H-1;Neuer Text;9,90", "H-2;Fehlt;1,00"), herstellernummer:=True)
                    Zuordnen(fenster, "Herstellernummer", "Kurztext 1", "Nettopreis")
                    Ankreuzen(fenster.cb_Kopfzeilenein, fenster.cb_Fehlerja, fenster.cb_Langtextja, fenster.cb_aktualisieren, fenster.cbLangtextAdditivJa)
                    Assert.Equal({"Einlesevorgang abgeschlossen. " & vbCrLf & "Sollen die nicht gefundenen Herstellernummern angezeigt werden?"},
                                 Importieren(fenster).Meldungen)
                End Using
                Assert.Equal("Neuer Text", Wert("SELECT Kurztext1 FROM ARTSATZA WHERE Schluessel = 'TEST100'"))
                Assert.Equal(9.9, Wert("SELECT NettoPreis FROM ARTSATZB WHERE Schluessel = 'TEST100'"))
                Assert.Equal(1L, Wert("SELECT COUNT(*) FROM ARTSATZA"))
                ' H-2 has no article, so it ends up in that list instead of in ARTSATZA. The count
                ' of one row confirms that nothing was inserted.
                Assert.EndsWith(": H-2", File.ReadAllText(liste).Trim)
            End Sub)
    End Sub

    ''' <summary>
    ''' The first run skips the existing article and its long text and logs what it skipped. The
    ''' second run, with overwrite options, replaces both.
    ''' </summary>
    <Fact>
    Public Sub Vorhandene_Artikel_und_Langtexte_werden_uebersprungen_oder_ueberschrieben()
        AufUiThread(
            Sub()
                NeueDatenbank("INSERT INTO ARTSATZA (Schluessel, Artikelnummer, Kurztext1, LangtextNr, TextKz) VALUES ('TEST4711', '4711', 'alt', '4711', 40)",
                              "INSERT INTO ARTSATZB (Schluessel, NettoPreis) VALUES ('TEST4711', 1)",
                              "INSERT INTO LANGTEXT (LangtextNr, Langtext) VALUES ('TESTT4711', 'alter Text')")
                Using fenster = Starten(Csv("vorhanden.csv", "4711;neu;5,00;neuer Text"))
                    Zuordnen(fenster, "Artikelnummer", "Kurztext 1", "Nettopreis", "Langtext")
                    Ankreuzen(fenster.cb_Kopfzeilenein, fenster.cb_Fehlerja, fenster.cb_Langtextnein, fenster.cb_überspringen, fenster.cbLangtextAdditivNein)
                    ' Because entries were logged, the closing message ends with a question about
                    ' opening the log file.
                    Assert.Equal({"Einlesevorgang abgeschlossen. " & vbCrLf &
                                  "Wenn in eine Access-Datenbank importiert wurde, muss die Datenbank im Anschluss komprimiert werden!" & vbCrLf &
                                  "Wollen Sie die Log-Datei jetzt öffnen?"}, Importieren(fenster).Meldungen)
                    Assert.Equal({"alt", 1.0, "alter Text"}, {Wert("SELECT Kurztext1 FROM ARTSATZA"), Wert("SELECT NettoPreis FROM ARTSATZB"), Wert("SELECT Langtext FROM LANGTEXT")})
                    ' The skip log holds the raw number, a labelled line and the long-text key
                    ' with its "T" prefix but without the catalogue.
                    Assert.Equal({"4711", "Artikelnummer: 4711", "T4711"}, File.ReadAllLines(Logdatei("bnArtikelImport_Datei.log")))

                    ' The old choices are cleared here before Ankreuzen ticks the opposite boxes.
                    fenster.cb_Langtextnein.Checked = False
                    fenster.cb_überspringen.Checked = False
                    Ankreuzen(fenster.cb_Langtextja, fenster.cb_aktualisieren)
                    Importieren(fenster)
                End Using
                Assert.Equal({"neu", 5.0, "neuer Text"}, {Wert("SELECT Kurztext1 FROM ARTSATZA"), Wert("SELECT NettoPreis FROM ARTSATZB"), Wert("SELECT Langtext FROM LANGTEXT")})
                ' cbLangtextAdditivNein is still ticked from the first run, and TextKz ends at 30.
                ' In the additive import above it was 40.
                Assert.Equal(30L, Wert("SELECT TextKz FROM ARTSATZA"))
            End Sub)
    End Sub

    ''' <summary>
    ''' 3000 rows keep the import running long enough for the test to try closing the form and then
    ''' cancel. The A pass stops partway through, and the B pass writes nothing.
    ''' </summary>
    <Fact>
    Public Sub Abbrechen_beendet_den_Import_nach_dem_laufenden_Datensatz_und_Schliessen_wird_verweigert()
        AufUiThread(
            Sub()
                NeueDatenbank()
                Dim datei = Csv("viele.csv", Enumerable.Range(1, 3000).Select(Function(i) i & ";Artikel " & i).ToArray)
                ' The Dialoge instance answers the catalogue dialog with "TEST". It also collects
                ' every message box shown until the block ends, which the assertion below reads.
                Using fenster = Starten(datei), dialoge As New Dialoge(Dialoge.Katalog("TEST"))
                    Zuordnen(fenster, "Artikelnummer", "Kurztext 1")
                    Ankreuzen(fenster.cb_Kopfzeilenein, fenster.cb_Fehlerja, fenster.cb_Langtextja, fenster.cb_aktualisieren, fenster.cbLangtextAdditivJa)
                    Klicken(fenster.tb_Katalogauswahl)
                    fenster.btn_Import.PerformClick()
                    Warten(Function() fenster.bnStatusProgress = Hauptfenster.enuStatusProgress.Running)
                    ' Close is refused while the import runs. The form must survive, and the
                    ' refusal is the first collected message.
                    fenster.Close()
                    Statusknopf(fenster, "Abbrechen")
                    ' The import button showing again and the close button being enabled mark the
                    ' end of the cancelled run.
                    Warten(Function() fenster.btn_Import.Visible AndAlso fenster.btn_Schließen.Enabled)
                    Assert.False(fenster.IsDisposed)
                    Assert.Equal({"Brechen Sie den Import ab, bevor Sie die Anwendung verlassen", Abgeschlossen}, dialoge.Meldungen)
                End Using
                ' At least one row and fewer than all 3000 rows were written before the cancel
                ' took effect.
                Assert.InRange(CLng(Wert("SELECT COUNT(*) FROM ARTSATZA")), 1L, 2999L)
                ' The B pass stops at its first record.
                Assert.Equal(0L, Wert("SELECT COUNT(*) FROM ARTSATZB"))
            End Sub)
    End Sub

    ''' <summary>
    ''' Each refused click leaves the form usable. The messages arrive in the order in which the
    ''' checks fail: catalogue, then the faulty-row choice, then a duplicate field, then the key
    ''' field.
    ''' </summary>
    <Fact>
    Public Sub Import_verweigert_ohne_Katalog_ohne_Auswahl_bei_doppeltem_Feld_und_ohne_Schluesselfeld()
        AufUiThread(
            Sub()
                NeueDatenbank()
                Using fenster = Starten(Csv("pruefung.csv", "1;2;3"))
                    Zuordnen(fenster, "Artikelnummer", "Kurztext 1")
                    ' cb_Fehlerja is left out on purpose, so the second click fails on the
                    ' faulty-row choice.
                    Ankreuzen(fenster.cb_Kopfzeilenein, fenster.cb_Langtextja, fenster.cb_aktualisieren, fenster.cbLangtextAdditivJa)
                    Using dialoge As New Dialoge
                        fenster.btn_Import.PerformClick()
                        Using New Dialoge(Dialoge.Katalog("TEST"))
                            Klicken(fenster.tb_Katalogauswahl)
                        End Using
                        fenster.btn_Import.PerformClick()
                        Ankreuzen(fenster.cb_Fehlerja)
                        Zuordnen(fenster, "Artikelnummer", "Kurztext 1", "Artikelnummer")
                        fenster.btn_Import.PerformClick()
                        Assert.True(fenster.btn_Schließen.Enabled)
                        ' Without the manufacturer-number option, Artikelnummer is the key field.
                        ' Mapping only Herstellernummer is therefore refused.
                        Zuordnen(fenster, "Herstellernummer", "Kurztext 1", Nothing)
                        fenster.btn_Import.PerformClick()
                        ' With the option ticked, the key switches to Herstellernummer, and
                        ' mapping only Artikelnummer is refused.
                        fenster.cb_Herstellernummer.Checked = True
                        Zuordnen(fenster, "Artikelnummer")
                        fenster.btn_Import.PerformClick()
                        Assert.Equal({"Wählen Sie einen Katalog aus.",
                                      "Wählen Sie aus, was mit fehlerhaften Datensätzen geschehen soll.",
                                      """Artikelnummer"" wurde mehrfach ausgewählt",
                                      """Artikelnummer"" wurde nicht ausgewählt. Import wird abgebrochen.",
                                      """Herstellernummer"" wurde nicht ausgewählt. Import wird abgebrochen."}, dialoge.Meldungen)
                    End Using
                    Assert.True(fenster.btn_Import.Visible)
                    Assert.True(fenster.btn_Schließen.Enabled)
                End Using
                ' None of the refused attempts wrote anything.
                Assert.Equal(0L, Wert("SELECT COUNT(*) FROM ARTSATZA"))
            End Sub)
    End Sub

    ''' <summary>
    ''' Each faulty row is logged with its line number, column, reason and raw text. With
    ''' cb_Fehlerja, faulty rows are skipped. With cb_Fehlernein, the import stops at the first
    ''' faulty row.
    ''' </summary>
    <Fact>
    Public Sub Fehlerhafte_Zeilen_werden_protokolliert_und_uebersprungen_oder_beenden_den_Import()
        AufUiThread(
            Sub()
                ' Row 4 has one semicolon too many. Rows 5 and 7 contain "$". Row 6 has no number.
                ' Only rows 1 and 3 are valid.
                Dim datei = Csv("fehler.csv", "1;1,00", "2;abc", "3;3,00", "4;5;6", "5$x;1,00", ";2,00", "$7;1,00")
                NeueDatenbank()
                Using fenster = Starten(datei)
                    Zuordnen(fenster, "Artikelnummer", "Nettopreis")
                    Ankreuzen(fenster.cb_Kopfzeilenein, fenster.cb_Fehlerja, fenster.cb_Langtextja, fenster.cb_aktualisieren, fenster.cbLangtextAdditivJa)
                    Importieren(fenster)
                    ' A wrong field count is logged with the bare line number. The expected count
                    ' of one semicolon matches the two-column rows.
                    Assert.Equal({"Zeile 2, Spalte 2 (Fehlerhafter Nettopreis): 2;abc",
                                  "4: Falsche Anzahl Semikolon (erwartete Anzahl: 1): 4;5;6",
                                  "Zeile 5, Spalte 1 (Verbotenes Zeichen in Artikelnummer): 5$x;1,00",
                                  "Zeile 6, Spalte 1 (Fehlerhafte Artikelnummer): ;2,00",
                                  "Zeile 7, Spalte 1 (Verbotenes Zeichen in Artikelnummer): $7;1,00"}, File.ReadAllLines(Logdatei("bnArtikelImport_Datei.log")))
                    Assert.Equal(2L, Wert("SELECT COUNT(*) FROM ARTSATZA WHERE Artikelnummer IN ('1', '3')"))
                    Assert.Equal(2L, Wert("SELECT COUNT(*) FROM ARTSATZA"))

                    ' The database is reset while the form stays open, so the second run starts
                    ' empty with the same file and mapping.
                    NeueDatenbank()
                    fenster.cb_Fehlerja.Checked = False
                    Ankreuzen(fenster.cb_Fehlernein)
                    ' Row 2 stops the run. The closing message still follows and asks about the
                    ' log.
                    Assert.Equal({"Datensatz 2 ist fehlerhaft. Der Import wird abgebrochen.", Abgeschlossen.Replace("abgeschlossen", "abgeschlossen. ") & vbCrLf & "Wollen Sie die Log-Datei jetzt öffnen?"},
                                 Importieren(fenster).Meldungen)
                End Using
                ' The rows read before the faulty one are still written.
                Assert.Equal("1", Wert("SELECT group_concat(Artikelnummer) FROM ARTSATZA"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Laengengrenzen_kuerzen_Kurztexte_und_weisen_zu_lange_Nummern_und_Einheiten_ab()
        AufUiThread(
            Sub()
                ' The number "1234567890123456" has 16 characters and is too long by default. The
                ' 45-character Kurztext is cut to 40. "Karton" is refused as a unit.
                Dim datei = Csv("laengen.csv", "1234567890123456;kurz;Stk", "A1;" & New String("x"c, 45) & ";Stk", "A2;x;Karton")
                Dim ini = Path.Combine(Programmordner, "BnControl.ini")
                NeueDatenbank()
                Try
                    Using fenster = Starten(datei)
                        Zuordnen(fenster, "Artikelnummer", "Kurztext 1", "Mengeneinheit")
                        Ankreuzen(fenster.cb_Kopfzeilenein, fenster.cb_Fehlerja, fenster.cb_Langtextja, fenster.cb_aktualisieren, fenster.cbLangtextAdditivJa)
                        Importieren(fenster)
                        Assert.Equal("A1", Wert("SELECT group_concat(Artikelnummer) FROM ARTSATZA"))
                        Assert.Equal(New String("x"c, 40), Wert("SELECT Kurztext1 FROM ARTSATZA"))
                        Assert.Contains("(Zu lange Artikelnummer): 1234567890123456", Log)
                        Assert.Contains("(Fehlerhafte Mengeneinheit): A2;x;Karton", Log)

                        ' With long article numbers switched on in BnControl.ini, 40 characters are allowed.
                        File.WriteAllLines(ini, {"[Allgemein]", "ArtikelnummerLang=0", "[Artikelverwaltung]", "ArtikelnummerLang=1"})
                        ' The second run reuses the same database, in which A1 already exists, and
                        ' now writes the long number.
                        Importieren(fenster)
                        Assert.Equal(1L, Wert("SELECT COUNT(*) FROM ARTSATZA WHERE Artikelnummer = '1234567890123456'"))
                    End Using
                Finally
                    ' The ini file is deleted in Finally so that long numbers stay off for other
                    ' tests, even if an assertion fails.
                    File.Delete(ini)
                End Try
            End Sub)
    End Sub
End Class
