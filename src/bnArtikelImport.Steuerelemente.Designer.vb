Partial Class bnArtikelImport
    Inherits ALVEDOR.Basics.Controls.bnNETForm.clsBnNETForm

    Friend WithEvents btn_Schließen As ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
    Friend WithEvents openfileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbl_Katalogauswahl As System.Windows.Forms.Label
    Friend WithEvents dgv_Artikeldaten As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Import As ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
    Friend WithEvents btn_Abbrechen As ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
    Friend WithEvents lbl_Pfad As System.Windows.Forms.Label
    Friend WithEvents cb_aktualisieren As System.Windows.Forms.CheckBox
    Friend WithEvents cb_überspringen As System.Windows.Forms.CheckBox
    Friend WithEvents cb_Kopfzeileja As System.Windows.Forms.CheckBox
    Friend WithEvents cb_Kopfzeilenein As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Kopfzeile As System.Windows.Forms.Label
    Friend WithEvents lbl_Fehler As System.Windows.Forms.Label
    Friend WithEvents cb_Fehlernein As System.Windows.Forms.CheckBox
    Friend WithEvents cb_Fehlerja As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_vorhandene As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btn_KonfLaden As ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
    Friend WithEvents btn_Konfiguration As ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
    Friend WithEvents ofd_Konf As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfd_Konf As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tb_Katalogauswahl As ALVEDOR.Common.Controls.bnNETControls.bnNETTextWithButton
    Friend WithEvents tb_csv As ALVEDOR.Common.Controls.bnNETControls.bnNETTextWithButton
    Friend WithEvents lbl_Langtext As Label
    Friend WithEvents cb_Langtextja As CheckBox
    Friend WithEvents cb_Langtextnein As CheckBox
    Friend WithEvents colCSV As DataGridViewTextBoxColumn
    Friend WithEvents colALVEDOR As DataGridViewComboBoxColumn
    Friend WithEvents cb_Herstellernummer As CheckBox
    Friend WithEvents cbLangtextAdditivNein As CheckBox
    Friend WithEvents cbLangtextAdditivJa As CheckBox
    Friend WithEvents lblLangtextAdditiv As Label
End Class
