' Edits five stored article defaults, kept under the keys ArtI001 to ArtI005, through
' clsBnNETGrdSrv. The Load handler reads each key and fills its control, putting in a fixed
' fallback when the stored value is empty. The save button writes all five controls back under the
' same keys and then closes the form. KeyPress handlers limit what can be typed into three of the
' text boxes.
Imports ALVEDOR.Basics.bnNETGrdSrv
Imports ALVEDOR.Common.bnNETBasis
Imports ALVEDOR.Basics.bnNETDBConnect
Public Class FrmDefaultwerte
    Private Sub btn_KonfSchließen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_KonfSchließen.Click
        Me.Close()
    End Sub
    Private Sub btn_KonfSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_KonfSpeichern.Click
        WerteSpeichern()
    End Sub
    ''' <summary>
    ''' Each value is written as a string. After the Try block the form closes whether or not the
    ''' writes succeeded, so an error is shown only in the message box.
    ''' </summary>
    Private Sub WerteSpeichern()
        Try
            Using bnNETGrdSrv As New clsBnNETGrdSrv(clsBnNETInit.AppPath, _
                                                      clsBnNETInit.LoginInfo, _
                                                      clsBnNETInit.EigeneGrundDaten, _
                                                      "")
                bnNETGrdSrv.Schreiben("ArtI001", enumFeldtyp.enuString, Me.tb_Kostenart.Text)
                bnNETGrdSrv.Schreiben("ArtI002", enumFeldtyp.enuString, Me.tb_Mengeneinheit.Text)
                bnNETGrdSrv.Schreiben("ArtI003", enumFeldtyp.enuString, Me.tb_Rabatt.Text)
                bnNETGrdSrv.Schreiben("ArtI004", enumFeldtyp.enuString, Me.tb_Rabattgruppe.Text)
                ' The combo box's position is stored, not its text. With nothing selected,
                ' SelectedIndex is -1, so "-1" is stored, and Load turns that back into -1 with
                ' CInt.
                bnNETGrdSrv.Schreiben("ArtI005", enumFeldtyp.enuString, CStr(Me.cboArbeitszeitMerker.SelectedIndex))
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private Sub tb_Kostenart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_Kostenart.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        ' Only digits (48 to 57), backspace (8) and space (32) get through. For example, "a" is
        ' 97, which is outside 48 to 57 and is neither 8 nor 32, so the key is suppressed.
        If (((KeyAscii < 48 OrElse KeyAscii > 57) AndAlso KeyAscii <> 8) AndAlso KeyAscii <> 32) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tb_Rabatt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_Rabatt.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        ' Same filter as Kostenart, and the decimal comma (44) gets through as well.
        If (((KeyAscii < 48 OrElse KeyAscii > 57) AndAlso KeyAscii <> 8) AndAlso KeyAscii <> 32 AndAlso KeyAscii <> 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tb_Mengeneinheit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_Mengeneinheit.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        ' This is the opposite of the Kostenart filter: digits and space are blocked and every
        ' other key is allowed. For example, "5" (53) is suppressed, while "S" (83) gets through.
        If Not (KeyAscii < 48 OrElse KeyAscii > 57) OrElse KeyAscii = 32 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An exception on any read stops the remaining assignments. Fields filled before it keep their
    ''' loaded values, and fields after it keep their designer values.
    ''' </summary>
    Private Sub FrmDefaultwerte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.MinimizeBox = False
            Using bnNETGrdSrv As New clsBnNETGrdSrv(clsBnNETInit.AppPath, _
                                                    clsBnNETInit.LoginInfo, _
                                                    clsBnNETInit.EigeneGrundDaten, _
                                                    "")
                ' DBConnect is set up with the same three values as bnNETGrdSrv and is disposed
                ' before any value is read.
                Using DBConnect As New DBConnect
                    DBConnect.Init(clsBnNETInit.AppPath, _
                                   clsBnNETInit.LoginInfo, _
                                   clsBnNETInit.EigeneGrundDaten)
                End Using

                'Kostenart
                If bnNETGrdSrv.Lesen("ArtI001", enumFeldtyp.enuString) = String.Empty Then
                    ' In Visual Basic, a Nothing string compared with String.Empty is equal, so a
                    ' missing key and an empty key both get this default.
                    Me.tb_Kostenart.Text = "90"
                Else
                    Me.tb_Kostenart.Text = bnNETGrdSrv.Lesen("ArtI001", enumFeldtyp.enuString)
                End If

                'Mengeneinheit
                If bnNETGrdSrv.Lesen("ArtI002", enumFeldtyp.enuString) = String.Empty Then
                    Me.tb_Mengeneinheit.Text = "Stck"
                Else
                    Me.tb_Mengeneinheit.Text = bnNETGrdSrv.Lesen("ArtI002", enumFeldtyp.enuString)
                End If

                'Rabatt
                If bnNETGrdSrv.Lesen("ArtI003", enumFeldtyp.enuString) = String.Empty Then
                    ' The default is "0", not the designer's "0,00".
                    Me.tb_Rabatt.Text = "0"
                Else
                    Me.tb_Rabatt.Text = bnNETGrdSrv.Lesen("ArtI003", enumFeldtyp.enuString)
                End If

                'Rabattgruppe
                If bnNETGrdSrv.Lesen("ArtI004", enumFeldtyp.enuString) = String.Empty Then
                    Me.tb_Rabattgruppe.Text = String.Empty
                Else
                    Me.tb_Rabattgruppe.Text = bnNETGrdSrv.Lesen("ArtI004", enumFeldtyp.enuString)
                End If

                'Arbeitszeit-Merker
                If bnNETGrdSrv.Lesen("ArtI005", enumFeldtyp.enuString) = String.Empty Then
                    Me.cboArbeitszeitMerker.SelectedIndex = 1
                Else
                    ' A stored value that is not numeric makes CInt throw, and the error goes to
                    ' the Catch below.
                    Me.cboArbeitszeitMerker.SelectedIndex = CInt(bnNETGrdSrv.Lesen("ArtI005", enumFeldtyp.enuString))
                End If

            End Using
        Catch ex As Exception
            ' The error text is only shown and the form stays open, so it can still be saved over.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
