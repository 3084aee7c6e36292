Imports ALVEDOR.Common.bnNETBasis
Imports ALVEDOR.Basics.bnNETGrdSrv
Imports ALVEDOR.Basics.bnNETDBConnect




Partial Public Class bnArtikelImport
    Inherits ALVEDOR.Basics.Controls.bnNETForm.clsBnNETForm

    ''' <summary>
    ''' Copies the checkbox state into _cbherstellernummer on every toggle, so the field equals
    ''' cb_Herstellernummer.Checked after each change.
    ''' </summary>
    Private Sub cb_Herstellernummer_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Herstellernummer.CheckedChanged
        ' Both branches together amount to assigning Checked directly; True sets the flag, False
        ' clears it.
        If cb_Herstellernummer.Checked = True Then
            _cbherstellernummer = True
        Else
            _cbherstellernummer = False
        End If
    End Sub

   
End Class
