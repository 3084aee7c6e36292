Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Mono.Data.Sqlite
Imports ALVEDOR.Basics.bnNETBasis
Imports Hauptfenster = bnArtikelImport.bnArtikelImport

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a person would: each test runs on a UI thread of its own, waits while the window
''' works, and the dialogs that the window opens are answered, in order, by a watcher on another thread.
''' </summary>
Friend Class Dialoge
    Implements IDisposable

    Private ReadOnly _antworten As New Queue(Of Action(Of Form))
    Private ReadOnly _gesehen As New HashSet(Of Form)
    Private ReadOnly _meldungen As New List(Of String)
    Private _aktiv As Boolean = True

    Public Sub New(ParamArray antworten As Action(Of Form)())
        For Each antwort In antworten
            _antworten.Enqueue(antwort)
        Next
        Dim beobachter As New Thread(AddressOf Beobachten) With {.IsBackground = True}
        beobachter.Start()
    End Sub

    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public ReadOnly Property Meldungen As List(Of String)
        Get
            SyncLock _meldungen
                Return _meldungen.ToList
            End SyncLock
        End Get
    End Property

    Private Sub Beobachten()
        While _aktiv
            Dim offen As Form() = {}
            Try
                offen = Application.OpenForms.Cast(Of Form).ToArray
            Catch ex As InvalidOperationException
            End Try
            For Each dialog In offen.Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not _gesehen.Contains(f))
                _gesehen.Add(dialog)
                Dim text = TryCast(dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(dialog), String)
                If text IsNot Nothing Then
                    SyncLock _meldungen
                        _meldungen.Add(text)
                    End SyncLock
                End If
                Dim antwort = If(_antworten.Count > 0, _antworten.Dequeue, If(text Is Nothing, Knopf("Cancel"), Knopf("No", "OK")))
                dialog.BeginInvoke(antwort, dialog)
            Next
            Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Clicks the dialog's first button with one of these texts.</summary>
    Public Shared Function Knopf(ParamArray texte As String()) As Action(Of Form)
        Return Sub(dialog) Alle(dialog).OfType(Of Button).Where(Function(b) texte.Contains(b.Text.Replace("&", ""))).
                               OrderBy(Function(b) Array.IndexOf(texte, b.Text.Replace("&", ""))).First.PerformClick()
    End Function

    ''' <summary>Types the path into a file dialog and opens or saves.</summary>
    Public Shared Function Datei(pfad As String) As Action(Of Form)
        Return Sub(dialog)
                   Alle(dialog).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pfad
                   Knopf("Open", "Save")(dialog)
               End Sub
    End Function

    ''' <summary>Chooses the catalogue of this abbreviation in the catalogue dialog.</summary>
    Public Shared Function Katalog(kuerzel As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim liste = Alle(dialog).OfType(Of ListBox).First
                   liste.SelectedIndex = liste.Items.Cast(Of String).ToList.FindIndex(Function(eintrag) eintrag.StartsWith(kuerzel & " "))
                   Knopf("OK")(dialog)
               End Sub
    End Function

    Public Shared Function Alle(steuerelement As Control) As IEnumerable(Of Control)
        Return steuerelement.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Alle(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _aktiv = False
    End Sub
End Class

Friend Module Oberflaeche
    Public ReadOnly Programmordner As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Datenbank As String = Path.Combine(Programmordner, "Test.db")
    Public ReadOnly Ablage As String = Path.Combine(Path.GetTempPath, "bnArtikelImport-Tests")

    Private ReadOnly Auftraege As New BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = UiThreadStarten()

    ''' <summary>Mono's WinForms posts the worker's events to the first thread that made a control: every test runs there.</summary>
    Private Function UiThreadStarten() As Thread
        Dim ui As New Thread(Sub()
                                 For Each auftrag In Auftraege.GetConsumingEnumerable
                                     auftrag()
                                 Next
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Return ui
    End Function

    ''' <summary>Runs a test on the UI thread and hands on what failed there.</summary>
    Public Sub AufUiThread(test As Action)
        Dim fehler As ExceptionDispatchInfo = Nothing
        Using fertig As New ManualResetEventSlim
            Auftraege.Add(Sub()
                              Try
                                  test()
                              Catch ex As Exception
                                  fehler = ExceptionDispatchInfo.Capture(ex)
                              Finally
                                  fertig.Set()
                              End Try
                          End Sub)
            fertig.Wait()
        End Using
        fehler?.Throw()
    End Sub

    ''' <summary>Lets the window work until the condition holds.</summary>
    Public Sub Warten(bedingung As Func(Of Boolean))
        Dim ende = Date.Now.AddSeconds(60)
        While Not bedingung()
            If Date.Now > ende Then Throw New TimeoutException("Das Fenster hat nicht wie erwartet reagiert. Offen: " &
                                                               String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.Text & "/" & f.Visible)))
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Starts the window as the program does, with this CSV file as the last one read.</summary>
    Public Function Starten(Optional csv As String = "", Optional herstellernummer As Boolean = False) As Hauptfenster
        clsBnNETRegistry.ValueToRegistry(csv, "BnArtikelImport", "Letzter_Pfad")
        clsBnNETRegistry.ValueToRegistry(CStr(herstellernummer), "BnArtikelImport", "ImportAufBasisHerstellernummer")
        Dim fenster As New Hauptfenster
        fenster.Show()
        Application.DoEvents()
        Return fenster
    End Function

    ''' <summary>A file of the firm's log folder, which the program keeps under its own folder.</summary>
    Public Function Logdatei(name As String) As String
        Return Path.Combine(Directory.CreateDirectory(Path.Combine(Programmordner, "Log", "1")).FullName, name)
    End Function

    ''' <summary>Writes a CSV file to the test folder.</summary>
    Public Function Csv(name As String, ParamArray zeilen As String()) As String
        Directory.CreateDirectory(Ablage)
        Dim datei = Path.Combine(Ablage, name)
        File.WriteAllText(datei, String.Join(vbCrLf, zeilen) & vbCrLf, System.Text.Encoding.Default)
        Return datei
    End Function

    ''' <summary>A new catalogue database from the schema, listed as catalogue TEST, and no log left.</summary>
    Public Sub NeueDatenbank(ParamArray anweisungen As String())
        File.Delete(Datenbank)
        File.Delete(Path.Combine(Programmordner, "Grunddaten.txt"))
        File.WriteAllText(Path.Combine(Programmordner, "Kataloge.txt"), "TEST;Test.db" & vbCrLf & "ZWEI;Zwei.db" & vbCrLf)
        For Each alt In Directory.GetFiles(Path.GetDirectoryName(Logdatei("")))
            File.Delete(alt)
        Next
        Using verbindung As New SqliteConnection("Data Source=" & Datenbank)
            verbindung.Open()
            For Each anweisung In {File.ReadAllText(Path.Combine(Programmordner, "Artikeldatenbank.sql"))}.Concat(anweisungen)
                Using befehl As New SqliteCommand(anweisung, verbindung)
                    befehl.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>The first value that the query finds in the test database.</summary>
    Public Function Wert(abfrage As String) As Object
        Using verbindung As New SqliteConnection("Data Source=" & Datenbank)
            verbindung.Open()
            Using befehl As New SqliteCommand(abfrage, verbindung)
                Return befehl.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>Chooses a field for each grid row, in the order of the CSV's columns.</summary>
    Public Sub Zuordnen(fenster As Hauptfenster, ParamArray felder As String())
        For zeile = 0 To felder.Length - 1
            fenster.dgv_Artikeldaten.Rows(zeile).Cells(1).Value = felder(zeile)
        Next
    End Sub

    ''' <summary>Ticks the given boxes of the yes/no pairs.</summary>
    Public Sub Ankreuzen(ParamArray kaestchen As CheckBox())
        For Each k In kaestchen
            k.Checked = True
        Next
    End Sub

    ''' <summary>Clicks a text box's button, as on the path and catalogue boxes.</summary>
    Public Sub Klicken(feld As Control)
        feld.Controls.OfType(Of Button).First.PerformClick()
    End Sub

    ''' <summary>Clicks a button of the status strip.</summary>
    Public Sub Statusknopf(fenster As Form, text As String)
        fenster.Controls.OfType(Of StatusStrip).First.Items.OfType(Of ToolStripButton).First(Function(b) b.Text = text).PerformClick()
    End Sub

    ''' <summary>Chooses catalogue TEST, clicks Import and waits for the closing message, which it answers No.</summary>
    Public Function Importieren(fenster As Hauptfenster) As Dialoge
        Using dialoge As New Dialoge(Dialoge.Katalog("TEST"))
            Klicken(fenster.tb_Katalogauswahl)
            fenster.btn_Import.PerformClick()
            Warten(Function() fenster.btn_Import.Visible AndAlso fenster.btn_Schließen.Enabled)
            Return dialoge
        End Using
    End Function
End Module
