' Stand-ins for the ERP framework's registry, resource and error-log helpers (clsBnNETRegistry,
' clsBnNETRessources, clsBnNETErrorLog). Every file they write lies under clsBnNETInit.AppPath.
Imports Microsoft.Win32
Imports ALVEDOR.Common.bnNETBasis

Namespace ALVEDOR.Basics.bnNETBasis
    Public Class clsBnNETRegistry
        Private Const Schluessel As String = "HKEY_CURRENT_USER\Software\ALVEDOR\"

        ''' <summary>A missing value leaves the caller's value as it was.</summary>
        Public Shared Sub ValueFromRegistry(ByRef value As String, section As String, name As String)
            Dim gelesen = Registry.GetValue(Schluessel & section, name, Nothing)
            If gelesen IsNot Nothing Then value = CStr(gelesen)
        End Sub

        Public Shared Sub ValueFromRegistry(ByRef value As Boolean, section As String, name As String)
            Dim gelesen As String = Nothing
            ValueFromRegistry(gelesen, section, name)
            If gelesen IsNot Nothing Then value = CBool(gelesen)
        End Sub

        Public Shared Sub ValueToRegistry(value As String, section As String, name As String)
            Registry.SetValue(Schluessel & section, name, value)
        End Sub
    End Class

    Public Class clsBnNETRessources
        Public Enum ProgrammteilHilfe
            bnnetArtikel
        End Enum

        ''' <summary>The firm's log folder under AppPath, made when asked.</summary>
        Public Shared Function LogPath(firmenID As Integer, Optional create As Boolean = False) As String
            Dim pfad = Path.Combine(clsBnNETInit.AppPath, "Log", CStr(firmenID))
            If create Then Directory.CreateDirectory(pfad)
            Return pfad
        End Function

        ''' <summary>The maker's online help can't be had here: this says which part and topic were asked.</summary>
        Public Shared Sub AufrufHilfe(programmteil As ProgrammteilHilfe, thema As String)
            MessageBox.Show("Die Online-Hilfe ist hier nicht erreichbar." & vbNewLine &
                            "Programmteil: " & programmteil.ToString & vbNewLine & "Thema: " & thema,
                            "Hilfe", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub
    End Class

    Public Class clsBnNETErrorLog
        Private Shared _init As clsBnNETInit

        Public Shared Sub Init(init As clsBnNETInit)
            _init = init
        End Sub

        ''' <summary>Appends the error to Fehler.log in the log folder and shows the message.</summary>
        Public Shared Sub ErrorLog(ex As Exception, titel As String, meldung As String, icon As MessageBoxIcon)
            File.AppendAllText(Path.Combine(clsBnNETRessources.LogPath(clsBnNETInit.FirmenID, True), "Fehler.log"),
                               Date.Now & " " & titel & ": " & ex.ToString & vbNewLine)
            MessageBox.Show(meldung, titel, MessageBoxButtons.OK, icon)
        End Sub

        Public Shared Sub Dispose()
            _init = Nothing
        End Sub
    End Class
End Namespace
