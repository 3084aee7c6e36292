' Stand-ins for the ERP framework's stored firm defaults (clsBnNETGrdSrv), its database connector
' (DBConnect) and its BnControl.ini reader (IniFiles). The defaults are kept in Grunddaten.txt under AppPath,
' one "key=value" line each.
Namespace ALVEDOR.Basics.bnNETGrdSrv
    Public Enum enumFeldtyp
        enuString
        Txt
    End Enum

    Public Class clsBnNETGrdSrv
        Implements IDisposable

        Private ReadOnly _datei As String
        Private ReadOnly _werte As New Dictionary(Of String, String)
        Private ReadOnly _loginInfo As Object
        Private ReadOnly _eigeneGrundDaten As Object

        Public Sub New(appPath As String, loginInfo As Object, eigeneGrundDaten As Object, mandant As String)
            _loginInfo = loginInfo
            _eigeneGrundDaten = eigeneGrundDaten
            _datei = Path.Combine(appPath, "Grunddaten.txt")
            If File.Exists(_datei) Then
                For Each zeile In File.ReadAllLines(_datei)
                    Dim teile = zeile.Split(New Char() {"="c}, 2)
                    If teile.Length = 2 Then _werte(teile(0)) = teile(1)
                Next
            End If
        End Sub

        ''' <summary>The stored text, or "" for an unknown key.</summary>
        Public Function Lesen(schluessel As String, feldtyp As enumFeldtyp) As String
            Dim wert As String = Nothing
            If _werte.TryGetValue(schluessel, wert) Then Return wert
            Return String.Empty
        End Function

        Public Sub Schreiben(schluessel As String, feldtyp As enumFeldtyp, wert As String)
            _werte(schluessel) = wert
            File.WriteAllLines(_datei, _werte.Select(Function(paar) paar.Key & "=" & paar.Value))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace

Namespace ALVEDOR.Basics.bnNETDBConnect
    Public Class DBConnect
        Implements IDisposable

        Private _appPath As String
        Private _loginInfo As Object
        Private _eigeneGrundDaten As Object

        Public Sub Init(appPath As String, loginInfo As Object, eigeneGrundDaten As Object)
            _appPath = appPath
            _loginInfo = loginInfo
            _eigeneGrundDaten = eigeneGrundDaten
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace

Namespace ALVEDOR.Basics.IniConnect
    Public Class IniFiles
        Public Class BnControlIni
            Public Class Artikelverwaltung
                Public Shared ReadOnly Property ArtikelnummerLang As String
                    Get
                        Return Wert("Artikelverwaltung", "ArtikelnummerLang")
                    End Get
                End Property

                Public Shared ReadOnly Property HerstellerNummerLang As String
                    Get
                        Return Wert("Artikelverwaltung", "HerstellerNummerLang")
                    End Get
                End Property
            End Class

            ''' <summary>The key's value in the section of BnControl.ini under AppPath, "" where either is missing.</summary>
            Private Shared Function Wert(abschnitt As String, schluessel As String) As String
                Dim datei = Path.Combine(ALVEDOR.Common.bnNETBasis.clsBnNETInit.AppPath, "BnControl.ini")
                If Not File.Exists(datei) Then Return String.Empty
                Dim imAbschnitt = False
                For Each zeile In File.ReadAllLines(datei).Select(Function(z) z.Trim)
                    If zeile.StartsWith("[") Then
                        imAbschnitt = String.Equals(zeile, "[" & abschnitt & "]", StringComparison.OrdinalIgnoreCase)
                    ElseIf imAbschnitt AndAlso zeile.Contains("=") AndAlso
                           String.Equals(zeile.Split("="c)(0).Trim, schluessel, StringComparison.OrdinalIgnoreCase) Then
                        Return zeile.Substring(zeile.IndexOf("="c) + 1).Trim
                    End If
                Next
                Return String.Empty
            End Function
        End Class
    End Class
End Namespace
