' Stand-in for the ERP framework's session and sign-in (clsBnNETInit, clsLogOn): a sign-in service is not
' rebuilt here. The sign-in takes the user that the machine reports; it makes no key and checks no licence.
Namespace ALVEDOR.Common.bnNETBasis
    Public Class clsBnNETInit
        Public Shared Property AppPath As String
        Public Shared Property LoginInfo As Object
        Public Shared Property EigeneGrundDaten As Object
        Public Shared Property FirmenID As Integer
        Public Shared Property BenutzerID As String
    End Class
End Namespace

Namespace ALVEDOR.Common.Softwareschutz.bnNETLogOn.V2
    Public Class clsLogOn
        Implements IDisposable

        ''' <summary>Fills the session and returns it, or Nothing when the machine reports no user.</summary>
        Public Function LogOn() As ALVEDOR.Common.bnNETBasis.clsBnNETInit
            If String.IsNullOrEmpty(Environment.UserName) Then Return Nothing
            ALVEDOR.Common.bnNETBasis.clsBnNETInit.AppPath = AppDomain.CurrentDomain.BaseDirectory
            ALVEDOR.Common.bnNETBasis.clsBnNETInit.BenutzerID = Environment.UserName
            ALVEDOR.Common.bnNETBasis.clsBnNETInit.FirmenID = 1
            Return New ALVEDOR.Common.bnNETBasis.clsBnNETInit
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
