' On load, logs on and ends the application when the logon result is Nothing; otherwise it
' restores the manufacturer-number option, deletes the old import log and reloads the last CSV
' path from the registry. When a path is stored, DateiAufbereiten writes a cleaned copy of that
' file to a temp file held in _datei, and Einlesen then splits that copy's first line into grid
' rows. The two share _datei, so DateiAufbereiten must run first.
Imports ALVEDOR.Basics.bnNETBasis
Imports ALVEDOR.Common.bnNETBasis
Imports System.Text
Imports ALVEDOR.Common.Softwareschutz.bnNETLogOn.V2

Partial Public Class bnArtikelImport
    Inherits ALVEDOR.Basics.Controls.bnNETForm.clsBnNETForm

    Private Sub bnArtikelImport_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Using LogOn As New clsLogOn

            _init = LogOn.LogOn

        End Using

        If _init Is Nothing Then

            Application.Exit()

        Else
            Try
                ' Registry read errors are swallowed, so _cbherstellernummer keeps whatever value
                ' it already had.
                clsBnNETRegistry.ValueFromRegistry(_cbherstellernummer, "BnArtikelImport", "ImportAufBasisHerstellernummer")
            Catch ex As Exception
            End Try

            If _cbherstellernummer = True Then
                cb_Herstellernummer.Checked = True
            Else
                cb_Herstellernummer.Checked = False
            End If

            Dim LogFilePath As String

            LogFilePath = System.IO.Path.Combine(clsBnNETRessources.LogPath(clsBnNETInit.FirmenID, True), "bnArtikelImport_Datei.log")

            If System.IO.File.Exists(LogFilePath) Then

                System.IO.File.Delete(LogFilePath)

            End If

            ' Import stays disabled unless a stored file is prepared and read without error below.
            btn_Import.Enabled = False

            Dim strLetzterPfad As String
            strLetzterPfad = String.Empty
            clsBnNETRegistry.ValueFromRegistry(strLetzterPfad, "BnArtikelImport", "Letzter_Pfad")

            tb_csv.Text = strLetzterPfad


            If strLetzterPfad <> String.Empty Then

                Try

                    DateiAufbereiten()

                    Einlesen()

                    ' Einlesen shows its own errors and clears the path box when it fails.
                    btn_Import.Enabled = tb_csv.Text <> String.Empty

                Catch ex As Exception

                    MsgBox(ex.Message)

                End Try

            End If

            Dim strPfad As String = String.Empty

            clsBnNETRegistry.ValueFromRegistry(strPfad, "BnArtikelImport", "Defaultpfad")

            If Not String.IsNullOrEmpty(strPfad) Then

                If System.IO.Directory.Exists(strPfad) Then

                    ofd_Konf.InitialDirectory = strPfad
                    sfd_Konf.InitialDirectory = strPfad

                End If

            End If

        End If

    End Sub

    Private Sub DateiAufbereiten()

        Dim sb As New StringBuilder

        Using sr As New System.IO.StreamReader(tb_csv.Text, System.Text.Encoding.Default)

            ' The whole text is read at once, so a bare line feed inside a record is still there for
            ' the replacements below.
            sb.Append(sr.ReadToEnd)

        End Using

        ' Each CRLF pair is parked under a placeholder so the next step turns only lone line feeds
        ' into spaces. For example, "a" LF "b" CRLF "c" becomes "a b" CRLF "c". Any "ØØ" already
        ' in the file also ends up as a line break.
        sb.Replace(vbNewLine, "ØØ")
        sb.Replace(vbLf, " ")
        sb.Replace("ØØ", vbNewLine)
        sb.Replace("€", "EUR")


        ' Each call creates a new temp file, and Einlesen reads only this copy.
        _datei = My.Computer.FileSystem.GetTempFileName

        Using sw As New System.IO.StreamWriter(_datei, False, System.Text.Encoding.Default)

            sw.Write(sb.ToString)

            sw.Flush()

        End Using

    End Sub

    Private Sub Einlesen()

        dgv_Artikeldaten.RowCount = 0

        If System.IO.File.Exists(_datei) = False Then

            tb_csv.Text = String.Empty
            Exit Sub

        End If

        Try
            Dim strErsteZeile As String

            Using sr As New System.IO.StreamReader(_datei, System.Text.Encoding.Default)

                ' Only the first line is used. In an empty file ReadLine gives Nothing, so the
                ' Split below throws and lands in the general handler.
                strErsteZeile = sr.ReadLine

            End Using

            Dim lstSpalten As String() = strErsteZeile.Split(";"c)

            ' _zaehler counts semicolons, one less than the field count. For example, "a;b;c"
            ' gives 2 and three grid rows.
            _zaehler = 0

            For Each c As Char In strErsteZeile ' Das ist ein unglaublich netter Kniff aus dem globalcode ;)

                If c = ";" Then _zaehler += 1
            Next

            For Each Spalte As String In lstSpalten

                With dgv_Artikeldaten.Rows(dgv_Artikeldaten.Rows.Add(1))

                    .Cells("colCSV").Value = Spalte


                End With

            Next

        Catch ex As System.IO.FileNotFoundException


        Catch ex As Exception

            ' Clearing the path makes Load leave the import button disabled.
            tb_csv.Text = String.Empty

            MsgBox(ex.Message)

        End Try

    End Sub

End Class
