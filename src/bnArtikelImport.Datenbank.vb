' Imports article records into the article database tables ArtSatzA, ArtSatzB and LANGTEXT, and
' handles the form's logs, progress and configuration files. The background worker's DoWork calls
' LeseDatenUndFülleObjekt and then RSerzeugen. RSerzeugen opens _dbConn and makes three passes
' over _sätze in a fixed order: ArtSatzA, then ArtSatzB, then long texts. The first pass must
' finish before the second, because in manufacturer-number mode (_cbherstellernummer) it stores
' the found ArtSatzA key that the second pass uses. Every key starts with tb_Katalogauswahl.Text,
' and records that are skipped or not found are appended to log files that RunWorkerCompleted
' offers to open.
Imports bnArtikelImport.bnArtikelImportklassen
Imports System.IO
Imports ALVEDOR.Common
Imports ALVEDOR.Common.bnNETBasis
Imports ALVEDOR.Basics
Imports ALVEDOR.Basics.bnNETDbConn
Imports ALVEDOR.Basics.bnNETBasis
Imports ALVEDOR.Basics.bnNETControls
Imports ALVEDOR.Basics.Extensions
Imports ALVEDOR.Basics.Controls.bnNETForm
Imports ALVEDOR.Artikelverwaltung.Katalogverwaltung.Verwaltung
Imports ALVEDOR.Artikelverwaltung.Katalogverwaltung.Srv

Partial Public Class bnArtikelImport
    Inherits clsBnNETForm

#Region "Deklarationen"

#End Region

