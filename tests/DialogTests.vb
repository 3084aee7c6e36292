Imports System.Reflection
Imports ALVEDOR.Basics.bnNETBasis

''' <summary>Jobs 3, 8, 9 and 10: the catalogue, the column mapping and the import defaults.</summary>
Public Class DialogTests

    ''' <summary>
    ''' Picking catalogue "ZWEI" must show that short name in the text box and also set the private
    ''' database path, which the form never displays. The test therefore reads the path through
    ''' reflection. A later Cancel must leave both values from the earlier pick in place.
    ''' </summary>
    <Fact>
    Public Sub Katalogauswahl_uebernimmt_Kuerzel_und_Pfad_und_Abbrechen_laesst_beide()
        AufUiThread(
            Sub()
                NeueDatenbank()
                Using fenster = Starten()
                    ' The field is private, so BindingFlags.NonPublic Or BindingFlags.Instance is
                    ' needed. Renaming _artikelDbPfadA in the form makes GetField return Nothing,
                    ' and the assertions below then fail.
                    Dim pfad = GetType(Global.bnArtikelImport.bnArtikelImport).GetField("_artikelDbPfadA", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Using New Dialoge(Dialoge.Katalog("ZWEI"))
                        Klicken(fenster.tb_Katalogauswahl)
                    End Using
                    Assert.Equal("ZWEI", fenster.tb_Katalogauswahl.Text)
                    Assert.Equal("Zwei.db", pfad.GetValue(fenster))

                    ' Cancelling the catalogue dialog keeps the earlier choice rather than
                    ' clearing it. The file dialog in FensterTests behaves the other way: there,
                    ' Cancel empties the box.
                    Using New Dialoge(Dialoge.Knopf("Abbrechen"))
                        Klicken(fenster.tb_Katalogauswahl)
                    End Using
                    Assert.Equal("ZWEI", fenster.tb_Katalogauswahl.Text)
                    Assert.Equal("Zwei.db", pfad.GetValue(fenster))
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Saving writes one line per grid row, in row order, with the mapped field name. A row without
    ''' a field becomes an empty line. The CSV "a;b;c" gives three rows, so the file must hold
    ''' exactly three lines.
    ''' </summary>
    <Fact>
    Public Sub Konfiguration_speichern_schreibt_je_Zeile_das_Feld_und_merkt_den_Ordner()
        AufUiThread(
            Sub()
                Dim ziel = Path.Combine(Ablage, "gespeichert.ini")
                ' The target is deleted first so that a file left over from an earlier run cannot
                ' satisfy the line check.
                File.Delete(ziel)
                Using fenster = Starten(Csv("konf.csv", "a;b;c"))
                    Zuordnen(fenster, "Artikelnummer", Nothing, "Kurztext 1")
                    Using New Dialoge(Dialoge.Datei(ziel))
                        fenster.btn_Konfiguration.PerformClick()
                    End Using
                End Using
                Assert.Equal({"Artikelnummer", "", "Kurztext 1"}, File.ReadAllLines(ziel))
                Dim ordner As String = Nothing
                ' The registry value Defaultpfad receives the folder of the saved file, not the
                ' full file name.
                clsBnNETRegistry.ValueFromRegistry(ordner, "BnArtikelImport", "Defaultpfad")
                Assert.Equal(Path.GetDirectoryName(ziel), ordner)
            End Sub)
    End Sub

    ''' <summary>
    ''' Loading assigns the fields line by line to the grid rows. Rows beyond the end of the file
    ''' are cleared to Nothing. Every row is first set to "Nettopreis", so the expected result shows
    ''' that loading replaces the whole mapping rather than merging with it.
    ''' </summary>
    <Fact>
    Public Sub Konfiguration_laden_setzt_die_Felder_zeilenweise_und_leert_den_Rest()
        AufUiThread(
            Sub()
                Dim ordner = Directory.CreateDirectory(Path.Combine(Ablage, "laden")).FullName
                Dim quelle = Path.Combine(ordner, "zwei.ini")
                File.WriteAllLines(quelle, {"Kurztext 1", "Artikelnummer"})
                Using fenster = Starten(Csv("konf.csv", "a;b;c"))
                    Zuordnen(fenster, "Nettopreis", "Nettopreis", "Nettopreis")
                    Using New Dialoge(Dialoge.Datei(quelle))
                        fenster.btn_KonfLaden.PerformClick()
                    End Using
                    ' Cells(1) is the field column. For the third row, CStr of the cleared value
                    ' yields Nothing, which matches the Nothing in the expected array.
                    Assert.Equal({"Kurztext 1", "Artikelnummer", Nothing},
                                 fenster.dgv_Artikeldaten.Rows.Cast(Of DataGridViewRow).Select(Function(z) CStr(z.Cells(1).Value)))
                End Using
                Dim gemerkt As String = Nothing
                clsBnNETRegistry.ValueFromRegistry(gemerkt, "BnArtikelImport", "Defaultpfad")
                ' Loading also remembers the folder of the file it read, just as saving does.
                Assert.Equal(ordner, gemerkt)
            End Sub)
    End Sub

    ''' <summary>
    ''' The test opens the defaults dialog twice. The first handler records the built-in values,
    ''' changes every field and saves. The second handler reads the values back and closes. A
    ''' following import must then use the saved values for the fields it does not map.
    ''' </summary>
    <Fact>
    Public Sub Defaultwerte_zeigen_die_eingebauten_Werte_speichern_neue_und_der_naechste_Import_nimmt_sie()
        AufUiThread(
            Sub()
                ' Grunddaten.txt is deleted so that the first opening cannot show values saved by
                ' an earlier run.
                File.Delete(Path.Combine(Programmordner, "Grunddaten.txt"))
                NeueDatenbank()
                Dim vorher As String() = Nothing
                Dim nachher As String() = Nothing
                Dim anzeigen = Function(frm As FrmDefaultwerte) {frm.tb_Kostenart.Text, frm.tb_Mengeneinheit.Text, frm.tb_Rabatt.Text,
                                                                 frm.tb_Rabattgruppe.Text, frm.cboArbeitszeitMerker.Text}
                Using fenster = Starten(Csv("default.csv", "4711;Schraube"))
                    ' The handlers are given in the order the dialogs open: the first runs for the
                    ' first Statusknopf click, the second for the second.
                    Using New Dialoge(Sub(dialog)
                                          Dim frm = DirectCast(dialog, FrmDefaultwerte)
                                          vorher = anzeigen(frm)
                                          frm.tb_Kostenart.Text = "12"
                                          frm.tb_Mengeneinheit.Text = "Pak"
                                          frm.tb_Rabatt.Text = "5"
                                          frm.tb_Rabattgruppe.Text = "RG1"
                                          ' SelectedIndex 2 shows as "(3) Stunden" and is stored
                                          ' as ZeitKz 3. The built-in "(2) Minuten" is stored as
                                          ' 2, so the stored code is the index plus one.
                                          frm.cboArbeitszeitMerker.SelectedIndex = 2
                                          frm.btn_KonfSpeichern.PerformClick()
                                      End Sub,
                                      Sub(dialog)
                                          nachher = anzeigen(DirectCast(dialog, FrmDefaultwerte))
                                          DirectCast(dialog, FrmDefaultwerte).btn_KonfSchließen.PerformClick()
                                      End Sub)
                        Statusknopf(fenster, "Einstellungen")
                        Statusknopf(fenster, "Einstellungen")
                    End Using
                    Zuordnen(fenster, "Artikelnummer", "Kurztext 1")
                    Ankreuzen(fenster.cb_Kopfzeilenein, fenster.cb_Fehlerja, fenster.cb_Langtextja, fenster.cb_aktualisieren, fenster.cbLangtextAdditivJa)
                    Importieren(fenster)
                End Using
                Assert.Equal({"90", "Stck", "0", "", "(2) Minuten"}, vorher)
                Assert.Equal({"12", "Pak", "5", "RG1", "(3) Stunden"}, nachher)
                ' The CSV maps only the number and Kurztext 1, so Mengeneinheit comes from the
                ' saved default "Pak", not the built-in "Stck".
                Assert.Equal("Pak", Wert("SELECT Mengeneinheit FROM ARTSATZA WHERE Schluessel = 'TEST4711'"))
                ' Kostenart and ZeitKz come back as Long and Rabatt as Double. The expected array
                ' uses 12L, 5.0 and 3L so that the types match.
                Assert.Equal({12L, 5.0, "RG1", 3L},
                             {Wert("SELECT Kostenart FROM ARTSATZB"), Wert("SELECT Rabatt FROM ARTSATZB"),
                              Wert("SELECT Rabattgruppe FROM ARTSATZB"), Wert("SELECT ZeitKz FROM ARTSATZB")})
            End Sub)
    End Sub

    ''' <summary>
    ''' Each defaults field has a key filter, checked by sending characters one at a time as key
    ''' messages. Setting Text directly would bypass the filter.
    ''' </summary>
    <Fact>
    Public Sub Defaultwerte_Tastenfilter_lassen_nur_erlaubte_Zeichen_durch()
        AufUiThread(
            Sub()
                Dim kostenart As String = Nothing
                Dim rabatt As String = Nothing
                Dim mengeneinheit As String = Nothing
                Using fenster = Starten()
                    Using New Dialoge(Sub(dialog)
                                          Dim frm = DirectCast(dialog, FrmDefaultwerte)
                                          kostenart = Tippen(frm.tb_Kostenart, "a1 ")
                                          rabatt = Tippen(frm.tb_Rabatt, "4,x5")
                                          mengeneinheit = Tippen(frm.tb_Mengeneinheit, "k3 g")
                                          frm.btn_KonfSchließen.PerformClick()
                                      End Sub)
                        Statusknopf(fenster, "Einstellungen")
                    End Using
                End Using
                ' In Kostenart, "a1 " becomes "1 ": the letter is dropped, while the digit and the
                ' space pass.
                Assert.Equal("1 ", kostenart)
                ' In Rabatt, "4,x5" becomes "4,5": digits and the comma pass, the letter does not.
                Assert.Equal("4,5", rabatt)
                ' In Mengeneinheit, "k3 g" becomes "kg": the letters pass, the digit and the space
                ' are dropped.
                Assert.Equal("kg", mengeneinheit)
            End Sub)
    End Sub

    ''' <summary>Types the characters into the empty text box, one key message each, and returns its text.</summary>
    Private Shared Function Tippen(feld As TextBox, zeichen As String) As String
        ' WM_CHAR is the Win32 character message. Its wParam carries the UTF-16 code of the
        ' character, which AscW supplies.
        Const WM_CHAR = &H102
        ' The box is cleared first so that the returned text holds only what passes the filter.
        feld.Text = String.Empty
        ' WndProc is protected, so it is called through reflection. Going through the message path
        ' raises KeyPress, which the key filters handle. Reading feld.Handle below creates the
        ' window handle if it does not exist yet.
        Dim wndProc = GetType(TextBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each z In zeichen
            wndProc.Invoke(feld, {Message.Create(feld.Handle, WM_CHAR, New IntPtr(AscW(z)), IntPtr.Zero)})
        Next
        Return feld.Text
    End Function
End Class
