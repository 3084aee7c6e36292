' Stand-in for the ERP framework's catalogue manager (clsKatVerwaltung, ClsKatverwaltungSrvItem): a plain
' selection dialog over Kataloge.txt under AppPath, one "abbreviation;database path" line per catalogue.
Namespace ALVEDOR.Artikelverwaltung.Katalogverwaltung.Srv
    Public Class ClsKatverwaltungSrvItem
        Public Property Kuerzel As String
        Public Property PfadA As String
    End Class
End Namespace

Namespace ALVEDOR.Artikelverwaltung.Katalogverwaltung.Verwaltung
    Public Class clsKatVerwaltung
        Implements IDisposable

        Private _appPath As String
        Private _loginInfo As Object
        Private _eigeneGrundDaten As Object
        Private _einzelauswahl As Boolean

        Public Sub Init(appPath As String, loginInfo As Object, eigeneGrundDaten As Object)
            _appPath = appPath
            _loginInfo = loginInfo
            _eigeneGrundDaten = eigeneGrundDaten
        End Sub

        ''' <summary>Lists the catalogues with the item's one preselected; OK writes the chosen one into the item.</summary>
        Public Sub Katalogauswahl(einzelauswahl As Boolean, item As Srv.ClsKatverwaltungSrvItem)
            _einzelauswahl = einzelauswahl
            Dim kataloge = File.ReadAllLines(Path.Combine(_appPath, "Kataloge.txt")).
                Select(Function(zeile) zeile.Split(";"c)).Where(Function(teile) teile.Length >= 2).ToList
            Using dialog As New Form With {.Text = "Katalogauswahl", .StartPosition = FormStartPosition.CenterParent,
                                           .MinimizeBox = False, .MaximizeBox = False}
                Dim liste As New ListBox With {.Dock = DockStyle.Fill}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
                Dim abbrechen As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}
                For Each katalog In kataloge
                    liste.Items.Add(katalog(0) & "   " & katalog(1))
                    If katalog(0) = item.Kuerzel Then liste.SelectedIndex = liste.Items.Count - 1
                Next
                dialog.Controls.AddRange(New Control() {liste, ok, abbrechen})
                dialog.AcceptButton = ok
                dialog.CancelButton = abbrechen
                If dialog.ShowDialog() = DialogResult.OK AndAlso liste.SelectedIndex >= 0 Then
                    item.Kuerzel = kataloge(liste.SelectedIndex)(0)
                    item.PfadA = kataloge(liste.SelectedIndex)(1)
                End If
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