#Region "Form-Prozeduren"
    ''' <summary>
    ''' Opens _dbConn on the database at _artikelDbPfadA. A failure is shown in a message box and
    ''' then rethrown, so RSerzeugen stops before writing anything.
    ''' </summary>
    Public Sub DbÖffnen()
        Try
            _dbConn.OpenDatabase(_artikelDbPfadA)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Dispose runs only after CloseDatabase succeeds. If closing throws, the message is shown and
    ''' the exception rethrown without disposing.
    ''' </summary>
    Public Sub DbSchließen()
        Try
            _dbConn.CloseDatabase()
            _dbConn.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and is the only caller of the three write methods. It reads the
    ''' form state (check boxes, catalog text, _index fields) while it runs, so that state has to
    ''' stay the same during an import.
    ''' </summary>
    Public Sub RSerzeugen()
        Dim artikeldatensatz As Artikeldatensatz
        DbÖffnen()
        Try
            If _dbConn.OpenType = clsConnDB.enumOpenType.SQL Then
                ' The insert trigger on ArtSatzB stays off for the whole import. It is switched
                ' back on at the end of the Try block below, or in its Catch after an error.
                _dbConn.ExecuteSQL("DISABLE TRIGGER ArtSatzB_ITrig ON ArtSatzB")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ' The second Try, whose Finally closes the connection, has not been entered yet, so a
            ' failure while disabling the trigger has to close the connection here before
            ' rethrowing.
            DbSchließen()
            Throw
        End Try

        ' Starting from Nothing lets the Catch below tell whether the error came before any record
        ' was reached. The For Each loops reuse this variable, so after an error it still holds
        ' the record being written, and that record is added to the logged message.
        artikeldatensatz = Nothing
        Try
            Dim i As Integer = 0
            ' _abbrechen is checked before each record. Exit For leaves only the current loop, but
            ' the next two loops see the same flag on their first record and exit at once. The
            ' trigger is therefore still switched back on after a cancel.
            For Each artikeldatensatz In _sätze
                'Artikeldatensatz einlesen
                If _abbrechen Then
                    Exit For
                End If
                i = i + 1
                ' i counts across the first two passes against a total of Count * 2, so the bar
                ' goes from 0 to 100 over the ArtSatzA and ArtSatzB passes. With 50 records, the
                ' 25th record gives 25 / 100 * 100 = 25, and the end of the A pass gives 50. The
                ' Double result is converted to Integer when it is passed. If _sätze is empty, the
                ' loop body never runs, so no division by zero occurs.
                BackgroundWorker1.ReportProgress((i / (_sätze.Count * 2)) * 100)
                DbSchreibenATeil(artikeldatensatz)
            Next
            ' Must follow the complete A pass, because DbSchreibenBTeil in manufacturer mode keys
            ' its lookup on ArtikelnummerZurHerstellernummer, which DbSchreibenATeil fills in.
            For Each artikeldatensatz In _sätze
                'Artikeldatensatz einlesen
                If _abbrechen Then
                    Exit For
                End If
                i = i + 1
                BackgroundWorker1.ReportProgress((i / (_sätze.Count * 2)) * 100)
                DbSchreibenBTeil(artikeldatensatz)
            Next
            For Each artikeldatensatz In _sätze
                'Artikeldatensatz einlesen
                If _abbrechen Then
                    Exit For
                End If
                i = i + 1
                ' The long-text pass reports no progress, so the bar stays at 100 while it runs.
                DbSchreibenLt(artikeldatensatz)
            Next
            ' A failure to re-enable the trigger is shown and then rethrown into the outer Catch,
            ' which logs it and tries to enable the trigger a second time.
            Try
                If _dbConn.OpenType = clsConnDB.enumOpenType.SQL Then
                    _dbConn.ExecuteSQL("ENABLE TRIGGER ArtSatzB_ITrig ON ArtSatzB")
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
                Throw
            End Try
        Catch ex As Exception
            Dim strMessage As String
            If artikeldatensatz Is Nothing Then
                strMessage = ex.Message
            Else
                strMessage = artikeldatensatz.ToString & vbNewLine & ex.Message
            End If
            ' The error log is initialised with _init, written and disposed for this single entry.
            ' The exception is then rethrown to DoWork, which stores it in e.Result.
            clsBnNETErrorLog.Init(_init)
            clsBnNETErrorLog.ErrorLog(ex, Me.Text, strMessage, MessageBoxIcon.Error)
            clsBnNETErrorLog.Dispose()
            If _dbConn.OpenType = clsConnDB.enumOpenType.SQL Then
                _dbConn.ExecuteSQL("ENABLE TRIGGER ArtSatzB_ITrig ON ArtSatzB")
            End If
            Throw
        Finally
            ' Runs after success, after a cancel and after an error, so the connection is closed
            ' and disposed on every path once the passes have started.
            DbSchließen()
        End Try

    End Sub
    ''' <summary>
    ''' Writes one ArtSatzA row. In article mode it is found by Schluessel = catalog text + article
    ''' number, for example "AB" + "4711" = "AB4711". In manufacturer mode it is found by
    ''' IXHerstNummer = catalog text + manufacturer number. Single quotes in the key are doubled, so
    ''' a quote stays part of the SQL string literal.
    ''' </summary>
    Private Sub DbSchreibenATeil(artikeldatensatz As Artikeldatensatz)
        Dim rs As New clsConnRS
        Dim schlüssel As String = String.Empty
        Dim schlüsselherst As String

        Try
            rs.Database = _dbConn

            ' After this If block, rs is either a new row, an existing row in edit mode, or the
            ' method has returned. The three branches cover every combination of RecordCount and
            ' cb_aktualisieren.
            If _cbherstellernummer = False Then
                schlüssel = tb_Katalogauswahl.Text & artikeldatensatz.Artikelnummer
                rs.SQL("SELECT * FROM ARTSATZA WHERE ArtSatzA.Schluessel = '" & Replace(schlüssel, "'", "''") & "'", "AbfrageARTSATZA")
            Else
                schlüsselherst = tb_Katalogauswahl.Text & artikeldatensatz.Herstellernummer
                rs.SQL("SELECT * FROM ARTSATZA WHERE ArtSatzA.IXHerstNummer = '" & Replace(schlüsselherst, "'", "''") & "'", "AbfrageARTSATZA")
            End If
            rs.MoveFirst()

            If _cbherstellernummer = False Then
                ' Article mode creates missing rows with the key fields and Favorit = 0. An
                ' existing row is edited only when cb_aktualisieren is checked. Otherwise the
                ' article number is logged and the record is left unchanged.
                If rs.RecordCount = 0 Then
                    'neuen Datensatz anlegen
                    rs.AddNew()
                    rs.Field("Schluessel") = schlüssel
                    rs.Field("Bereich") = tb_Katalogauswahl.Text
                    rs.Field("Artikelnummer") = artikeldatensatz.Artikelnummer
                    rs.Field("Mengeneinheit") = artikeldatensatz.Mengeneinheit
                    rs.Field("Favorit") = 0
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = True Then
                    'Datensatz editieren
                    rs.Edit()
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = False Then
                    'Datensatz schon vorhanden, deshalb Logfile bearbeitung
                    Logfile(artikeldatensatz.Artikelnummer)
                    Exit Sub
                End If
            Else
                ' Manufacturer mode never creates an ArtSatzA row. An unknown manufacturer number
                ' goes to the per-catalog not-found log, because an article number would be needed
                ' to create the row.
                If rs.RecordCount = 0 Then
                    AnzulegendeDatensätze(artikeldatensatz.Herstellernummer)
                    Exit Sub
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = True Then
                    ' Saves the found row's full key, which already includes the catalog prefix,
                    ' for the ArtSatzB pass that follows.
                    artikeldatensatz.ArtikelnummerZurHerstellernummer = CStr(rs.Field("Schluessel"))
                    'Datensatz editieren
                    rs.Edit()
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = False Then
                    'Datensatz schon vorhanden, deshalb Logfile bearbeitung
                    Logfile(artikeldatensatz.ToString)
                    Exit Sub
                End If
            End If

            'Übergebe Wert(Artikeldatensatz) in Datensatzfelder
            If _indexKurztext1 <> -1 Then
                rs.Field("Kurztext1") = artikeldatensatz.Kurztext1
            End If
            If _indexKurztext2 <> -1 Then
                rs.Field("Kurztext2") = artikeldatensatz.Kurztext2
            End If
            If _indexMengeneinheit <> -1 Then
                rs.Field("Mengeneinheit") = artikeldatensatz.Mengeneinheit
            End If
            If _indexHauptwarengruppe <> -1 Then
                rs.Field("Hauptwarengruppe") = artikeldatensatz.Hauptwarengruppe
                rs.Field("IXHauptwarengruppe") = tb_Katalogauswahl.Text & artikeldatensatz.Hauptwarengruppe
            End If
            If _indexWarengruppe <> -1 Then
                rs.Field("Warengruppe") = artikeldatensatz.Warengruppe
            End If
            If _indexMatchcode <> -1 Then
                rs.Field("Matchcode") = artikeldatensatz.Matchcode
                rs.Field("IXMatchcode") = tb_Katalogauswahl.Text & artikeldatensatz.Matchcode
            End If
            If _indexAlternativNr <> -1 Then
                rs.Field("AlternativNr") = artikeldatensatz.AlternativNr
                rs.Field("IXAlternativNr") = tb_Katalogauswahl.Text & artikeldatensatz.AlternativNr
            End If
            If _indexEanNr <> -1 Then
                rs.Field("EANNr") = artikeldatensatz.EanNr
                rs.Field("IXEAN_Nr") = tb_Katalogauswahl.Text & artikeldatensatz.EanNr
            End If
            If _indexHerstellernummer <> -1 Then
                rs.Field("HerstNummer") = artikeldatensatz.Herstellernummer
                rs.Field("IXHerstNummer") = tb_Katalogauswahl.Text & artikeldatensatz.Herstellernummer
            End If
            If _indexHerstellertype <> -1 Then
                rs.Field("HerstType") = artikeldatensatz.Herstellertype
                rs.Field("IXHerstType") = tb_Katalogauswahl.Text & artikeldatensatz.Herstellertype
            End If
            If _indexMindestverpackungsmenge <> -1 Then
                rs.Field("VerpMenge") = artikeldatensatz.Mindestverpackungsmenge
            End If
            If _indexAnbindNr <> -1 Then
                rs.Field("AnbindNr") = artikeldatensatz.AnbindNr
            End If
            ' When long texts are imported, TextKz and LangtextNr are set whenever the record has
            ' a long text. LangtextNr takes the bare article or manufacturer number, and
            ' DbSchreibenLt stores the text under catalog text + "T" + the same number. In the
            ' "no" mode they are set only if the row's LangtextNr is empty or "0", so an existing
            ' link is kept.
            If _indexLangtext <> -1 And cb_Langtextja.Checked Then
                If Not String.IsNullOrEmpty(artikeldatensatz.Langtext) Then
                    rs.Field("TextKz") = artikeldatensatz.Textkennzeichen
                    If _cbherstellernummer = False Then
                        rs.Field("LangtextNr") = artikeldatensatz.Artikelnummer
                    Else
                        rs.Field("LangtextNr") = artikeldatensatz.Herstellernummer
                    End If
                End If
            ElseIf _indexLangtext <> -1 And cb_Langtextnein.Checked = True Then
                'Langtext nein -> wenn Langtextnr nicht belegt ist, dann übertragen 
                If String.IsNullOrEmpty(rs.Field("LangtextNr")) Or rs.Field("LangtextNr") = "0" Then
                    rs.Field("TextKz") = artikeldatensatz.Textkennzeichen
                    If _cbherstellernummer = False Then
                        rs.Field("LangtextNr") = artikeldatensatz.Artikelnummer
                    Else
                        rs.Field("LangtextNr") = artikeldatensatz.Herstellernummer
                    End If
                End If
            End If
            ' Repeats the "yes" assignment above with the same values. In the "no" mode, if
            ' LangtextNr is still empty at this point, the method returns before Update, so none
            ' of the values set above are saved for this record.
            If _indexLangtext <> -1 And Not String.IsNullOrEmpty(artikeldatensatz.Langtext) And cb_Langtextja.Checked Then
                rs.Field("TextKz") = artikeldatensatz.Textkennzeichen
                If _cbherstellernummer = False Then
                    rs.Field("LangtextNr") = artikeldatensatz.Artikelnummer
                Else
                    rs.Field("LangtextNr") = artikeldatensatz.Herstellernummer
                End If
            ElseIf _indexLangtext <> -1 And cb_Langtextnein.Checked And String.IsNullOrEmpty(rs.Field("LangtextNr")) Then
                Exit Sub
            End If
            If _indexGewicht <> -1 Then
                rs.Field("Gewicht") = artikeldatensatz.Gewicht
            End If
            If _indexIntrastat <> -1 Then
                rs.Field("ZollTarifNr") = artikeldatensatz.Intrastat
            End If
            If _indexKatalogseite <> -1 Then
                rs.Field("Katalogseite") = artikeldatensatz.Katalogseite
                rs.Field("IXKatalogseite") = tb_Katalogauswahl.Text & artikeldatensatz.Katalogseite
            End If
            If _indexZustand <> -1 Then
                rs.Field("ZustandMK") = artikeldatensatz.Zustand
            End If
            If _indexRefkz <> -1 Then
                rs.Field("RevKurzel") = artikeldatensatz.Refkz
            End If
            If _indexRefnr <> -1 Then
                rs.Field("RevNummer") = artikeldatensatz.Refnr
            End If
            If _indexUmrechnungsfaktor <> -1 Then
                rs.Field("KalkUmrFakt") = artikeldatensatz.Umrechnungsfaktor
            End If
            If _indexKalkulEh <> -1 Then
                rs.Field("KalkEinheit") = artikeldatensatz.KalkulEh
            End If
            If _indexAltkz <> -1 Then
                rs.Field("AltNrKurzel") = artikeldatensatz.Altkz
            End If
            If _indexHerstkz <> -1 Then
                rs.Field("HerstKurzel") = artikeldatensatz.Herstkz
            End If
            ' Saves either the new row or the edited row. The Finally below disposes the recordset
            ' on every path, including the early Exit Sub returns.
            rs.Update()
        Finally
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes one ArtSatzB price row. In article mode its key is built the same way as the ArtSatzA
    ''' key. In manufacturer mode it uses the ArtSatzA Schluessel stored during the A pass. Like the
    ''' A pass, manufacturer mode never creates a row: a missing row is skipped without a log entry.
    ''' </summary>
    Private Sub DbSchreibenBTeil(artikeldatensatz As Artikeldatensatz)
        'Datenbank Artsatzb beschreiben
        Using rs As New clsConnRS
            rs.Database = _dbConn

            Dim schluessel As String = tb_Katalogauswahl.Text & artikeldatensatz.Artikelnummer
            Dim schlüsselherst As String = artikeldatensatz.ArtikelnummerZurHerstellernummer

            If _cbherstellernummer = False Then
                rs.SQL("SELECT * FROM ARTSATZB WHERE ArtSatzB.Schluessel = '" & Replace(schluessel, "'", "''") & "'",
                                             "AbfrageARTSATZB")
            Else
                rs.SQL("SELECT * FROM ARTSATZB WHERE ArtSatzB.Schluessel = '" & Replace(schlüsselherst, "'", "''") & "'",
                                             "AbfrageARTSATZB")
            End If
            rs.MoveFirst()
            If _cbherstellernummer = False Then
                ' New rows get cost type, discount, discount group, creator and creation time,
                ' with the demontage time and price set to zero. These defaults are written only
                ' when the row is created.
                If rs.RecordCount = 0 Then
                    'neuen Datensatz anlegen
                    rs.AddNew()
                    rs.Field("Schluessel") = tb_Katalogauswahl.Text & artikeldatensatz.Artikelnummer
                    rs.Field("Kostenart") = artikeldatensatz.Kostenart
                    rs.Field("Rabatt") = artikeldatensatz.Rabatt
                    rs.Field("Rabattgruppe") = artikeldatensatz.Rabattgruppe
                    rs.Field("CreateUser") = clsBnNETInit.BenutzerID
                    rs.Field("CreateDate") = Date.Now
                    rs.Field("DemontZt") = 0
                    rs.Field("VkPreisDemontage") = 0.0
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = True Then
                    'Datensatz editieren
                    rs.Edit()
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = False Then
                    'Datensatz schon vorhanden, deshalb Logfile bearbeitung
                    Logfile("Artikelnummer: " & artikeldatensatz.Artikelnummer)
                    Exit Sub
                End If
            Else
                If rs.RecordCount = 0 Then
                    Exit Sub
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = True Then
                    'Datensatz editieren
                    rs.Edit()
                ElseIf rs.RecordCount <> 0 And cb_aktualisieren.Checked = False Then
                    'Datensatz schon vorhanden, deshalb Logfile bearbeitung
                    Logfile("Herstellernummer: " & artikeldatensatz.Herstellernummer)
                    Exit Sub
                End If
            End If

            If _indexKostenart <> -1 Then
                rs.Field("Kostenart") = artikeldatensatz.Kostenart
            End If
            If _indexLagermerker <> -1 Then
                ' An empty or missing Lagermerker is stored as an empty string rather than left as
                ' Nothing.
                If String.IsNullOrEmpty(artikeldatensatz.Lagermerker) Then
                    rs.Field("LagerMk") = String.Empty
                Else
                    rs.Field("LagerMk") = artikeldatensatz.Lagermerker.ToString()
                End If
            End If
            If _indexNettoPreis <> -1 Then
                rs.Field("NettoPreis") = artikeldatensatz.NettoPreis
            End If
            If _indexBruttoPreis <> -1 Then
                rs.Field("BruttoPreis") = artikeldatensatz.BruttoPreis
            End If
            If _indexMwst <> -1 Then
                rs.Field("Mwst") = artikeldatensatz.Mwst
            End If
            If _indexSonderEk <> -1 Then
                rs.Field("SonderPreis") = artikeldatensatz.SonderEk
            End If
            If _indexVk1 <> -1 Then
                rs.Field("VkPreis1") = artikeldatensatz.Vk1
            End If
            If _indexVk2 <> -1 Then
                rs.Field("VkPreis2") = artikeldatensatz.Vk2
            End If
            If _indexVk3 <> -1 Then
                rs.Field("VkPreis3") = artikeldatensatz.Vk3
            End If
            If _indexRabatt <> -1 Then
                rs.Field("Rabatt") = artikeldatensatz.Rabatt
            End If
            If _indexRabattgruppe <> -1 Then
                rs.Field("Rabattgruppe") = artikeldatensatz.Rabattgruppe
            End If
            If _indexRichtpreis <> -1 Then
                rs.Field("RichtPr") = artikeldatensatz.Richtpreis
            End If
            If _indexZubehoer <> -1 Then
                rs.Field("ZubehorPreis") = artikeldatensatz.Zubehoerpreis
            End If
            If _indexVkZubehoer <> -1 Then
                rs.Field("VkZubehor") = artikeldatensatz.VkZubehoer
            End If
            If _indexPreiseh <> -1 Then
                rs.Field("Preiseinheit") = artikeldatensatz.Preiseh
            End If
            If _indexMontageZt <> -1 Then
                rs.Field("MontageZt") = artikeldatensatz.MontageZt
            End If
            If _indexWerkstattZt <> -1 Then
                rs.Field("WerkstattZt") = artikeldatensatz.WerkstattZt
            End If
            If _indexVkMontage <> -1 Then
                rs.Field("VkPreisMontage") = artikeldatensatz.VkMontage
            End If
            If _indexVkWerkstatt <> -1 Then
                rs.Field("VkPreisWerkstatt") = artikeldatensatz.VkWerkstatt
            End If
            If _indexLadenVk <> -1 Then
                rs.Field("LadenVK") = artikeldatensatz.LadenVk
            End If
            ' These columns are written on every saved row, whether it is new or updated and
            ' whatever the column mapping. An update therefore resets GueltigBrutto, GueltigNetto,
            ' StreckenPr and LoeschMk to zero and marks the edit user and time.
            rs.Field("Preiskennzeichen") = 1
            rs.Field("ZeitKz") = artikeldatensatz.ZeitKz
            rs.Field("AendDatum") = Date.Now
            rs.Field("EditUser") = clsBnNETInit.BenutzerID
            rs.Field("GueltigBrutto") = 0.0
            rs.Field("GueltigNetto") = 0.0
            rs.Field("StreckenPr") = 0.0
            rs.Field("LoeschMk") = 0
            rs.Update()
        End Using
    End Sub

    ''' <summary>
    ''' Writes the long text of one record to LANGTEXT under the key catalog text + "T" + article or
    ''' manufacturer number, for example "AB" + "T" + "4711" = "ABT4711". Each query gets a new GUID
    ''' as its name.
    ''' </summary>
    Private Sub DbSchreibenLt(artikeldatensatz As Artikeldatensatz)
        'Datenbank Langtext beschreiben
        Using rs As New clsConnRS
            rs.Database = _dbConn

            Dim lnr As String
            Dim strSQL As String
            If _cbherstellernummer = False Then
                lnr = tb_Katalogauswahl.Text & "T" & artikeldatensatz.Artikelnummer
            Else
                lnr = tb_Katalogauswahl.Text & "T" & artikeldatensatz.Herstellernummer
            End If


            strSQL = "SELECT * " &
                                            "FROM LANGTEXT " &
                                            "WHERE LANGTEXT.LangtextNr = '" & Replace(lnr, "'", "''") & "'"
            rs.SQL(strSQL, Guid.NewGuid.ToString)
            rs.MoveFirst()

            ' A missing row is added in both modes. In the "no" mode the text is set here. In the
            ' "yes" mode it is set further below. An existing row is edited only in the "yes"
            ' mode. In the "no" mode it is logged as "T" plus the article number, even in
            ' manufacturer mode.
            If rs.RecordCount = 0 Then
                rs.AddNew()
                If Not String.IsNullOrEmpty(artikeldatensatz.Langtext) And cb_Langtextja.Checked = True Then
                    rs.Field("LangtextNr") = lnr
                ElseIf Not String.IsNullOrEmpty(artikeldatensatz.Langtext) And cb_Langtextnein.Checked = True Then
                    rs.Field("LangtextNr") = lnr
                    rs.Field("Langtext") = artikeldatensatz.Langtext
                End If
            ElseIf rs.RecordCount <> 0 And cb_Langtextja.Checked = True Then
                'Datensatz editieren
                rs.Edit()
            ElseIf rs.RecordCount <> 0 And cb_Langtextnein.Checked = True Then
                'Datensatz schon vorhanden, deshalb Logfile bearbeitung
                Logfile("T" & artikeldatensatz.Artikelnummer)
                Exit Sub
            End If

            If _indexLangtext <> -1 And Not String.IsNullOrEmpty(artikeldatensatz.Langtext) And cb_Langtextja.Checked = True Then
                rs.Field("Langtext") = artikeldatensatz.Langtext
            End If
            ' Update is reached only when the long-text column is mapped and the record has a
            ' text. Otherwise the method returns first, so a row added above without a text is not
            ' saved.
            If _indexLangtext <> -1 And String.IsNullOrEmpty(artikeldatensatz.Langtext) Then
                Exit Sub
            End If

            If _indexLangtext = -1 Then
                Exit Sub
            End If

            rs.Update()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the catalog selection dialog, starting from the current catalog shortcut and database
    ''' path. It then writes back both values. The new shortcut becomes the prefix of every key, and
    ''' the new path is the database that DbÖffnen opens on the next import.
    ''' </summary>
    Private Sub tb_Katalogauswahl_Click(sender As Object, e As EventArgs) Handles tb_Katalogauswahl.Click
        Dim itm As New ClsKatverwaltungSrvItem
        itm.Kuerzel = Me.tb_Katalogauswahl.Text
        itm.PfadA = _artikelDbPfadA

        Using kv As New clsKatVerwaltung
            kv.Init(clsBnNETInit.AppPath, clsBnNETInit.LoginInfo, clsBnNETInit.EigeneGrundDaten)
            kv.Katalogauswahl(True, itm)
        End Using

        Me.tb_Katalogauswahl.Text = itm.Kuerzel
        _artikelDbPfadA = itm.PfadA
    End Sub

    ''' <summary>
    ''' Appends one line to a fixed log file in the company log folder and creates the file if
    ''' needed. The file is never truncated here, so entries from earlier imports remain, and
    ''' RunWorkerCompleted checks only whether the file exists.
    ''' </summary>
    Private Sub Logfile(datenzeile As String)
        'Logfile wenn Datensatz in der Datenbank bereits vorhanden ist
        'neues Logfile erzeugen indem der alte Datensatz upgedatet wird
        Dim importLogfilePfad = Path.Combine(clsBnNETRessources.LogPath(clsBnNETInit.FirmenID), "bnArtikelImport_Datei.log")
        Using sw As New StreamWriter(importLogfilePfad, True)
            sw.WriteLine(datenzeile)
        End Using
    End Sub

    ''' <summary>
    ''' Writes to one file per catalog and day. "*" is removed from the catalog shortcut. In the
    ''' date, dots become dashes and only the first ten characters are kept, which requires the
    ''' formatted date to be at least ten characters long. Each line starts with the user ID and the
    ''' current time.
    ''' </summary>
    Private Sub AnzulegendeDatensätze(datenzeile As String)
        'Logfile wenn Datensatz in der Datenbank nicht vorhanden ist
        'neues Logfile erzeugen indem der alte Datensatz un der Datenbank angelegt werden muss
        'Wird nur bei Import mit Herstellernummer gebraucht, da zu jeder Herstellernummer die Artikelnummer gebraucht wird
        Dim dateiname = "bnArtikelImport_NichtVorhandeneDatensätze_" + tb_Katalogauswahl.Text.Replace("*", "") + "_" + Date.Today.ToString.Replace(".", "-").Substring(0, 10) + ".log"
        Dim importLogfilePfad = Path.Combine(clsBnNETRessources.LogPath(clsBnNETInit.FirmenID), dateiname)
        Using sw As New StreamWriter(importLogfilePfad, True)
            sw.WriteLine(clsBnNETInit.BenutzerID & " - " & Date.Now & ": " & datenzeile)
        End Using
    End Sub
#End Region

#Region "Button- Prozeduren"

#End Region

#Region "Background-Worker-Prozeduren"
    ''' <summary>
    ''' Exceptions are stored in e.Result instead of escaping. As a result, RunWorkerCompleted finds
    ''' errors through e.Result and not through e.Error.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            LeseDatenUndFülleObjekt()
            RSerzeugen()
        Catch ex As Exception
            e.Result = ex
        End Try
    End Sub

    ''' <summary>
    ''' Restores the buttons and turns off the progress display. DoEvents lets the form repaint
    ''' before the dialogs below are shown.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        btn_Abbrechen.Visible = False
        btn_Import.Visible = True

        bnStatusProgressText = String.Empty
        bnStatusProgress = clsBnNETForm.enuStatusProgress.Aus
        Application.DoEvents()

        'Log-Ausgabe
        If Not e.Result Is Nothing Then
            Dim ex As Exception = TryCast(e.Result, Exception)
            If Not ex Is Nothing Then
                clsBnNETErrorLog.Init(_init)
                clsBnNETErrorLog.ErrorLog(ex, Me.Text, ex.Message, MessageBoxIcon.Exclamation)
                clsBnNETErrorLog.Dispose()
            End If
        End If

        ' These paths must match the names built in Logfile and AnzulegendeDatensätze. The date
        ' part is computed again here, at completion time.
        Dim importLogfilePfad = Path.Combine(clsBnNETRessources.LogPath(clsBnNETInit.FirmenID), "bnArtikelImport_Datei.log")
        Dim dateiname = "bnArtikelImport_NichtVorhandeneDatensätze_" + tb_Katalogauswahl.Text.Replace("*", "") + "_" + Date.Today.ToString.Replace(".", "-").Substring(0, 10) + ".log"
        Dim herstlogfilePfad = Path.Combine(clsBnNETRessources.LogPath(clsBnNETInit.FirmenID), dateiname)
        ' The general log takes precedence. The not-found log is offered only when the general log
        ' does not exist and manufacturer mode is on. When neither applies, only a completion
        ' message is shown.
        If File.Exists(importLogfilePfad) Then

            If MessageBox.Show(Me, "Einlesevorgang abgeschlossen. " & vbNewLine &
                                     "Wenn in eine Access-Datenbank importiert wurde, muss die Datenbank im Anschluss komprimiert werden!" & vbNewLine &
                 "Wollen Sie die Log-Datei jetzt öffnen?", Me.Text,
                                             MessageBoxButtons.YesNo,
                                             MessageBoxIcon.Information).ToString = "Yes" Then
                Process.Start(importLogfilePfad)
            End If
        ElseIf File.Exists(herstlogfilePfad) AndAlso _cbherstellernummer = True Then

            If MessageBox.Show(Me, "Einlesevorgang abgeschlossen. " & vbNewLine &
                 "Sollen die nicht gefundenen Herstellernummern angezeigt werden?", Me.Text,
                                             MessageBoxButtons.YesNo,
                                             MessageBoxIcon.Information).ToString = "Yes" Then
                Process.Start(herstlogfilePfad)
            End If
        Else
            MessageBox.Show(Me, "Einlesevorgang abgeschlossen" & vbNewLine &
                            "Wenn in eine Access-Datenbank importiert wurde, muss die Datenbank im Anschluss komprimiert werden!", Me.Text,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Information)
        End If

        btn_Schließen.Enabled = True
    End Sub

    ''' <summary>
    ''' Closing the form is refused while the worker runs. Cancelling through bnCancelled stops the
    ''' import at the next record.
    ''' </summary>
    Private Sub bnArtikelImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If BackgroundWorker1.IsBusy = True Then
            'Wenn der Backgroundworker arbeitet, dann kann die Form nicht einfach per Kreuz geschlossen werden
            MsgBox("Brechen Sie den Import ab, bevor Sie die Anwendung verlassen")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The enum is tested as a Boolean, so the block runs whenever bnStatusProgress is nonzero. It
    ''' switches to Running and sets a 0 to 100 range, which matches the percentages from
    ''' RSerzeugen.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        If bnStatusProgress Then
            bnStatusProgress = clsBnNETForm.enuStatusProgress.Running
            bnStatusProgressBarMin = 0
            bnStatusProgressBarValue = 0
            bnStatusProgressBarMax = 100
        End If

        bnStatusProgressBarValue = e.ProgressPercentage
    End Sub
#End Region

#Region "Konfig"
    ''' <summary>
    ''' Suggests a default file name. sfd_Konf_FileOk fires before ShowDialog returns OK, so the
    ''' folder is stored in the registry before the file is written.
    ''' </summary>
    Private Sub btn_Konfiguration_Click(sender As Object, e As EventArgs) Handles btn_Konfiguration.Click
        sfd_Konf.FileName = "bnArtikelKonfiguration.ini"
        If sfd_Konf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            KonfSpeichern(sfd_Konf.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes the second column (index 1) of each grid row as one line. The file has no keys, so
    ''' its meaning depends entirely on the row order of dgv_Artikeldaten.
    ''' </summary>
    Public Sub KonfSpeichern(pfad As String)
        Using sw As New System.IO.StreamWriter(pfad)
            For Each zeile As DataGridViewRow In dgv_Artikeldaten.Rows
                sw.WriteLine(zeile.Cells.Item(1).Value)
            Next
            sw.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Reads the lines back in grid row order, which must match the order used by KonfSpeichern. If
    ''' the file has fewer lines than there are rows, ReadLine returns Nothing and the remaining
    ''' cells are cleared. Extra lines are ignored.
    ''' </summary>
    Public Sub KonfLaden(pfad As String)
        Using sr As New System.IO.StreamReader(pfad)
            Dim value As String
            For Each zeile As DataGridViewRow In dgv_Artikeldaten.Rows
                value = sr.ReadLine()
                zeile.Cells.Item(1).Value = value
            Next
            sr.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Remembers the chosen folder under BnArtikelImport/Defaultpfad before filling the grid from
    ''' the file.
    ''' </summary>
    Private Sub ofd_Konf_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ofd_Konf.FileOk
        'values to registry
        clsBnNETRegistry.ValueToRegistry(Path.GetDirectoryName(ofd_Konf.FileName), "BnArtikelImport", "Defaultpfad")
        'Datagridview befüllen
        KonfLaden(ofd_Konf.FileName)
    End Sub

    Private Sub sfd_Konf_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles sfd_Konf.FileOk
        'values to registry
        clsBnNETRegistry.ValueToRegistry(Path.GetDirectoryName(sfd_Konf.FileName), "BnArtikelImport", "Defaultpfad")
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Shared handler for the base form's buttons. Help opens the article-import help topic.
    ''' Settings shows FrmDefaultwerte modally and disposes it afterwards.
    ''' </summary>
    Private Shared Sub bnArtikelImport_bnButtonClicked(button As clsBnNETForm.enuButton) Handles MyBase.bnButtonClicked
        Select Case button
            Case clsBnNETForm.enuButton.Help
                clsBnNETRessources.AufrufHilfe(clsBnNETRessources.ProgrammteilHilfe.bnnetArtikel, "artikelimport-aus-excel")
            Case clsBnNETForm.enuButton.Settings
                Using frmdef As New FrmDefaultwerte
                    frmdef.ShowDialog()
                End Using
        End Select
    End Sub

    ''' <summary>
    ''' Only sets the flag. RSerzeugen checks it before each record, so the current record is
    ''' finished first.
    ''' </summary>
    Private Sub bnArtikelImport_bnCancelled() Handles MyBase.bnCancelled
        _abbrechen = True
    End Sub
#End Region
End Class
