' Handles the controls of a dialog that maps the columns of a CSV file to article fields and
' starts the article import. Choosing a file in tb_csv stores its path in the registry and then
' calls DateiAufbereiten and Einlesen. The import button checks that every yes/no option pair has
' an answer. It then reads the field name chosen in each grid row into one _index field per
' article field, rejecting duplicates and a missing key column. Only after all checks pass does it
' switch the form's status bar to progress mode and start BackgroundWorker1, which runs apart from
' the UI thread. The paired check boxes disable each other while ticked, and the close button
' stores the Herstellernummer option before ending the application.
Imports System.IO
Imports ALVEDOR.Basics.bnNETBasis

Partial Public Class bnArtikelImport
    Inherits ALVEDOR.Basics.Controls.bnNETForm.clsBnNETForm

#Region "Komponenten"
    ''' <summary>
    ''' Validates the options and the column mapping, then starts the import in the background.
    ''' Every failed check shows a message and returns before anything is started, so the worker is
    ''' only launched once all checks have passed.
    ''' </summary>
    Private Sub btn_Import_Click(sender As Object, e As EventArgs) Handles btn_Import.Click

        ' _abbrechen is cleared at the start of each run so that a value set during an earlier run
        ' does not carry over into this one.
        _abbrechen = False
        ' The close button stays disabled while the import is being prepared and run. Each early
        ' Exit Sub below re-enables it first; without that, a failed check would leave the dialog
        ' with a disabled close button.
        btn_Schließen.Enabled = False

        ' A catalog must be chosen. Only an exactly empty text counts as missing here, so a text
        ' made only of spaces passes this check.
        If tb_Katalogauswahl.Text = String.Empty Then
            MsgBox("Wählen Sie einen Katalog aus.")
            btn_Schließen.Enabled = True
            Exit Sub
        End If

        ' Each of the following five checks covers one pair of yes/no check boxes. The
        ' CheckedChanged handlers further down keep the user from ticking both boxes of a pair,
        ' and these checks make sure at least one of each pair is ticked. None of the options has
        ' a default, so the user must answer every pair before the mapping is even looked at.
        If Not cb_Kopfzeileja.Checked And Not cb_Kopfzeilenein.Checked Then
            MsgBox("Wählen Sie aus, ob die csv-Datei eine Kopfzeile enthält.")
            btn_Schließen.Enabled = True
            Exit Sub
        End If

        If Not cb_Fehlerja.Checked And Not cb_Fehlernein.Checked Then
            MsgBox("Wählen Sie aus, was mit fehlerhaften Datensätzen geschehen soll.")
            btn_Schließen.Enabled = True
            Exit Sub
        End If

        If Not cb_Langtextja.Checked And Not cb_Langtextnein.Checked Then
            MsgBox("Wählen Sie aus, was mit vorhandenen Langtexten geschehen soll.")
            btn_Schließen.Enabled = True
            Exit Sub
        End If

        If Not cb_aktualisieren.Checked And Not cb_überspringen.Checked Then
            MsgBox("Wählen Sie aus, was mit vorhandenen Artikeln geschehen soll.")
            btn_Schließen.Enabled = True
            Exit Sub
        End If

        ' This pair decides whether long texts add to or replace the short texts. It is checked
        ' last, so its message only appears once all earlier pairs are answered.
        If Not cbLangtextAdditivJa.Checked And Not cbLangtextAdditivNein.Checked Then
            MsgBox("Wählen Sie aus, ob Langtexte die Kurztexte ergänzen oder ersetzen sollen.")
            btn_Schließen.Enabled = True
            Exit Sub
        End If

        ' Every column index is reset to -1 before the grid is scanned, and -1 means the field is
        ' not mapped. The duplicate checks below rely on this value. Without the reset, indexes
        ' left from an earlier click would be reported as chosen twice, or kept for fields the
        ' user has since cleared.
        _indexArtikelnummer = -1
        _indexAlternativNr = -1
        _indexAnbindNr = -1
        _indexEanNr = -1
        _indexHauptwarengruppe = -1
        _indexHerstellernummer = -1
        _indexHerstellertype = -1
        _indexKostenart = -1
        _indexKurztext1 = -1
        _indexKurztext2 = -1
        _indexLagermerker = -1
        _indexLangtext = -1
        _indexMatchcode = -1
        _indexMengeneinheit = -1
        _indexMindestverpackungsmenge = -1
        _indexNettoPreis = -1
        _indexBruttoPreis = -1
        _indexVk1 = -1
        _indexVk2 = -1
        _indexVk3 = -1
        _indexSonderEk = -1
        _indexRabatt = -1
        _indexRabattgruppe = -1
        _indexGewicht = -1
        _indexWarengruppe = -1
        _indexIntrastat = -1
        _indexRichtpreis = -1
        _indexZubehoer = -1
        _indexVkZubehoer = -1
        _indexPreiseh = -1
        _indexMontageZt = -1
        _indexWerkstattZt = -1
        _indexVkMontage = -1
        _indexVkWerkstatt = -1
        _indexLadenVk = -1
        _indexKatalogseite = -1
        _indexZustand = -1
        _indexRefkz = -1
        _indexRefnr = -1
        _indexUmrechnungsfaktor = -1
        _indexKalkulEh = -1
        _indexAltkz = -1
        _indexHerstkz = -1
        _indexMwst = -1

        ' Walks every grid row in order and stores the row's index in the _index field of the
        ' article field named in the row's second cell. Example: if row 3 reads "Nettopreis",
        ' _indexNettoPreis becomes 3.
        For index = 0 To dgv_Artikeldaten.Rows.Count - 1 Step 1

            With dgv_Artikeldaten.Rows(index)

                ' Rows whose first cell is empty are ignored entirely, whatever the second cell
                ' holds.
                If Not .Cells.Item(0).Value Is Nothing Then

                    ' A row with a value in the first cell but no field chosen in the second is
                    ' simply left unmapped rather than treated as an error.
                    If .Cells.Item(1).Value Is Nothing Then
                        Continue For
                    End If

                    'Artikelnummer
                    If .Cells.Item(1).Value.ToString = "Artikelnummer" Then
                        ' The chain compares the second cell's text against fixed labels using
                        ' exact, case-sensitive string equality, so a label must match character
                        ' for character. Text that matches none of the labels is ignored without a
                        ' message. Each branch first refuses a second row for the same field.
                        If Not _indexArtikelnummer = -1 Then
                            MsgBox("""Artikelnummer"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        ' Example of the duplicate rule: if rows 2 and 5 both read
                        ' "Artikelnummer", row 2 sets the index to 2. Row 5 then finds 2 instead
                        ' of -1, and the method ends with a message. The import is not started and
                        ' the close button is usable again.
                        _indexArtikelnummer = index
                        'Kurztext 1
                    ElseIf .Cells.Item(1).Value.ToString = "Kurztext 1" Then
                        If Not _indexKurztext1 = -1 Then
                            MsgBox("""Kurztext 1"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexKurztext1 = index
                        'Kurztext 2
                    ElseIf .Cells.Item(1).Value.ToString = "Kurztext 2" Then
                        ' From here on the test is written with <> instead of Not ... =, which
                        ' gives the same result for these Integer fields.
                        If _indexKurztext2 <> -1 Then
                            MsgBox("""Kurztext 2"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexKurztext2 = index
                        'Kostenart
                    ElseIf .Cells.Item(1).Value.ToString = "Kostenart" Then
                        If _indexKostenart <> -1 Then
                            MsgBox("""Kostenart"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexKostenart = index
                        'Mehrwertsteuer
                    ElseIf .Cells.Item(1).Value.ToString = "Mwst" Then
                        If _indexMwst <> -1 Then
                            MsgBox("""Mwst"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexMwst = index
                        'Mengeneinheit
                    ElseIf .Cells.Item(1).Value.ToString = "Mengeneinheit" Then
                        If _indexMengeneinheit <> -1 Then
                            MsgBox("""Mengeneinheit"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexMengeneinheit = index
                        'Nettopreis
                    ElseIf .Cells.Item(1).Value.ToString = "Nettopreis" Then
                        If _indexNettoPreis <> -1 Then
                            MsgBox("""Nettopreis"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexNettoPreis = index
                        'Rabattgruppe
                    ElseIf .Cells.Item(1).Value.ToString = "Rabattgruppe" Then
                        If _indexRabattgruppe <> -1 Then
                            MsgBox("""Rabattgruppe"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexRabattgruppe = index
                        'Bruttopreis
                    ElseIf .Cells.Item(1).Value.ToString = "Bruttopreis" Then
                        If _indexBruttoPreis <> -1 Then
                            MsgBox("""Bruttopreis"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexBruttoPreis = index
                        'Vk1
                    ElseIf .Cells.Item(1).Value.ToString = "VK 1" Then
                        If _indexVk1 <> -1 Then
                            MsgBox("""VK 1"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexVk1 = index
                        'Vk2
                    ElseIf .Cells.Item(1).Value.ToString = "VK 2" Then
                        If _indexVk2 <> -1 Then
                            MsgBox("""VK 2"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexVk2 = index
                        'Vk3
                    ElseIf .Cells.Item(1).Value.ToString = "VK 3" Then
                        If _indexVk3 <> -1 Then
                            MsgBox("""VK 3"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexVk3 = index
                        'Sonder-Ek
                    ElseIf .Cells.Item(1).Value.ToString = "Sonder-EK" Then
                        If _indexSonderEk <> -1 Then
                            MsgBox("""Sonder-EK"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexSonderEk = index
                        'Rabatt
                    ElseIf .Cells.Item(1).Value.ToString = "Rabatt" Then
                        If _indexRabatt <> -1 Then
                            MsgBox("""Rabatt"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexRabatt = index
                        'Gewicht
                    ElseIf .Cells.Item(1).Value.ToString = "Gewicht" Then
                        If _indexGewicht <> -1 Then
                            MsgBox("""Gewicht"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexGewicht = index
                        'Hauptwarengruppe
                    ElseIf .Cells.Item(1).Value.ToString = "Hauptwarengruppe" Then
                        If _indexHauptwarengruppe <> -1 Then
                            MsgBox("""Hauptwarengruppe"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexHauptwarengruppe = index
                        'Warengruppe
                    ElseIf .Cells.Item(1).Value.ToString = "Warengruppe" Then
                        If _indexWarengruppe <> -1 Then
                            MsgBox("""Warengruppe"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexWarengruppe = index
                        'Matchcode
                    ElseIf .Cells.Item(1).Value.ToString = "Matchcode" Then
                        If _indexMatchcode <> -1 Then
                            MsgBox("""Matchcode"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexMatchcode = index
                        'Alternativ-Artikelnummer
                    ElseIf .Cells.Item(1).Value.ToString = "Alternativ - Artikelnummer" Then
                        If _indexAlternativNr <> -1 Then
                            MsgBox("""Alternativ - Artikelnummer"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexAlternativNr = index
                        'Herstellernummer
                    ElseIf .Cells.Item(1).Value.ToString = "Herstellernummer" Then
                        If _indexHerstellernummer <> -1 Then
                            MsgBox("""Herstellernummer"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexHerstellernummer = index
                        'Herstellertype
                    ElseIf .Cells.Item(1).Value.ToString = "Herstellertype" Then
                        If _indexHerstellertype <> -1 Then
                            MsgBox("""Herstellertype"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexHerstellertype = index
                        'EAN-Nummer
                    ElseIf .Cells.Item(1).Value.ToString = "EAN - Nummer" Then
                        If _indexEanNr <> -1 Then
                            MsgBox("""EAN - Nummer"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexEanNr = index
                        'Anbindnummer
                    ElseIf .Cells.Item(1).Value.ToString = "Anbindnummer" Then
                        If _indexAnbindNr <> -1 Then
                            MsgBox("""Anbindnummer"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexAnbindNr = index
                        'Mindestverpackungsmenge
                    ElseIf .Cells.Item(1).Value.ToString = "Mindestverpackungsmenge" Then
                        If _indexMindestverpackungsmenge <> -1 Then
                            MsgBox("""Mindestverpackungsmenge"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexMindestverpackungsmenge = index
                        'Langtext
                    ElseIf .Cells.Item(1).Value.ToString = "Langtext" Then
                        If _indexLangtext <> -1 Then
                            MsgBox("""Langtext"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        ' Only the row of the long text is recorded here; the Langtext and
                        ' LangtextAdditiv options checked above are not consulted in this loop.
                        _indexLangtext = index
                        'Lagermerker
                    ElseIf .Cells.Item(1).Value.ToString = "Lagermerker" Then
                        If _indexLagermerker <> -1 Then
                            MsgBox("""Lagermerker"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexLagermerker = index
                        'Intrastat
                    ElseIf .Cells.Item(1).Value.ToString = "Intrastatnummer" Then
                        If _indexIntrastat <> -1 Then
                            MsgBox("""Intrastatnummer"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexIntrastat = index
                        'Richtpreis
                    ElseIf .Cells.Item(1).Value.ToString = "Richtpreis" Then
                        If _indexRichtpreis <> -1 Then
                            MsgBox("""Richtpreis"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexRichtpreis = index
                        'Zubehörpreis
                    ElseIf .Cells.Item(1).Value.ToString = "Zubehörpreis" Then
                        If _indexZubehoer <> -1 Then
                            MsgBox("""Zubehörpreis"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexZubehoer = index
                        'VkZubehör
                    ElseIf .Cells.Item(1).Value.ToString = "VK Zubehör" Then
                        If _indexVkZubehoer <> -1 Then
                            MsgBox("""VK Zubehör"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexVkZubehoer = index
                        'Preiseinheit
                    ElseIf .Cells.Item(1).Value.ToString = "Preiseinheit" Then
                        If _indexPreiseh <> -1 Then
                            MsgBox("""Preiseinheit"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexPreiseh = index
                        'Montagezeit
                    ElseIf .Cells.Item(1).Value.ToString = "Montagezeit" Then
                        If _indexMontageZt <> -1 Then
                            MsgBox("""Montagezeit"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexMontageZt = index
                        'Werkstattzeit
                    ElseIf .Cells.Item(1).Value.ToString = "Werkstattzeit" Then
                        If _indexWerkstattZt <> -1 Then
                            MsgBox("""Werkstattzeit"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexWerkstattZt = index
                        'VK Montage
                    ElseIf .Cells.Item(1).Value.ToString = "VK Montage" Then
                        If _indexVkMontage <> -1 Then
                            MsgBox("""VK Montage"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexVkMontage = index
                        'VK Werkstatt
                    ElseIf .Cells.Item(1).Value.ToString = "VK Werkstatt" Then
                        If _indexVkWerkstatt <> -1 Then
                            MsgBox("""VK Werkstatt"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexVkWerkstatt = index
                        'Laden VK
                    ElseIf .Cells.Item(1).Value.ToString = "Laden VK" Then
                        If _indexLadenVk <> -1 Then
                            MsgBox("""Laden VK"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexLadenVk = index
                        'Katalogseite
                    ElseIf .Cells.Item(1).Value.ToString = "Katalogseite" Then
                        If _indexKatalogseite <> -1 Then
                            MsgBox("""Katalogseite"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexKatalogseite = index
                        'Zustand
                    ElseIf .Cells.Item(1).Value.ToString = "Zustand" Then
                        If _indexZustand <> -1 Then
                            MsgBox("""Zustand"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexZustand = index
                        'Referenznummer
                    ElseIf .Cells.Item(1).Value.ToString = "Referenznummer" Then
                        If _indexRefnr <> -1 Then
                            MsgBox("""Referenznummer"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexRefnr = index
                        'Referenzkürzel
                    ElseIf .Cells.Item(1).Value.ToString = "Referenzkürzel" Then
                        If _indexRefkz <> -1 Then
                            MsgBox("""Referenzkürzel"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexRefkz = index
                        'Umrechnungsfaktor
                    ElseIf .Cells.Item(1).Value.ToString = "Umrechnungsfaktor" Then
                        If _indexUmrechnungsfaktor <> -1 Then
                            MsgBox("""Umrechnungsfaktor"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexUmrechnungsfaktor = index
                        'kalkul. Einheit
                    ElseIf .Cells.Item(1).Value.ToString = "kalkulierte Einheit" Then
                        If _indexKalkulEh <> -1 Then
                            MsgBox("""kalkulierte Einheit"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexKalkulEh = index
                        'Alternativ Erstellerkürzel
                    ElseIf .Cells.Item(1).Value.ToString = "Alternativ - Erstellerkürzel" Then
                        ' The two Erstellerkürzel labels differ only in their prefix, and each
                        ' fills its own index, _indexAltkz or _indexHerstkz, with its own
                        ' duplicate check.
                        If _indexAltkz <> -1 Then
                            MsgBox("""Alternativ - Erstellerkürzel"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexAltkz = index
                        'Hersteller Erstellerkürzel
                    ElseIf .Cells.Item(1).Value.ToString = "Hersteller - Erstellerkürzel" Then
                        If _indexHerstkz <> -1 Then
                            MsgBox("""Hersteller - Erstellerkürzel"" wurde mehrfach ausgewählt")
                            btn_Schließen.Enabled = True
                            Exit Sub
                        End If
                        _indexHerstkz = index
                    End If

                End If

            End With

        Next

        ' Only one key column is mandatory, and which one depends on _cbherstellernummer. When it
        ' is False, the article number must be mapped; when it is True, the manufacturer number
        ' must be mapped instead. Every other field may stay at -1. Example: with
        ' _cbherstellernummer True and no row set to "Herstellernummer", the import stops even if
        ' "Artikelnummer" is mapped.
        If Not _cbherstellernummer Then
            If _indexArtikelnummer = -1 Then
                MsgBox("""Artikelnummer"" wurde nicht ausgewählt. Import wird abgebrochen.")
                btn_Schließen.Enabled = True
                Exit Sub
            End If
        Else
            If _indexHerstellernummer = -1 Then
                MsgBox("""Herstellernummer"" wurde nicht ausgewählt. Import wird abgebrochen.")
                btn_Schließen.Enabled = True
                Exit Sub
            End If
        End If


        ' Artikel einlesen
        btn_Import.Visible = False

        ' The base form's status bar is switched to progress mode and its cancel button is shown
        ' before the worker starts, so the progress display is in place for the whole run.
        Me.bnStatusProgress = ALVEDOR.Basics.Controls.bnNETForm.clsBnNETForm.enuStatusProgress.Start
        Me.bnStatusProgressText = "Importiere..."
        Me.bnStatusProgressButtonCancelVisible = True
        ' DoEvents lets the form repaint the hidden import button and the new status text before
        ' the worker starts. RunWorkerAsync then runs the DoWork handler apart from the UI thread
        ' and returns at once, so this handler ends while the import is still running. With the
        ' import button hidden it cannot be clicked again while the worker is busy; RunWorkerAsync
        ' would throw in that case.
        Application.DoEvents()

        'Backgroundworker starten
        BackgroundWorker1.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Opens the file dialog when the path box is clicked. The dialog starts in the folder of the
    ''' current path, or on the desktop when the box is empty or only whitespace.
    ''' </summary>
    Private Sub tb_csv_Click(sender As Object, e As EventArgs) Handles tb_csv.Click

        If Not String.IsNullOrWhiteSpace(tb_csv.Text) Then

            ' FileInfo only splits the current text into folder and file name so the dialog
            ' reopens on the file chosen last; the file does not need to exist for this.
            Dim fiTemp As New FileInfo(tb_csv.Text)

            openfileDialog.InitialDirectory = fiTemp.DirectoryName
            openfileDialog.FileName = fiTemp.Name

        Else
            openfileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            ' The file name is cleared so that no name from an earlier call is preselected.
            openfileDialog.FileName = String.Empty

        End If

        If openfileDialog.ShowDialog() = DialogResult.OK Then

            ' The chosen path is shown and then written to the registry under
            ' BnArtikelImport/Letzter_Pfad before the file is processed. Because of this order,
            ' the path is stored even if the following steps fail.
            tb_csv.Text = openfileDialog.FileName

            'Registry
            clsBnNETRegistry.ValueToRegistry(tb_csv.Text, "BnArtikelImport", "Letzter_Pfad")

            ' DateiAufbereiten is called before Einlesen, and both run again on every confirmed
            ' choice, even when the same file is picked a second time.
            DateiAufbereiten()

            Einlesen()
        Else
            ' Cancelling the dialog clears the path rather than keeping the previous one.
            tb_csv.Text = String.Empty
        End If

        ' This runs on both branches, so the import button becomes enabled whether or not a file
        ' was chosen.
        btn_Import.Enabled = True

    End Sub

    ''' <summary>
    ''' Saves the Herstellernummer option, then ends the whole application, not just this dialog.
    ''' </summary>
    Private Sub btn_Schließen_Click(sender As Object, e As EventArgs) Handles btn_Schließen.Click

        ' CStr turns the Boolean into its text form, "True" or "False", before it is written to
        ' BnArtikelImport/ImportAufBasisHerstellernummer. This happens before Close, so the value
        ' is stored even though the application ends right after.
        clsBnNETRegistry.ValueToRegistry(CStr(cb_Herstellernummer.Checked), "BnArtikelImport", "ImportAufBasisHerstellernummer")

        Me.Close()

        ' Application.Exit ends the message loops of all forms, so closing this dialog also ends
        ' the program.
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Each check box of a yes/no pair disables its partner while it is ticked and enables it again
    ''' when it is unticked. Example: ticking cb_Kopfzeileja greys out cb_Kopfzeilenein. To switch
    ''' to the other answer, the user must first untick cb_Kopfzeileja.
    ''' </summary>
    Private Sub cb_Kopfzeileja_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Kopfzeileja.CheckedChanged

        cb_Kopfzeilenein.Enabled = Not cb_Kopfzeileja.Checked

    End Sub

    ''' <summary>
    ''' The long-text pair follows the same rule: while one box is ticked, the other cannot be
    ''' changed by the user.
    ''' </summary>
    Private Sub cb_Langtextja_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Langtextja.CheckedChanged

        cb_Langtextnein.Enabled = Not cb_Langtextja.Checked

    End Sub

    Private Sub cb_Langtextnein_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Langtextnein.CheckedChanged

        cb_Langtextja.Enabled = Not cb_Langtextnein.Checked

    End Sub

    Private Sub cb_Kopfzeilenein_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Kopfzeilenein.CheckedChanged

        cb_Kopfzeileja.Enabled = Not cb_Kopfzeilenein.Checked

    End Sub

    ''' <summary>
    ''' The pair for existing articles, update or skip, works the same way, so btn_Import_Click sees
    ''' at most one of them ticked through normal use.
    ''' </summary>
    Private Sub cb_aktualisieren_CheckedChanged(sender As Object, e As EventArgs) Handles cb_aktualisieren.CheckedChanged

        cb_überspringen.Enabled = Not cb_aktualisieren.Checked

    End Sub

    Private Sub cb_überspringen_CheckedChanged(sender As Object, e As EventArgs) Handles cb_überspringen.CheckedChanged

        cb_aktualisieren.Enabled = Not cb_überspringen.Checked

    End Sub

    ''' <summary>
    ''' The pair for faulty records follows the same pattern, disabling cb_Fehlernein while
    ''' cb_Fehlerja is ticked and the reverse below.
    ''' </summary>
    Private Sub cb_Fehlerja_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Fehlerja.CheckedChanged

        cb_Fehlernein.Enabled = Not cb_Fehlerja.Checked

    End Sub

    Private Sub cb_Fehlernein_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Fehlernein.CheckedChanged

        cb_Fehlerja.Enabled = Not cb_Fehlernein.Checked

    End Sub

    ''' <summary>
    ''' The pair deciding whether long texts add to or replace the short texts; ticking one greys
    ''' out the other until it is unticked.
    ''' </summary>
    Private Sub cbLangtextAdditivJa_CheckedChanged(sender As Object, e As EventArgs) Handles cbLangtextAdditivJa.CheckedChanged

        cbLangtextAdditivNein.Enabled = Not cbLangtextAdditivJa.Checked

    End Sub

    Private Sub cbLangtextAdditivNein_CheckedChanged(sender As Object, e As EventArgs) Handles cbLangtextAdditivNein.CheckedChanged

        cbLangtextAdditivJa.Enabled = Not cbLangtextAdditivNein.Checked

    End Sub


    'Konfiguration laden
    Private Sub btn_KonfLaden_Click(sender As Object, e As EventArgs) Handles btn_KonfLaden.Click

        ' Shows the configuration file dialog modally with this form as its owner; the returned
        ' DialogResult is not used in this handler.
        ofd_Konf.ShowDialog(Me)

    End Sub


#End Region

End Class
