Imports System.IO

Partial Public Class bnArtikelImport
    Inherits ALVEDOR.Basics.Controls.bnNETForm.clsBnNETForm

    ''' <summary>
    ''' Liest alle Datensätze ein
    ''' </summary>
    Private Sub LeseDatenUndFülleObjekt()
        ' Reads the import file row by row into Artikeldatensatz objects in _sätze. Each field's
        ' column index comes from the _index fields, where -1 means the column is not mapped.
        ' Unmapped or empty fields get a default. A faulty field either skips the row (logged) or,
        ' when cb_Fehlernein is checked, shows a message and ends the import.
        Dim leistungInfo As String
        ' Holds the unit used for both Mengeneinheit and KalkulEh whenever their column is
        ' unmapped or empty. One setting therefore feeds two fields of every accepted row.
        Dim mengeneinheitInfo As String
        ' Kept as text and converted with CDbl each time a row needs it, rather than once here. A
        ' bad stored value therefore only fails when the first such row is reached.
        Dim rabattInfo As String
        ' Used as the discount group for rows without a usable discount group cell. It stays a
        ' plain string with no conversion.
        Dim rabattgruppeInfo As String
        ' This is the only setting converted to a number right away. Its value is written
        ' unchanged into ZeitKz of every accepted row.
        Dim zeitkennzeichenInfo As Int32

        ' The values under the keys ArtI001 to ArtI005 are read once per import. Each falls back
        ' to a built-in default when the stored text is empty. The results are then used for every
        ' row whose column is unmapped or empty.
        Using gs As New ALVEDOR.Basics.bnNETGrdSrv.clsBnNETGrdSrv(ALVEDOR.Common.bnNETBasis.clsBnNETInit.AppPath, ALVEDOR.Common.bnNETBasis.clsBnNETInit.LoginInfo, ALVEDOR.Common.bnNETBasis.clsBnNETInit.EigeneGrundDaten, "")
            ' Lesen is called once for the empty test and, in the Else branch, a second time to
            ' fetch the value. Each key that holds text is therefore read twice, and all five keys
            ' follow this pattern. Every call asks for enumFeldtyp.Txt, so each setting arrives as
            ' text and is converted only where it is used.
            If gs.Lesen("ArtI001", enumFeldtyp.Txt) = String.Empty Then
                ' The default "90" later goes through CSng for the cost type. Every row whose cost
                ' type column is unmapped or empty then gets 90.
                leistungInfo = "90"
            Else
                ' The stored text is taken as it stands, with no numeric check here. A non-numeric
                ' value only fails once CSng runs on it in the cost type block of the first row
                ' that needs the default.
                leistungInfo = gs.Lesen("ArtI001", enumFeldtyp.Txt)
            End If
            If gs.Lesen("ArtI002", enumFeldtyp.Txt) = String.Empty Then
                ' The default "Stck" has exactly 4 characters, the most a quantity unit read from
                ' the file may have. A stored value taken in the Else branch is used without that
                ' 4-character check.
                mengeneinheitInfo = "Stck"
            Else
                ' Whatever is stored here also becomes the calculation unit default further down.
                mengeneinheitInfo = gs.Lesen("ArtI002", enumFeldtyp.Txt)
            End If
            If gs.Lesen("ArtI003", enumFeldtyp.Txt) = String.Empty Then
                ' The value is turned back into a Double with CDbl for each row, so a stored
                ' value must be numeric text in the current culture. Otherwise CDbl throws on the
                ' first row that needs the default.
                rabattInfo = "0"
            Else
                rabattInfo = gs.Lesen("ArtI003", enumFeldtyp.Txt)
            End If
            If gs.Lesen("ArtI004", enumFeldtyp.Txt) = String.Empty Then
                ' An empty default means rows without a discount group cell get an empty string
                ' rather than Nothing.
                rabattgruppeInfo = String.Empty
            Else
                ' A stored discount group is used without the 4-character limit that applies to
                ' discount groups read from the file.
                rabattgruppeInfo = gs.Lesen("ArtI004", enumFeldtyp.Txt)
            End If
            If gs.Lesen("ArtI005", enumFeldtyp.Txt) = String.Empty Then
                ' The stored value is raised by one before it is applied: stored "0" gives 1 and
                ' stored "3" gives 4. Without a stored value the result is 2. CInt throws on
                ' non-numeric stored text before any row is read.
                zeitkennzeichenInfo = 2
            Else
                ' CInt rounds a fractional value to the nearest even integer before the increment.
                ' Under a German culture, stored "2,5" becomes 2 and then 3, and stored "3,5"
                ' becomes 4 and then 5.
                zeitkennzeichenInfo = CInt(gs.Lesen("ArtI005", enumFeldtyp.Txt)) + 1
            End If
        End Using

        ' A new list is created on every call. When the import stops through Exit Sub, the list
        ' still holds the rows accepted up to that point.
        _sätze = New List(Of Artikeldatensatz)
        ' zeile counts physical lines of the file, header included. Log entries and messages
        ' therefore name the line number a user sees in a text editor.
        Dim zeile = 0
        ' With a header, zeile starts at 1 and is raised to 2 just before the first data line is
        ' handled, which matches that line's position in the file. Without a header the first data
        ' line gets 1.
        If cb_Kopfzeileja.Checked Then zeile += 1
        ' On .NET Framework, Encoding.Default is the system's ANSI code page, so the file is read
        ' in that encoding. Characters stored as multi-byte UTF-8 would arrive as several
        ' characters and count extra toward the length limits below.
        Using sr As New StreamReader(_datei, System.Text.Encoding.Default)
            ' The counter is declared once for the whole file, not per row. Its value carries over
            ' from one row to the next unless it is cleared, which is why every exit path of a row
            ' clears it.
            Dim AnzahlSemikolon = 0   ' Semiolon zur prüfung, ob der Datensatz der richtige ist
            ' The header check runs before the loop, so exactly one line is skipped and is never
            ' counted, parsed or logged.
            If cb_Kopfzeileja.Checked Then
                ' Erste Zeile lesen, um sie auszulassen
                sr.ReadLine()
            End If
            ' EndOfStream is tested before each read. A file that holds only a header line
            ' therefore leaves _sätze as an empty list.
            While Not sr.EndOfStream
                ' Cancellation is checked once per row, before the row is read. Rows already added
                ' to _sätze stay in the list when the method is left.
                If _abbrechen = True Then
                    ' Leaving through Exit Sub inside the Using block still disposes the reader.
                    Exit Sub
                End If
                ' The number is raised before the line is read, so it already matches the line
                ' that is about to be checked and logged.
                zeile += 1
                ' ReadLine drops the line ending, so a trailing CR or LF never becomes part of the
                ' last field of the row.
                Dim datensatz As String = sr.ReadLine()
                ' Counts every semicolon in the raw line, including any that a user meant as text
                ' inside a field. Such a row ends up with one field too many and fails the count
                ' check.
                For Each zeichen In datensatz
                    If zeichen = ";"c Then
                        AnzahlSemikolon += 1
                    End If
                Next
                ' Only rows whose semicolon count equals _zaehler are parsed, so Split yields
                ' exactly _zaehler + 1 fields. For example, with _zaehler 3 the row "A;B;C;D"
                ' gives four fields with indexes 0 to 3. A semicolon inside a field value is not
                ' escaped in any way, so such a row fails this check and is only logged.
                If _zaehler = AnzahlSemikolon Then
                    ' An empty line contains no semicolons, so it can only reach this point when
                    ' _zaehler is 0. It is then skipped without a log entry.
                    If String.IsNullOrEmpty(datensatz) Then
                        ' Continue While skips the counter reset at the end of the loop body. That
                        ' is harmless here because an empty line added no semicolons.
                        Continue While
                    End If
                    ' Each row gets a fresh Artikeldatensatz. When the row is abandoned, the
                    ' half-filled object is simply dropped, so no field of a faulty row reaches
                    ' _sätze.
                    Dim pu_artikel As New Artikeldatensatz
                    Dim datensatzArray As New List(Of String)
                    ' Split keeps empty fields, so "A;;C" yields three entries with an empty
                    ' string in the middle, which the field blocks treat as an empty cell. Reading
                    ' the list with an index at or beyond its Count throws
                    ' ArgumentOutOfRangeException, and the field blocks catch and wrap that.
                    datensatzArray.AddRange(datensatz.Split(";"c))
                    ' Declared inside the loop, so the limit is recalculated for every row before
                    ' the identification check and the later article number block use it.
                    Dim artnrLänge As Integer

                    ' The article number limit is 40 characters when the INI flag
                    ' ArtikelnummerLang is "1", and 15 otherwise. The value is computed per row
                    ' but does not depend on the row.
                    If ALVEDOR.Basics.IniConnect.IniFiles.BnControlIni.Artikelverwaltung.ArtikelnummerLang = "1" Then artnrLänge = 40 Else artnrLänge = 15

                    ' _cbherstellernummer decides which column identifies a row: the article
                    ' number when False, the manufacturer number when True. A row without a value
                    ' in that column is never added to _sätze.
                    If _cbherstellernummer = False Then
                        ' Die Artikelnummer ist vom Benutzer richtig vorgesehen worden.
                        Try
                            ' In this branch the article number column must be mapped. An index of
                            ' -1 makes the list access throw, the Catch below rethrows it
                            ' unwrapped, and the whole import ends. The value is read untrimmed,
                            ' so leading spaces count toward the length limit.
                            Dim artNr = datensatzArray(_indexArtikelnummer)
                            ' With cb_Fehlernein unchecked this branch only logs. Artikelnummer
                            ' stays unset, and the IsNullOrEmpty test after the Try then drops the
                            ' row.
                            If String.IsNullOrEmpty(artNr) Then
                                ' Clears the counter here because this row may be left through
                                ' Continue While further down, which bypasses the reset at the end
                                ' of the loop body. The same reason applies to every
                                ' AnzahlSemikolon = Nothing in the error branches below.
                                AnzahlSemikolon = Nothing
                                ' Logged column numbers are one-based (index + 1), so they match
                                ' what a user counts in the file.
                                Logfile("Zeile " & zeile & ", Spalte " & _indexArtikelnummer + 1 & " (Fehlerhafte Artikelnummer): " & datensatz)
                                ' When cb_Fehlernein is checked, the first faulty row ends the
                                ' import with a message. When it is unchecked, the row is logged
                                ' and not added.
                                If cb_Fehlernein.Checked = True Then
                                    ' MsgBox waits until the user confirms. After that Exit Sub
                                    ' ends the import, and the rows accepted before this line
                                    ' remain in _sätze.
                                    MsgBox("Bei Datensatz " & zeile & " ist keine Artikelnummer vorhanden. Der Import wird abgebrochen.")
                                    Exit Sub
                                End If
                            ElseIf artNr.Length > artnrLänge Then
                                AnzahlSemikolon = Nothing
                                ' The entry names the identifying column with its one-based
                                ' number, followed by the raw line.
                                Logfile("Zeile " & zeile & ", Spalte " & _indexArtikelnummer + 1 & " (Zu lange Artikelnummer): " & datensatz)
                                If cb_Fehlernein.Checked = True Then
                                    ' The message includes the limit in force, 15 or 40, so the
                                    ' user can tell which setting applied.
                                    MsgBox("Bei Datensatz " & zeile & " ist die Artikelnummer länger als " & artnrLänge & ". Der Import wird abgebrochen.")
                                    Exit Sub
                                End If
                            Else
                                ' The semicolon in this list can never match here, because the row
                                ' was already split on semicolons.
                                Dim verboteneZeichen = "$&\+'*%[]|{}~;"
                                ' The row is left on the first forbidden character found, so at
                                ' most one log entry is written per row for this check.
                                For Each vz In verboteneZeichen
                                    ' CStr turns the Char into a one-character string so the
                                    ' string overload of IndexOf can be used. A result of 0 or
                                    ' more means the character occurs anywhere in the number. For
                                    ' example, "AB+1" is rejected for '+', which sits at position
                                    ' 2.
                                    If artNr.IndexOf(CStr(vz), StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                        AnzahlSemikolon = Nothing
                                        Logfile("Zeile " & zeile & ", Spalte " & _indexArtikelnummer + 1 & " (Verbotenes Zeichen in Artikelnummer): " & datensatz)
                                        If cb_Fehlernein.Checked = True Then
                                            ' Unlike the other abort messages, this one names the
                                            ' offending character.
                                            MsgBox("Bei Datensatz " & zeile & " ist die Artikelnummer fehlerhaft. Das Zeichen '" & vz & "' ist nicht erlaubt. Der Import wird abgebrochen.")
                                            Exit Sub
                                        Else
                                            ' Continue While leaves both the For Each over the
                                            ' forbidden characters and the current row in one
                                            ' step. The counter was already cleared a few lines
                                            ' above.
                                            Continue While
                                        End If
                                    End If
                                Next
                                ' LTrim removes leading spaces only. The length check above ran on
                                ' the untrimmed value.
                                pu_artikel.Artikelnummer = LTrim(artNr)
                            End If
                        Catch ex As Exception
                            ' Breaks only when a debugger is attached. A plain Throw rethrows the
                            ' same exception with its stack trace unchanged, so the caller still
                            ' sees the original error.
                            If Debugger.IsAttached Then Debugger.Break()
                            Throw
                        End Try
                        ' Every outcome of the checks above ends here. Example: a cell of three
                        ' spaces passes the empty test, the length test and the character test,
                        ' LTrim turns it into an empty string, and the row is dropped here without
                        ' any log entry.
                        If String.IsNullOrEmpty(pu_artikel.Artikelnummer) Then
                            Continue While
                        End If
                    Else
                        ' Die Felderzuweisung ist falsch, da das Herstellerkirzel aus der Artikelnummer genommen wird.
                        Try
                            ' In this branch the manufacturer number column must be mapped. With
                            ' -1 the list access throws and the Catch below rethrows the error,
                            ' which ends the import.
                            If String.IsNullOrEmpty(datensatzArray(_indexHerstellernummer)) Then
                                AnzahlSemikolon = Nothing
                                ' The entry uses the one-based column number of the manufacturer
                                ' number, followed by the raw line.
                                Logfile("Zeile " & zeile & ", Spalte " & _indexHerstellernummer + 1 & " (Fehlerhafte Herstellernummer): " & datensatz)
                                If cb_Fehlernein.Checked = True Then
                                    MsgBox("Bei Datensatz " & zeile & " ist keine Herstellernummer vorhanden. Der Import wird abgebrochen.")
                                    Exit Sub
                                End If
                            Else
                                If String.IsNullOrEmpty(datensatzArray(_indexHerstellernummer)) Then
                                    Logfile("Zeile " & zeile & ", Spalte " & _indexHerstellernummer + 1 & " (Fehlerhafte Herstellernummer): " & datensatz)
                                    Exit Sub
                                ElseIf datensatzArray(_indexHerstellernummer).Length > 35 AndAlso Not (ALVEDOR.Basics.IniConnect.IniFiles.BnControlIni.Artikelverwaltung.HerstellerNummerLang = "1" And _artikelDbPfadA.ToUpper.StartsWith("SQL")) Then
                                    AnzahlSemikolon = Nothing
                                    Logfile("Zeile " & zeile & ", Spalte " & _indexHerstellernummer + 1 & " (Fehlerhafte Herstellernummer): " & datensatz)
                                    If cb_Fehlernein.Checked = True Then
                                        MsgBox("Bei Datensatz " & zeile & " ist die Herstellernummer fehlerhaft. Der Import wird abgebrochen.")
                                        Exit Sub
                                    End If
                                Else
                                    ' LTrim removes leading spaces only after the length test, so
                                    ' the limit applies to the text as it stands in the file.
                                    pu_artikel.Herstellernummer = LTrim(datensatzArray(_indexHerstellernummer))
                                End If
                            End If
                        Catch ex As Exception
                            If Debugger.IsAttached Then Debugger.Break()
                            Throw
                        End Try
                        ' The manufacturer number is the identifying column in this branch, so a
                        ' row without one is dropped.
                        If String.IsNullOrEmpty(pu_artikel.Herstellernummer) Then
                            ' A manufacturer number made only of spaces passes the checks above,
                            ' becomes empty through LTrim and is dropped here without a log entry.
                            Continue While
                        End If
                    End If
                    ' From here on every field is handled the same way, whichever column
                    ' identifies the row. Each block either assigns a value from the file, takes a
                    ' default, or leaves the row through Continue While or Exit Sub.
                    Try
                        ' A short text longer than 40 characters is cut to 40 rather than
                        ' rejected, so a long short text never causes a skipped row.
                        If _indexKurztext1 = -1 Then
                            ' An unmapped first short text becomes an empty string, not Nothing.
                            pu_artikel.Kurztext1 = String.Empty
                        ElseIf datensatzArray(_indexKurztext1).Length > 40 Then
                            ' Strings.Left keeps the first 40 characters. A 55-character text
                            ' therefore loses its last 15 characters, and no log entry records the
                            ' cut.
                            pu_artikel.Kurztext1 = Strings.Left(datensatzArray(_indexKurztext1), 40)
                        Else
                            pu_artikel.Kurztext1 = datensatzArray(_indexKurztext1)
                        End If
                    Catch ex As Exception
                        ' Every field block wraps unexpected errors in a new exception carrying
                        ' the row number, the field count and the raw line, with the original as
                        ' InnerException. Typical causes are a mapped index beyond the split
                        ' fields or a conversion overflow.
                        Throw New Exception("Zeile " & zeile & ": Kurztext1 ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The second short text follows the same 40-character cut as the first,
                        ' independently of it.
                        If _indexKurztext2 = -1 Then
                            pu_artikel.Kurztext2 = String.Empty
                        ElseIf datensatzArray(_indexKurztext2).Length > 40 Then
                            pu_artikel.Kurztext2 = Strings.Left(datensatzArray(_indexKurztext2), 40)
                        Else
                            pu_artikel.Kurztext2 = datensatzArray(_indexKurztext2)
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Kurztext2 ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' An unmapped or empty cost type falls back to leistungInfo, which is "90"
                        ' unless configured. CSng on that fallback throws when the configured text
                        ' is not numeric.
                        If _indexKostenart = -1 Then
                            ' Only the unmapped case and the empty cell use the configured
                            ' default. A cell of spaces is not empty and goes on to the IsNumeric
                            ' test.
                            pu_artikel.Kostenart = CSng(leistungInfo)
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexKostenart)) Then
                            pu_artikel.Kostenart = CSng(leistungInfo)
                        ElseIf IsNumeric(datensatzArray(_indexKostenart)) = True Then
                            ' IsNumeric and CSng both follow the current culture. The decimal
                            ' separator in the file must therefore match the culture of the
                            ' machine that runs the import.
                            pu_artikel.Kostenart = CSng(datensatzArray(_indexKostenart))
                        Else
                            ' Reached for any text IsNumeric rejects, for example "abc" or "9x".
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexKostenart + 1 & " (Fehlerhafte Kostenart): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Kostenart ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' An unmapped or empty VAT column gives 0.
                        If _indexMwst = -1 Then
                            ' With the VAT column unmapped, every imported article gets 0 as its
                            ' VAT value.
                            pu_artikel.Mwst = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexMwst)) Then
                            pu_artikel.Mwst = 0
                        ElseIf IsNumeric(datensatzArray(_indexMwst)) = True Then
                            ' The value is taken as written, with no range check. "19" gives 19
                            ' and "-5" gives -5.
                            pu_artikel.Mwst = CSng(datensatzArray(_indexMwst))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexMwst + 1 & " (Fehlerhafte Mwst): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Mwst ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' An unmapped or empty quantity unit falls back to mengeneinheitInfo,
                        ' which is "Stck" unless configured. More than 4 characters makes the row
                        ' faulty.
                        If _indexMengeneinheit = -1 Then
                            ' With the unit column unmapped, every row gets the configured unit,
                            ' or "Stck" when none is configured.
                            pu_artikel.Mengeneinheit = mengeneinheitInfo
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexMengeneinheit)) Then
                            pu_artikel.Mengeneinheit = mengeneinheitInfo
                        Else
                            ' Example: "Stück" has 5 characters and is rejected, while "Stck" with
                            ' 4 passes. Length counts characters of the decoded line, not bytes.
                            If datensatzArray(_indexMengeneinheit).Length > 4 Then
                                ' The branches are in reverse order compared with the other
                                ' fields, and the abort path here shows its message without
                                ' writing a log entry first. The skip path logs and continues as
                                ' the other fields do.
                                If cb_Fehlernein.Checked = False Then
                                    AnzahlSemikolon = Nothing
                                    Logfile("Zeile " & zeile & ", Spalte " & _indexMengeneinheit + 1 & " (Fehlerhafte Mengeneinheit): " & datensatz)
                                    Continue While
                                Else
                                    MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                    Exit Sub
                                End If
                            Else
                                ' The unit is stored untrimmed, so " kg" keeps its leading space
                                ' and still passes the limit with 3 characters.
                                pu_artikel.Mengeneinheit = datensatzArray(_indexMengeneinheit)
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Mengeneinheit ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' Prices, sales prices and times default to 0 when the column is unmapped
                        ' or the cell is empty. The same pattern repeats for the Decimal fields
                        ' below.
                        If _indexNettoPreis = -1 Then
                            pu_artikel.NettoPreis = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexNettoPreis)) Then
                            pu_artikel.NettoPreis = 0
                        ElseIf IsNumeric(datensatzArray(_indexNettoPreis)) = True Then
                            ' A number with more digits than Decimal can hold passes IsNumeric but
                            ' makes CDec throw an OverflowException. The Catch below wraps it with
                            ' the row number, so one such cell ends the import even when
                            ' cb_Fehlernein is unchecked.
                            pu_artikel.NettoPreis = CDec(datensatzArray(_indexNettoPreis))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexNettoPreis + 1 & " (Fehlerhafter Nettopreis): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Nettopreis ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' Net and gross price are read independently. Nothing here relates one to
                        ' the other, so a gross price below the net price is accepted.
                        If _indexBruttoPreis = -1 Then
                            pu_artikel.BruttoPreis = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexBruttoPreis)) Then
                            pu_artikel.BruttoPreis = 0
                        ElseIf IsNumeric(datensatzArray(_indexBruttoPreis)) = True Then
                            ' Like the net price, the gross price follows the current culture's
                            ' decimal separator.
                            pu_artikel.BruttoPreis = CDec(datensatzArray(_indexBruttoPreis))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexBruttoPreis + 1 & " (Fehlerhafter Bruttopreis): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Bruttopreis ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The three sales prices are each read on their own. An unmapped Vk1
                        ' column gives 0 for every row, whatever the other two columns hold.
                        If _indexVk1 = -1 Then
                            pu_artikel.Vk1 = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexVk1)) Then
                            pu_artikel.Vk1 = 0
                        ElseIf IsNumeric(datensatzArray(_indexVk1)) = True Then
                            ' CDec keeps the decimal places as written within Decimal's precision,
                            ' so "12,345" under a German culture stays 12.345 and is not rounded
                            ' here.
                            pu_artikel.Vk1 = CDec(datensatzArray(_indexVk1))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexVk1 + 1 & " (Fehlerhafter VK1): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": VK1 ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' Same rules as Vk1: unmapped or empty gives 0, non-numeric text makes the
                        ' row faulty.
                        If _indexVk2 = -1 Then
                            pu_artikel.Vk2 = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexVk2)) Then
                            pu_artikel.Vk2 = 0
                        ElseIf IsNumeric(datensatzArray(_indexVk2)) = True Then
                            pu_artikel.Vk2 = CDec(datensatzArray(_indexVk2))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexVk2 + 1 & " (Fehlerhafter VK2): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": VK2 ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' Same rules as Vk1 and Vk2, with its own column index and log label.
                        If _indexVk3 = -1 Then
                            pu_artikel.Vk3 = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexVk3)) Then
                            pu_artikel.Vk3 = 0
                        ElseIf IsNumeric(datensatzArray(_indexVk3)) = True Then
                            pu_artikel.Vk3 = CDec(datensatzArray(_indexVk3))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexVk3 + 1 & " (Fehlerhafter VK3): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": VK3 ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The special purchase price defaults to 0 like the other prices. A
                        ' negative value passes because only IsNumeric is checked.
                        If _indexSonderEk = -1 Then
                            pu_artikel.SonderEk = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexSonderEk)) Then
                            pu_artikel.SonderEk = 0
                        ElseIf IsNumeric(datensatzArray(_indexSonderEk)) = True Then
                            pu_artikel.SonderEk = CDec(datensatzArray(_indexSonderEk))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexSonderEk + 1 & " (Fehlerhafter Sonder-EK): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Sonder-EK ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The discount is converted to Double. An unmapped or empty cell takes the
                        ' configured rabattInfo, which is "0" unless configured.
                        If _indexRabatt = -1 Then
                            pu_artikel.Rabatt = CDbl(rabattInfo)
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexRabatt)) Then
                            pu_artikel.Rabatt = CDbl(rabattInfo)
                        ElseIf IsNumeric(datensatzArray(_indexRabatt)) = True Then
                            ' No range check applies, so a discount of "150" or "-10" is accepted
                            ' as written. Under a German culture "12,5" gives 12.5.
                            pu_artikel.Rabatt = CDbl(datensatzArray(_indexRabatt))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexRabatt + 1 & " (Fehlerhafter Rabatt): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Rabatt ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The discount group may have at most 4 characters. An unmapped or empty
                        ' cell takes rabattgruppeInfo, which is an empty string unless configured.
                        If _indexRabattgruppe = -1 Then
                            pu_artikel.Rabattgruppe = rabattgruppeInfo
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexRabattgruppe)) Then
                            pu_artikel.Rabattgruppe = rabattgruppeInfo
                        ElseIf datensatzArray(_indexRabattgruppe).Length <= 4 Then
                            ' The group is stored untrimmed. "A1 " counts as 3 characters and
                            ' keeps its trailing space.
                            pu_artikel.Rabattgruppe = datensatzArray(_indexRabattgruppe)
                        Else
                            AnzahlSemikolon = Nothing
                            ' Unlike the other fields, this log entry has no column number. It
                            ' starts with the line number directly, followed by the label and the
                            ' raw line.
                            Logfile(zeile & ": (Fehlerhafte Rabattgruppe) " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Rabattgruppe ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The weight defaults to 0 and is converted with CSng, so very precise
                        ' values lose digits beyond Single precision.
                        If _indexGewicht = -1 Then
                            pu_artikel.Gewicht = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexGewicht)) Then
                            pu_artikel.Gewicht = 0
                        ElseIf IsNumeric(datensatzArray(_indexGewicht)) = True Then
                            pu_artikel.Gewicht = CSng(datensatzArray(_indexGewicht))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexGewicht + 1 & " (Fehlerhaftes Gewicht): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Gewicht ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' An empty cell here is taken as an empty string because its length 0
                        ' passes the limit. "0" is used only when the column is unmapped. The same
                        ' holds for the text fields with a length limit below.
                        If _indexHauptwarengruppe = -1 Then
                            pu_artikel.Hauptwarengruppe = "0"
                        ElseIf datensatzArray(_indexHauptwarengruppe).Length <= 3 Then
                            ' Example: "123" is accepted and "1234" is rejected. The group is
                            ' stored untrimmed and may be non-numeric, because only the length is
                            ' checked.
                            pu_artikel.Hauptwarengruppe = datensatzArray(_indexHauptwarengruppe)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexHauptwarengruppe + 1 & " (Fehlerhafte Hauptwarengruppe): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Hauptwarengruppe ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The product group uses the same scheme with a 10-character limit. Its
                        ' default for an unmapped column is also the text "0".
                        If _indexWarengruppe = -1 Then
                            pu_artikel.Warengruppe = "0"
                        ElseIf datensatzArray(_indexWarengruppe).Length <= 10 Then
                            pu_artikel.Warengruppe = datensatzArray(_indexWarengruppe)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexWarengruppe + 1 & " (Fehlerhafte Warengruppe): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Warengruppe ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The alternative number may have at most 15 characters. An unmapped
                        ' column gives an empty string.
                        If _indexAlternativNr = -1 Then
                            pu_artikel.AlternativNr = String.Empty
                        ElseIf datensatzArray(_indexAlternativNr).Length <= 15 Then
                            pu_artikel.AlternativNr = datensatzArray(_indexAlternativNr)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexAlternativNr + 1 & " (Fehlerhafte AlternativNr): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": AlternativNr ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' In the article number branch this assigns the same trimmed value again,
                        ' because the length already passed above. In the manufacturer number
                        ' branch this is the only check on the article number: an unmapped column
                        ' gives an empty number, and the forbidden-character test does not run.
                        If _indexArtikelnummer = -1 Then
                            pu_artikel.Artikelnummer = String.Empty
                        ElseIf datensatzArray(_indexArtikelnummer).Length <= artnrLänge Then
                            ' The limit is tested on the untrimmed text, and leading spaces are
                            ' removed only afterwards.
                            pu_artikel.Artikelnummer = LTrim(datensatzArray(_indexArtikelnummer))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexArtikelnummer + 1 & " (Fehlerhafte Artikelnummer): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Artikelnummer ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' In the manufacturer number branch this repeats the assignment made
                        ' above. In the article number branch it is the only check on the
                        ' manufacturer number, and an unmapped column gives an empty string.
                        If _indexHerstellernummer = -1 Then
                            pu_artikel.Herstellernummer = String.Empty
                        ElseIf datensatzArray(_indexHerstellernummer).Length <= 35 Then
                            ' Up to 35 characters always pass. Leading spaces are removed after
                            ' the length test.
                            pu_artikel.Herstellernummer = LTrim(datensatzArray(_indexHerstellernummer))
                        Else
                            ' A manufacturer number over 35 characters is accepted only when
                            ' HerstellerNummerLang is "1" and the article database path starts
                            ' with "SQL", compared case-insensitively. In that case no upper limit
                            ' is applied here.
                            If ALVEDOR.Basics.IniConnect.IniFiles.BnControlIni.Artikelverwaltung.HerstellerNummerLang = "1" And _artikelDbPfadA.ToUpper.StartsWith("SQL") Then
                                pu_artikel.Herstellernummer = LTrim(datensatzArray(_indexHerstellernummer))
                            Else
                                AnzahlSemikolon = Nothing
                                Logfile("Zeile " & zeile & ", Spalte " & _indexHerstellernummer + 1 & " (Fehlerhafte Herstellernummer): " & datensatz)
                                If cb_Fehlernein.Checked = True Then
                                    MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                    Exit Sub
                                Else
                                    Continue While
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Herstellernummer ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The manufacturer type may have at most 35 characters and, unlike the
                        ' manufacturer number, is stored untrimmed.
                        If _indexHerstellertype = -1 Then
                            pu_artikel.Herstellertype = String.Empty
                        ElseIf datensatzArray(_indexHerstellertype).Length <= 35 Then
                            pu_artikel.Herstellertype = datensatzArray(_indexHerstellertype)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexHerstellertype + 1 & " (Fehlerhafte Herstellertype): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Herstellertype ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' Only the length of the EAN number is checked, at most 18 characters.
                        ' Letters or spaces in it are accepted.
                        If _indexEanNr = -1 Then
                            pu_artikel.EanNr = String.Empty
                        ElseIf datensatzArray(_indexEanNr).Length <= 18 Then
                            pu_artikel.EanNr = datensatzArray(_indexEanNr)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexEanNr + 1 & " (Fehlerhafte EANNr): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": EANNr ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The link number may have at most 12 characters. An unmapped column gives
                        ' an empty string.
                        If _indexAnbindNr = -1 Then
                            pu_artikel.AnbindNr = String.Empty
                        ElseIf datensatzArray(_indexAnbindNr).Length <= 12 Then
                            pu_artikel.AnbindNr = datensatzArray(_indexAnbindNr)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexAnbindNr + 1 & " (Fehlerhafte AnbindNr): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": AnbindNr ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The minimum packaging quantity defaults to 0 and is converted with CSng.
                        ' Fractional quantities such as "2,5" under a German culture are kept as
                        ' 2.5.
                        If _indexMindestverpackungsmenge = -1 Then
                            pu_artikel.Mindestverpackungsmenge = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexMindestverpackungsmenge)) Then
                            pu_artikel.Mindestverpackungsmenge = 0
                        ElseIf IsNumeric(datensatzArray(_indexMindestverpackungsmenge)) = True Then
                            pu_artikel.Mindestverpackungsmenge = CSng(datensatzArray(_indexMindestverpackungsmenge))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexMindestverpackungsmenge + 1 & " (Fehlerhafte Mindestverpackungsmenge): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Mindestverpackungsmenge ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' Textkennzeichen is 0 without a long text. With a long text it is 40 when
                        ' cbLangtextAdditivJa is checked and 30 otherwise.
                        If _indexLangtext = -1 Then
                            pu_artikel.Textkennzeichen = 0
                        ElseIf _indexLangtext <> -1 And String.IsNullOrEmpty(datensatzArray(_indexLangtext)) Then
                            pu_artikel.Textkennzeichen = 0
                        Else
                            ' The checkbox is read for every row, but it applies to all rows
                            ' alike. Example: a row with long text "Hinweis" gets 40 when it is
                            ' checked and 30 when it is not.
                            If cbLangtextAdditivJa.Checked Then
                                pu_artikel.Textkennzeichen = 40
                            Else
                                pu_artikel.Textkennzeichen = 30
                            End If

                        End If
                    Catch ex As Exception
                        ' This wrapped message starts with the raw line and the long text column
                        ' index, with no row number, unlike the other field blocks.
                        Throw New Exception(datensatz & vbNewLine _
                                          & _indexLangtext & "; Länge Array: " & datensatzArray.Count.ToString, ex)
                    End Try
                    Try
                        ' LangtextNr copies the untrimmed value of the identifying column: the
                        ' article number or the manufacturer number, depending on
                        ' _cbherstellernummer. Langtext is assigned only when the row has a long
                        ' text.
                        If _indexLangtext = -1 Then
                            pu_artikel.LangtextNr = "0"
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexLangtext)) And _indexLangtext <> -1 Then
                            pu_artikel.LangtextNr = "0"
                        ElseIf _indexLangtext <> -1 Then
                            If _cbherstellernummer = False Then
                                ' Example: an article number cell " A1" gives Artikelnummer "A1"
                                ' but LangtextNr " A1", because only the article number was passed
                                ' through LTrim.
                                pu_artikel.LangtextNr = datensatzArray(_indexArtikelnummer)
                            Else
                                pu_artikel.LangtextNr = datensatzArray(_indexHerstellernummer)
                            End If
                            ' The long text is taken whole, with no length limit and no trimming.
                            ' It also cannot contain a semicolon, because the line was split on
                            ' them.
                            pu_artikel.Langtext = datensatzArray(_indexLangtext)
                        End If
                    Catch ex As Exception
                        Throw New Exception("zeile " & zeile & ": Langtext ist fehlerhaft." & vbNewLine _
                                          & "länge array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    ' Only values numerically equal to 0, 1 or 2 are accepted. Under a German
                    ' culture "1,0" passes and CInt gives 1, while "1,5" or "3" makes the row
                    ' faulty.
                    Try
                        ' The stock marker defaults to 0 for an unmapped column or an empty cell.
                        If _indexLagermerker = -1 Then
                            pu_artikel.Lagermerker = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexLagermerker)) Then
                            pu_artikel.Lagermerker = 0
                        ElseIf IsNumeric(datensatzArray(_indexLagermerker)) = True _
                           AndAlso (CDbl(datensatzArray(_indexLagermerker)) = 0 Or CDbl(datensatzArray(_indexLagermerker)) = 1 Or CDbl(datensatzArray(_indexLagermerker)) = 2) Then
                            ' The value is already known to equal 0, 1 or 2, so CInt cannot round
                            ' here. "2,0" under a German culture gives exactly 2.
                            pu_artikel.Lagermerker = CInt(datensatzArray(_indexLagermerker))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexLagermerker + 1 & " (Fehlerhafter Lagermerker): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Lagermerker ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The Intrastat number may have at most 11 characters. Its content is not
                        ' checked for digits.
                        If _indexIntrastat = -1 Then
                            pu_artikel.Intrastat = String.Empty
                        ElseIf datensatzArray(_indexIntrastat).Length <= 11 Then
                            pu_artikel.Intrastat = datensatzArray(_indexIntrastat)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexIntrastat + 1 & " (Fehlerhafte Intrastatnummer): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Intrastatnummer ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The recommended price defaults to 0. Like the other prices, it uses CDec
                        ' and the current culture's separator.
                        If _indexRichtpreis = -1 Then
                            pu_artikel.Richtpreis = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexRichtpreis)) Then
                            pu_artikel.Richtpreis = 0
                        ElseIf IsNumeric(datensatzArray(_indexRichtpreis)) = True Then
                            pu_artikel.Richtpreis = CDec(datensatzArray(_indexRichtpreis))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexRichtpreis + 1 & " (Fehlerhafter Richtpreis): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Richtpreis ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The index is named for accessories while the field is Zubehoerpreis.
                        ' Defaults and checks match the other prices.
                        If _indexZubehoer = -1 Then
                            pu_artikel.Zubehoerpreis = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexZubehoer)) Then
                            pu_artikel.Zubehoerpreis = 0
                        ElseIf IsNumeric(datensatzArray(_indexZubehoer)) = True Then
                            pu_artikel.Zubehoerpreis = CDec(datensatzArray(_indexZubehoer))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexZubehoer + 1 & " (Fehlerhafter Zubehörpreis): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Zubehörpreis ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The accessory sales price follows the same pattern, with its own column
                        ' index and log label.
                        If _indexVkZubehoer = -1 Then
                            pu_artikel.VkZubehoer = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexVkZubehoer)) Then
                            pu_artikel.VkZubehoer = 0
                        ElseIf IsNumeric(datensatzArray(_indexVkZubehoer)) = True Then
                            pu_artikel.VkZubehoer = CDec(datensatzArray(_indexVkZubehoer))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexVkZubehoer + 1 & " (Fehlerhafter VK-Zubehör): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": VK-Zubehör ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The price unit defaults to 1, not 0, when the column is unmapped or the
                        ' cell is empty.
                        If _indexPreiseh = -1 Then
                            pu_artikel.Preiseh = 1
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexPreiseh)) Then
                            pu_artikel.Preiseh = 1
                        ElseIf IsNumeric(datensatzArray(_indexPreiseh)) = True Then
                            ' No range check applies. Any numeric value, including 0 or a negative
                            ' one, is taken as the price unit.
                            pu_artikel.Preiseh = CSng(datensatzArray(_indexPreiseh))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexPreiseh + 1 & " (Fehlerhafte Preiseinheit): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Preiseinheit ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The assembly time defaults to 0 and is stored as Decimal, like the
                        ' prices.
                        If _indexMontageZt = -1 Then
                            pu_artikel.MontageZt = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexMontageZt)) Then
                            pu_artikel.MontageZt = 0
                        ElseIf IsNumeric(datensatzArray(_indexMontageZt)) = True Then
                            pu_artikel.MontageZt = CDec(datensatzArray(_indexMontageZt))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexMontageZt + 1 & " (Fehlerhafte Montagezeit): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Montagezeit ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The workshop time uses the same rules as the assembly time, with its own
                        ' column index.
                        If _indexWerkstattZt = -1 Then
                            pu_artikel.WerkstattZt = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexWerkstattZt)) Then
                            pu_artikel.WerkstattZt = 0
                        ElseIf IsNumeric(datensatzArray(_indexWerkstattZt)) = True Then
                            pu_artikel.WerkstattZt = CDec(datensatzArray(_indexWerkstattZt))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexWerkstattZt + 1 & " (Fehlerhafte Werkstattzeit): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Werkstattzeit ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The assembly sales price defaults to 0. Non-numeric text makes the row
                        ' faulty.
                        If _indexVkMontage = -1 Then
                            pu_artikel.VkMontage = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexVkMontage)) Then
                            pu_artikel.VkMontage = 0
                        ElseIf IsNumeric(datensatzArray(_indexVkMontage)) = True Then
                            pu_artikel.VkMontage = CDec(datensatzArray(_indexVkMontage))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexVkMontage + 1 & " (Fehlerhafter VK-Montage): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": VK Montage ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The workshop sales price follows the same pattern as the assembly sales
                        ' price.
                        If _indexVkWerkstatt = -1 Then
                            pu_artikel.VkWerkstatt = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexVkWerkstatt)) Then
                            pu_artikel.VkWerkstatt = 0
                        ElseIf IsNumeric(datensatzArray(_indexVkWerkstatt)) = True Then
                            pu_artikel.VkWerkstatt = CDec(datensatzArray(_indexVkWerkstatt))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexVkWerkstatt + 1 & " (Fehlerhafter VK-Werkstatt): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": VK Werkstatt ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The shop sales price defaults to 0 and is converted with CDec.
                        If _indexLadenVk = -1 Then
                            pu_artikel.LadenVk = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexLadenVk)) Then
                            pu_artikel.LadenVk = 0
                        ElseIf IsNumeric(datensatzArray(_indexLadenVk)) = True Then
                            pu_artikel.LadenVk = CDec(datensatzArray(_indexLadenVk))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexLadenVk + 1 & " (Fehlerhafter Laden-VK): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Laden VK ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The match code may have at most 15 characters and is stored untrimmed.
                        If _indexMatchcode = -1 Then
                            pu_artikel.Matchcode = String.Empty
                        ElseIf datensatzArray(_indexMatchcode).Length <= 15 Then
                            pu_artikel.Matchcode = datensatzArray(_indexMatchcode)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexMatchcode + 1 & " (Fehlerhafter Matchcode): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Matchcode ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The catalog page is kept as text of at most 8 characters. "12a" is
                        ' therefore accepted, since its content is not checked.
                        If _indexKatalogseite = -1 Then
                            pu_artikel.Katalogseite = String.Empty
                        ElseIf datensatzArray(_indexKatalogseite).Length <= 8 Then
                            pu_artikel.Katalogseite = datensatzArray(_indexKatalogseite)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexKatalogseite + 1 & " (Fehlerhafte Katalogseite): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Katalogseite ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The state accepts the same values as the stock marker: only 0, 1 or 2.
                        If _indexZustand = -1 Then
                            pu_artikel.Zustand = 0
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexZustand)) Then
                            pu_artikel.Zustand = 0
                        ElseIf IsNumeric(datensatzArray(_indexZustand)) = True _
                           AndAlso (CDbl(datensatzArray(_indexZustand)) = 0 Or CDbl(datensatzArray(_indexZustand)) = 1 Or CDbl(datensatzArray(_indexZustand)) = 2) Then
                            pu_artikel.Zustand = CInt(datensatzArray(_indexZustand))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexZustand + 1 & " (Fehlerhafter Zustand): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Zustand ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The reference number may have at most 21 characters. An unmapped column
                        ' gives an empty string.
                        If _indexRefnr = -1 Then
                            pu_artikel.Refnr = String.Empty
                        ElseIf datensatzArray(_indexRefnr).Length <= 21 Then
                            pu_artikel.Refnr = datensatzArray(_indexRefnr)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexRefnr + 1 & " (Fehlerhafte Referenznummer): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Referenznummer ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The reference code may have at most 4 characters, the same limit as the
                        ' discount group and the units.
                        If _indexRefkz = -1 Then
                            pu_artikel.Refkz = String.Empty
                        ElseIf datensatzArray(_indexRefkz).Length <= 4 Then
                            pu_artikel.Refkz = datensatzArray(_indexRefkz)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexRefkz + 1 & " (Fehlerhaftes Referenzkürzel): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Referenzkürzel ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The conversion factor defaults to 1, not 0, when the column is unmapped
                        ' or the cell is empty.
                        If _indexUmrechnungsfaktor = -1 Then
                            pu_artikel.Umrechnungsfaktor = 1
                        ElseIf String.IsNullOrEmpty(datensatzArray(_indexUmrechnungsfaktor)) Then
                            pu_artikel.Umrechnungsfaktor = 1
                        ElseIf IsNumeric(datensatzArray(_indexUmrechnungsfaktor)) = True Then
                            ' No range check applies. "0,5" under a German culture gives 0.5, and
                            ' 0 itself is accepted.
                            pu_artikel.Umrechnungsfaktor = CDec(datensatzArray(_indexUmrechnungsfaktor))
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexUmrechnungsfaktor + 1 & " (Fehlerhafter Umrechnungsfaktor): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Umrechnungsfaktor ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The calculation unit falls back to mengeneinheitInfo. Unlike the other
                        ' fields, a cell holding only whitespace also counts as empty here.
                        If _indexKalkulEh = -1 Then
                            pu_artikel.KalkulEh = mengeneinheitInfo
                        ElseIf String.IsNullOrWhiteSpace(datensatzArray(_indexKalkulEh)) Then
                            pu_artikel.KalkulEh = mengeneinheitInfo
                        Else
                            ' The limit of 4 characters matches the quantity unit block. A
                            ' non-blank value such as " kg " is stored with its spaces.
                            If datensatzArray(_indexKalkulEh).Length > 4 Then
                                AnzahlSemikolon = Nothing
                                Logfile("Zeile " & zeile & ", Spalte " & _indexKalkulEh + 1 & " (Fehlerhafte kalkulierte Einheit): " & datensatz)
                                If cb_Fehlernein.Checked = True Then
                                    MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                    Exit Sub
                                Else
                                    Continue While
                                End If
                            Else
                                pu_artikel.KalkulEh = datensatzArray(_indexKalkulEh)
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": kalkulierte Einheit ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The alternative and manufacturer creator codes may each have at most 13
                        ' characters.
                        If _indexAltkz = -1 Then
                            pu_artikel.Altkz = String.Empty
                        ElseIf datensatzArray(_indexAltkz).Length <= 13 Then
                            pu_artikel.Altkz = datensatzArray(_indexAltkz)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexAltkz + 1 & " (Fehlerhaftes Alternativ-Erstellerkürzel): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Alternativ-Erstellerkürzel ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    Try
                        ' The manufacturer creator code follows the same 13-character rule as the
                        ' alternative creator code just above.
                        If _indexHerstkz = -1 Then
                            pu_artikel.Herstkz = String.Empty
                        ElseIf datensatzArray(_indexHerstkz).Length <= 13 Then
                            pu_artikel.Herstkz = datensatzArray(_indexHerstkz)
                        Else
                            AnzahlSemikolon = Nothing
                            Logfile("Zeile " & zeile & ", Spalte " & _indexHerstkz + 1 & " (Fehlerhaftes Hersteller-Erstellerkürzel): " & datensatz)
                            If cb_Fehlernein.Checked = True Then
                                MsgBox("Datensatz " & zeile & " ist fehlerhaft. Der Import wird abgebrochen.")
                                Exit Sub
                            Else
                                Continue While
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Zeile " & zeile & ": Hersteller-Erstellerkürzel ist fehlerhaft." & vbNewLine _
                                          & "Länge Array: " & datensatzArray.Count.ToString & vbNewLine _
                                          & datensatz, ex)
                    End Try
                    ' Every row gets the same ZeitKz, taken from ArtI005. The file has no column
                    ' for it.
                    pu_artikel.ZeitKz = zeitkennzeichenInfo
                    ' A row reaches this point only when every mapped field passed its check.
                    ' Faulty rows leave earlier through Continue While or Exit Sub.
                    _sätze.Add(pu_artikel)
                Else
                    ' A wrong field count is only logged and never aborts the import, whatever
                    ' cb_Fehlernein says. The row is not added.
                    Logfile(zeile & ": Falsche Anzahl Semikolon (erwartete Anzahl: " & _zaehler & "): " & datensatz)
                End If
                ' Resets the per-line semicolon counter once a row has been fully handled. Every
                ' branch that leaves a row early with Continue While skips this line. That is why
                ' those branches set AnzahlSemikolon to Nothing (0 for an Integer) themselves
                ' before continuing. Otherwise the next row's semicolons would be added onto this
                ' row's count, and the next row would fail the field-count check.
                AnzahlSemikolon = Nothing
            End While
        End Using
    End Sub

End Class
