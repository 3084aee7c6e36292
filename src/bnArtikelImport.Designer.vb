Partial Class bnArtikelImport
    Inherits ALVEDOR.Basics.Controls.bnNETForm.clsBnNETForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bnArtikelImport))
        Me.btn_Schließen = New ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton()
        Me.openfileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.lbl_Katalogauswahl = New System.Windows.Forms.Label()
        Me.dgv_Artikeldaten = New System.Windows.Forms.DataGridView()
        Me.colCSV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colALVEDOR = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.btn_Import = New ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton()
        Me.btn_Abbrechen = New ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton()
        Me.lbl_Pfad = New System.Windows.Forms.Label()
        Me.cb_aktualisieren = New System.Windows.Forms.CheckBox()
        Me.cb_überspringen = New System.Windows.Forms.CheckBox()
        Me.cb_Kopfzeileja = New System.Windows.Forms.CheckBox()
        Me.cb_Kopfzeilenein = New System.Windows.Forms.CheckBox()
        Me.lbl_Kopfzeile = New System.Windows.Forms.Label()
        Me.lbl_Fehler = New System.Windows.Forms.Label()
        Me.cb_Fehlernein = New System.Windows.Forms.CheckBox()
        Me.cb_Fehlerja = New System.Windows.Forms.CheckBox()
        Me.lbl_vorhandene = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.btn_KonfLaden = New ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton()
        Me.btn_Konfiguration = New ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton()
        Me.ofd_Konf = New System.Windows.Forms.OpenFileDialog()
        Me.sfd_Konf = New System.Windows.Forms.SaveFileDialog()
        Me.tb_Katalogauswahl = New ALVEDOR.Common.Controls.bnNETControls.bnNETTextWithButton()
        Me.tb_csv = New ALVEDOR.Common.Controls.bnNETControls.bnNETTextWithButton()
        Me.lbl_Langtext = New System.Windows.Forms.Label()
        Me.cb_Langtextja = New System.Windows.Forms.CheckBox()
        Me.cb_Langtextnein = New System.Windows.Forms.CheckBox()
        Me.cb_Herstellernummer = New System.Windows.Forms.CheckBox()
        Me.cbLangtextAdditivNein = New System.Windows.Forms.CheckBox()
        Me.cbLangtextAdditivJa = New System.Windows.Forms.CheckBox()
        Me.lblLangtextAdditiv = New System.Windows.Forms.Label()
        CType(Me.dgv_Artikeldaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Schließen
        '
        Me.btn_Schließen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Schließen.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Schließen.bnAnzahl = Nothing
        Me.btn_Schließen.bnImage = CType(resources.GetObject("btn_Schließen.bnImage"), System.Drawing.Bitmap)
        Me.btn_Schließen.bnImageDisabled = CType(resources.GetObject("btn_Schließen.bnImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Schließen.bnImageDown = CType(resources.GetObject("btn_Schließen.bnImageDown"), System.Drawing.Bitmap)
        Me.btn_Schließen.bnLizenzVorhanden = True
        Me.btn_Schließen.bnLogikVorhanden = True
        Me.btn_Schließen.bnParentButton = Nothing
        Me.btn_Schließen.bnPositionierung = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuPositionierung.Rechts
        Me.btn_Schließen.bnRechtVorhanden = True
        Me.btn_Schließen.bnStandardButton = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuStandardButton.Schließen
        Me.btn_Schließen.CausesValidation = False
        Me.btn_Schließen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btn_Schließen.IsDefault = False
        Me.btn_Schließen.Location = New System.Drawing.Point(644, 261)
        Me.btn_Schließen.MaximumSize = New System.Drawing.Size(113, 29)
        Me.btn_Schließen.MinimumSize = New System.Drawing.Size(113, 29)
        Me.btn_Schließen.Name = "btn_Schließen"
        Me.btn_Schließen.Size = New System.Drawing.Size(113, 29)
        Me.btn_Schließen.TabIndex = 5
        Me.btn_Schließen.Text = "Schließen"
        '
        'openfileDialog
        '
        Me.openfileDialog.DefaultExt = "csv"
        Me.openfileDialog.FileName = "import.csv"
        Me.openfileDialog.Filter = "csv Dateien (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
        Me.openfileDialog.InitialDirectory = "C:\"
        Me.openfileDialog.Title = "Zu importierende Datei auswählen:"
        '
        'lbl_Katalogauswahl
        '
        Me.lbl_Katalogauswahl.Location = New System.Drawing.Point(39, 18)
        Me.lbl_Katalogauswahl.Name = "lbl_Katalogauswahl"
        Me.lbl_Katalogauswahl.Size = New System.Drawing.Size(161, 17)
        Me.lbl_Katalogauswahl.TabIndex = 8
        Me.lbl_Katalogauswahl.Text = "Katalog auswählen"
        Me.lbl_Katalogauswahl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgv_Artikeldaten
        '
        Me.dgv_Artikeldaten.AllowUserToAddRows = False
        Me.dgv_Artikeldaten.AllowUserToDeleteRows = False
        Me.dgv_Artikeldaten.AllowUserToResizeColumns = False
        Me.dgv_Artikeldaten.AllowUserToResizeRows = False
        Me.dgv_Artikeldaten.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgv_Artikeldaten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_Artikeldaten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Artikeldaten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCSV, Me.colALVEDOR})
        Me.dgv_Artikeldaten.GridColor = System.Drawing.SystemColors.Control
        Me.dgv_Artikeldaten.Location = New System.Drawing.Point(35, 72)
        Me.dgv_Artikeldaten.MultiSelect = False
        Me.dgv_Artikeldaten.Name = "dgv_Artikeldaten"
        Me.dgv_Artikeldaten.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv_Artikeldaten.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_Artikeldaten.Size = New System.Drawing.Size(566, 279)
        Me.dgv_Artikeldaten.TabIndex = 9
        '
        'colCSV
        '
        Me.colCSV.Frozen = True
        Me.colCSV.HeaderText = "csv"
        Me.colCSV.Name = "colCSV"
        Me.colCSV.ReadOnly = True
        Me.colCSV.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colCSV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCSV.Width = 248
        '
        'colALVEDOR
        '
        Me.colALVEDOR.HeaderText = "ALVEDOR"
        Me.colALVEDOR.Items.AddRange(New Object() {"", "Artikelnummer", "Kurztext 1", "Kurztext 2", "Langtext", "Kostenart", "Mengeneinheit", "Nettopreis", "Bruttopreis", "Mwst", "VK 1", "VK 2", "VK 3", "Sonder-EK", "Rabatt", "Rabattgruppe", "Gewicht", "Hauptwarengruppe", "Warengruppe", "Matchcode", "Alternativ - Artikelnummer", "Alternativ - Erstellerkürzel", "Herstellernummer", "Herstellertype", "Hersteller - Erstellerkürzel", "EAN - Nummer", "Anbindnummer", "Mindestverpackungsmenge", "Lagermerker", "Intrastatnummer", "Richtpreis", "Preiseinheit", "Montagezeit", "Werkstattzeit", "VK Montage", "VK Werkstatt", "Laden VK", "Zubehörpreis", "VK Zubehör", "Katalogseite", "Zustand", "Referenznummer", "Referenzkürzel", "Umrechnungsfaktor", "kalkulierte Einheit"})
        Me.colALVEDOR.Name = "colALVEDOR"
        Me.colALVEDOR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colALVEDOR.Width = 261
        '
        'btn_Import
        '
        Me.btn_Import.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Import.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Import.bnAnzahl = Nothing
        Me.btn_Import.bnImage = CType(resources.GetObject("btn_Import.bnImage"), System.Drawing.Bitmap)
        Me.btn_Import.bnImageDisabled = CType(resources.GetObject("btn_Import.bnImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Import.bnImageDown = CType(resources.GetObject("btn_Import.bnImageDown"), System.Drawing.Bitmap)
        Me.btn_Import.bnLizenzVorhanden = True
        Me.btn_Import.bnLogikVorhanden = True
        Me.btn_Import.bnParentButton = Me.btn_Schließen
        Me.btn_Import.bnPositionierung = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuPositionierung.Oberhalb
        Me.btn_Import.bnRechtVorhanden = True
        Me.btn_Import.bnStandardButton = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuStandardButton.Importieren
        Me.btn_Import.CausesValidation = False
        Me.btn_Import.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btn_Import.IsDefault = False
        Me.btn_Import.Location = New System.Drawing.Point(644, 195)
        Me.btn_Import.MaximumSize = New System.Drawing.Size(113, 29)
        Me.btn_Import.MinimumSize = New System.Drawing.Size(113, 29)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(113, 29)
        Me.btn_Import.TabIndex = 10
        Me.btn_Import.Text = "&Import"
        '
        'btn_Abbrechen
        '
        Me.btn_Abbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Abbrechen.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Abbrechen.bnAnzahl = Nothing
        Me.btn_Abbrechen.bnImage = CType(resources.GetObject("btn_Abbrechen.bnImage"), System.Drawing.Bitmap)
        Me.btn_Abbrechen.bnImageDisabled = CType(resources.GetObject("btn_Abbrechen.bnImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Abbrechen.bnImageDown = CType(resources.GetObject("btn_Abbrechen.bnImageDown"), System.Drawing.Bitmap)
        Me.btn_Abbrechen.bnLizenzVorhanden = True
        Me.btn_Abbrechen.bnLogikVorhanden = True
        Me.btn_Abbrechen.bnParentButton = Nothing
        Me.btn_Abbrechen.bnRechtVorhanden = True
        Me.btn_Abbrechen.bnStandardButton = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuStandardButton.Abbruch
        Me.btn_Abbrechen.CausesValidation = False
        Me.btn_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btn_Abbrechen.IsDefault = False
        Me.btn_Abbrechen.Location = New System.Drawing.Point(644, 132)
        Me.btn_Abbrechen.MaximumSize = New System.Drawing.Size(113, 29)
        Me.btn_Abbrechen.MinimumSize = New System.Drawing.Size(113, 29)
        Me.btn_Abbrechen.Name = "btn_Abbrechen"
        Me.btn_Abbrechen.Size = New System.Drawing.Size(113, 29)
        Me.btn_Abbrechen.TabIndex = 11
        Me.btn_Abbrechen.Text = "&Abbrechen"
        Me.btn_Abbrechen.Visible = False
        '
        'lbl_Pfad
        '
        Me.lbl_Pfad.Location = New System.Drawing.Point(100, 46)
        Me.lbl_Pfad.Name = "lbl_Pfad"
        Me.lbl_Pfad.Size = New System.Drawing.Size(100, 13)
        Me.lbl_Pfad.TabIndex = 12
        Me.lbl_Pfad.Text = "Pfad zur csv - Datei"
        Me.lbl_Pfad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cb_aktualisieren
        '
        Me.cb_aktualisieren.AutoSize = True
        Me.cb_aktualisieren.Location = New System.Drawing.Point(323, 458)
        Me.cb_aktualisieren.Name = "cb_aktualisieren"
        Me.cb_aktualisieren.Size = New System.Drawing.Size(85, 17)
        Me.cb_aktualisieren.TabIndex = 1
        Me.cb_aktualisieren.Text = "aktualisieren"
        Me.cb_aktualisieren.UseVisualStyleBackColor = True
        '
        'cb_überspringen
        '
        Me.cb_überspringen.AutoSize = True
        Me.cb_überspringen.Location = New System.Drawing.Point(414, 458)
        Me.cb_überspringen.Name = "cb_überspringen"
        Me.cb_überspringen.Size = New System.Drawing.Size(87, 17)
        Me.cb_überspringen.TabIndex = 0
        Me.cb_überspringen.Text = "überspringen"
        Me.cb_überspringen.UseVisualStyleBackColor = True
        '
        'cb_Kopfzeileja
        '
        Me.cb_Kopfzeileja.AutoSize = True
        Me.cb_Kopfzeileja.Location = New System.Drawing.Point(324, 366)
        Me.cb_Kopfzeileja.Name = "cb_Kopfzeileja"
        Me.cb_Kopfzeileja.Size = New System.Drawing.Size(34, 17)
        Me.cb_Kopfzeileja.TabIndex = 2
        Me.cb_Kopfzeileja.Text = "ja"
        Me.cb_Kopfzeileja.UseVisualStyleBackColor = True
        '
        'cb_Kopfzeilenein
        '
        Me.cb_Kopfzeilenein.AutoSize = True
        Me.cb_Kopfzeilenein.Location = New System.Drawing.Point(364, 366)
        Me.cb_Kopfzeilenein.Name = "cb_Kopfzeilenein"
        Me.cb_Kopfzeilenein.Size = New System.Drawing.Size(46, 17)
        Me.cb_Kopfzeilenein.TabIndex = 3
        Me.cb_Kopfzeilenein.Text = "nein"
        Me.cb_Kopfzeilenein.UseVisualStyleBackColor = True
        '
        'lbl_Kopfzeile
        '
        Me.lbl_Kopfzeile.Location = New System.Drawing.Point(141, 367)
        Me.lbl_Kopfzeile.Name = "lbl_Kopfzeile"
        Me.lbl_Kopfzeile.Size = New System.Drawing.Size(176, 13)
        Me.lbl_Kopfzeile.TabIndex = 16
        Me.lbl_Kopfzeile.Text = " die csv-Datei enthält eine Kopfzeile"
        Me.lbl_Kopfzeile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Fehler
        '
        Me.lbl_Fehler.Location = New System.Drawing.Point(136, 390)
        Me.lbl_Fehler.Name = "lbl_Fehler"
        Me.lbl_Fehler.Size = New System.Drawing.Size(181, 13)
        Me.lbl_Fehler.TabIndex = 17
        Me.lbl_Fehler.Text = "fehlerhafte Datensätze überspringen"
        Me.lbl_Fehler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cb_Fehlernein
        '
        Me.cb_Fehlernein.AutoSize = True
        Me.cb_Fehlernein.Location = New System.Drawing.Point(364, 389)
        Me.cb_Fehlernein.Name = "cb_Fehlernein"
        Me.cb_Fehlernein.Size = New System.Drawing.Size(46, 17)
        Me.cb_Fehlernein.TabIndex = 19
        Me.cb_Fehlernein.Text = "nein"
        Me.cb_Fehlernein.UseVisualStyleBackColor = True
        '
        'cb_Fehlerja
        '
        Me.cb_Fehlerja.AutoSize = True
        Me.cb_Fehlerja.Location = New System.Drawing.Point(324, 389)
        Me.cb_Fehlerja.Name = "cb_Fehlerja"
        Me.cb_Fehlerja.Size = New System.Drawing.Size(34, 17)
        Me.cb_Fehlerja.TabIndex = 18
        Me.cb_Fehlerja.Text = "ja"
        Me.cb_Fehlerja.UseVisualStyleBackColor = True
        '
        'lbl_vorhandene
        '
        Me.lbl_vorhandene.Location = New System.Drawing.Point(43, 457)
        Me.lbl_vorhandene.Name = "lbl_vorhandene"
        Me.lbl_vorhandene.Size = New System.Drawing.Size(274, 17)
        Me.lbl_vorhandene.TabIndex = 20
        Me.lbl_vorhandene.Text = "vorhandene Artikel"
        Me.lbl_vorhandene.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'btn_KonfLaden
        '
        Me.btn_KonfLaden.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_KonfLaden.BackColor = System.Drawing.SystemColors.Control
        Me.btn_KonfLaden.bnAnzahl = Nothing
        Me.btn_KonfLaden.bnImage = CType(resources.GetObject("btn_KonfLaden.bnImage"), System.Drawing.Bitmap)
        Me.btn_KonfLaden.bnImageDisabled = CType(resources.GetObject("btn_KonfLaden.bnImageDisabled"), System.Drawing.Bitmap)
        Me.btn_KonfLaden.bnImageDown = CType(resources.GetObject("btn_KonfLaden.bnImageDown"), System.Drawing.Bitmap)
        Me.btn_KonfLaden.bnLizenzVorhanden = True
        Me.btn_KonfLaden.bnLogikVorhanden = True
        Me.btn_KonfLaden.bnParentButton = Me.btn_Import
        Me.btn_KonfLaden.bnPositionierung = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuPositionierung.Oberhalb
        Me.btn_KonfLaden.bnRechtVorhanden = True
        Me.btn_KonfLaden.bnWeitere = True
        Me.btn_KonfLaden.CausesValidation = False
        Me.btn_KonfLaden.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btn_KonfLaden.IsDefault = False
        Me.btn_KonfLaden.Location = New System.Drawing.Point(644, 97)
        Me.btn_KonfLaden.MaximumSize = New System.Drawing.Size(113, 29)
        Me.btn_KonfLaden.MinimumSize = New System.Drawing.Size(113, 29)
        Me.btn_KonfLaden.Name = "btn_KonfLaden"
        Me.btn_KonfLaden.Size = New System.Drawing.Size(113, 29)
        Me.btn_KonfLaden.TabIndex = 21
        Me.btn_KonfLaden.Text = "Konf. &laden"
        '
        'btn_Konfiguration
        '
        Me.btn_Konfiguration.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Konfiguration.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Konfiguration.bnAnzahl = Nothing
        Me.btn_Konfiguration.bnImage = CType(resources.GetObject("btn_Konfiguration.bnImage"), System.Drawing.Bitmap)
        Me.btn_Konfiguration.bnImageDisabled = CType(resources.GetObject("btn_Konfiguration.bnImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Konfiguration.bnImageDown = CType(resources.GetObject("btn_Konfiguration.bnImageDown"), System.Drawing.Bitmap)
        Me.btn_Konfiguration.bnLizenzVorhanden = True
        Me.btn_Konfiguration.bnLogikVorhanden = True
        Me.btn_Konfiguration.bnParentButton = Me.btn_KonfLaden
        Me.btn_Konfiguration.bnPositionierung = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuPositionierung.Darunter
        Me.btn_Konfiguration.bnRechtVorhanden = True
        Me.btn_Konfiguration.bnWeitere = True
        Me.btn_Konfiguration.CausesValidation = False
        Me.btn_Konfiguration.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btn_Konfiguration.IsDefault = False
        Me.btn_Konfiguration.Location = New System.Drawing.Point(644, 62)
        Me.btn_Konfiguration.MaximumSize = New System.Drawing.Size(113, 29)
        Me.btn_Konfiguration.MinimumSize = New System.Drawing.Size(113, 29)
        Me.btn_Konfiguration.Name = "btn_Konfiguration"
        Me.btn_Konfiguration.Size = New System.Drawing.Size(113, 29)
        Me.btn_Konfiguration.TabIndex = 22
        Me.btn_Konfiguration.Text = "Konf. &speichern"
        '
        'ofd_Konf
        '
        Me.ofd_Konf.DefaultExt = "txt"
        Me.ofd_Konf.Filter = "ini Dateien (*.ini)|*.ini|Alle Dateien (*.*)|*.*"
        Me.ofd_Konf.InitialDirectory = "C:\Program Files (x86)\BnwinLocal"
        Me.ofd_Konf.Title = "Konfiguration auswählen"
        '
        'sfd_Konf
        '
        Me.sfd_Konf.DefaultExt = "txt"
        Me.sfd_Konf.FileName = "bnArtikelKonfiguration.ini"
        Me.sfd_Konf.Filter = "ini Dateien (*.ini)|*.ini|Alle Dateien (*.*)|*.*"
        Me.sfd_Konf.InitialDirectory = "C:\Program Files (x86)\BnwinLocal"
        Me.sfd_Konf.Title = "Konfiguration speichern"
        '
        'tb_Katalogauswahl
        '
        Me.tb_Katalogauswahl.bnButtonEnabled = True
        Me.tb_Katalogauswahl.bnTextBoxEnabled = True
        Me.tb_Katalogauswahl.EnteredByClick = False
        Me.tb_Katalogauswahl.Location = New System.Drawing.Point(207, 16)
        Me.tb_Katalogauswahl.MaxLength = 32767
        Me.tb_Katalogauswahl.Name = "tb_Katalogauswahl"
        Me.tb_Katalogauswahl.ReadOnly = True
        Me.tb_Katalogauswahl.SelectedText = ""
        Me.tb_Katalogauswahl.SelectionLength = 0
        Me.tb_Katalogauswahl.SelectionStart = 0
        Me.tb_Katalogauswahl.Size = New System.Drawing.Size(395, 24)
        Me.tb_Katalogauswahl.TabIndex = 24
        '
        'tb_csv
        '
        Me.tb_csv.bnButtonEnabled = True
        Me.tb_csv.bnTextBoxEnabled = True
        Me.tb_csv.EnteredByClick = False
        Me.tb_csv.Location = New System.Drawing.Point(207, 42)
        Me.tb_csv.MaxLength = 32767
        Me.tb_csv.Name = "tb_csv"
        Me.tb_csv.ReadOnly = True
        Me.tb_csv.SelectedText = ""
        Me.tb_csv.SelectionLength = 0
        Me.tb_csv.SelectionStart = 0
        Me.tb_csv.Size = New System.Drawing.Size(395, 24)
        Me.tb_csv.TabIndex = 25
        '
        'lbl_Langtext
        '
        Me.lbl_Langtext.Location = New System.Drawing.Point(133, 413)
        Me.lbl_Langtext.Name = "lbl_Langtext"
        Me.lbl_Langtext.Size = New System.Drawing.Size(184, 13)
        Me.lbl_Langtext.TabIndex = 26
        Me.lbl_Langtext.Text = "vorhandene Langtexte überschreiben"
        Me.lbl_Langtext.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cb_Langtextja
        '
        Me.cb_Langtextja.AutoSize = True
        Me.cb_Langtextja.Location = New System.Drawing.Point(324, 412)
        Me.cb_Langtextja.Name = "cb_Langtextja"
        Me.cb_Langtextja.Size = New System.Drawing.Size(34, 17)
        Me.cb_Langtextja.TabIndex = 27
        Me.cb_Langtextja.Text = "ja"
        Me.cb_Langtextja.UseVisualStyleBackColor = True
        '
        'cb_Langtextnein
        '
        Me.cb_Langtextnein.AutoSize = True
        Me.cb_Langtextnein.Location = New System.Drawing.Point(364, 412)
        Me.cb_Langtextnein.Name = "cb_Langtextnein"
        Me.cb_Langtextnein.Size = New System.Drawing.Size(46, 17)
        Me.cb_Langtextnein.TabIndex = 28
        Me.cb_Langtextnein.Text = "nein"
        Me.cb_Langtextnein.UseVisualStyleBackColor = True
        '
        'cb_Herstellernummer
        '
        Me.cb_Herstellernummer.AutoSize = True
        Me.cb_Herstellernummer.Location = New System.Drawing.Point(323, 481)
        Me.cb_Herstellernummer.Name = "cb_Herstellernummer"
        Me.cb_Herstellernummer.Size = New System.Drawing.Size(231, 17)
        Me.cb_Herstellernummer.TabIndex = 29
        Me.cb_Herstellernummer.Text = "auf Basis der Herstellernummer importieren?"
        Me.cb_Herstellernummer.UseVisualStyleBackColor = True
        '
        'cbLangtextAdditivNein
        '
        Me.cbLangtextAdditivNein.AutoSize = True
        Me.cbLangtextAdditivNein.Location = New System.Drawing.Point(364, 434)
        Me.cbLangtextAdditivNein.Name = "cbLangtextAdditivNein"
        Me.cbLangtextAdditivNein.Size = New System.Drawing.Size(46, 17)
        Me.cbLangtextAdditivNein.TabIndex = 32
        Me.cbLangtextAdditivNein.Text = "nein"
        Me.cbLangtextAdditivNein.UseVisualStyleBackColor = True
        '
        'cbLangtextAdditivJa
        '
        Me.cbLangtextAdditivJa.AutoSize = True
        Me.cbLangtextAdditivJa.Location = New System.Drawing.Point(324, 434)
        Me.cbLangtextAdditivJa.Name = "cbLangtextAdditivJa"
        Me.cbLangtextAdditivJa.Size = New System.Drawing.Size(34, 17)
        Me.cbLangtextAdditivJa.TabIndex = 31
        Me.cbLangtextAdditivJa.Text = "ja"
        Me.cbLangtextAdditivJa.UseVisualStyleBackColor = True
        '
        'lblLangtextAdditiv
        '
        Me.lblLangtextAdditiv.Location = New System.Drawing.Point(42, 435)
        Me.lblLangtextAdditiv.Name = "lblLangtextAdditiv"
        Me.lblLangtextAdditiv.Size = New System.Drawing.Size(275, 13)
        Me.lblLangtextAdditiv.TabIndex = 30
        Me.lblLangtextAdditiv.Text = "Langtext ergänzt um Kurztext (= TextKZ: 40 - Nein: 30)"
        Me.lblLangtextAdditiv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bnArtikelImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bnButtonEinstellungenVisible = True
        Me.bnButtonHilfeVisible = True
        Me.bnStatusProgressBarStep = 1
        Me.bnStatusProgressBarValue = 0
        Me.ClientSize = New System.Drawing.Size(752, 506)
        Me.Controls.Add(Me.cbLangtextAdditivNein)
        Me.Controls.Add(Me.cbLangtextAdditivJa)
        Me.Controls.Add(Me.lblLangtextAdditiv)
        Me.Controls.Add(Me.cb_Herstellernummer)
        Me.Controls.Add(Me.cb_Langtextnein)
        Me.Controls.Add(Me.cb_Langtextja)
        Me.Controls.Add(Me.lbl_Langtext)
        Me.Controls.Add(Me.tb_csv)
        Me.Controls.Add(Me.tb_Katalogauswahl)
        Me.Controls.Add(Me.btn_Konfiguration)
        Me.Controls.Add(Me.btn_KonfLaden)
        Me.Controls.Add(Me.lbl_vorhandene)
        Me.Controls.Add(Me.cb_überspringen)
        Me.Controls.Add(Me.cb_aktualisieren)
        Me.Controls.Add(Me.cb_Fehlernein)
        Me.Controls.Add(Me.cb_Fehlerja)
        Me.Controls.Add(Me.lbl_Fehler)
        Me.Controls.Add(Me.lbl_Kopfzeile)
        Me.Controls.Add(Me.cb_Kopfzeilenein)
        Me.Controls.Add(Me.cb_Kopfzeileja)
        Me.Controls.Add(Me.lbl_Pfad)
        Me.Controls.Add(Me.btn_Import)
        Me.Controls.Add(Me.dgv_Artikeldaten)
        Me.Controls.Add(Me.lbl_Katalogauswahl)
        Me.Controls.Add(Me.btn_Schließen)
        Me.Controls.Add(Me.btn_Abbrechen)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "bnArtikelImport"
        Me.Text = "bnArtikelImport"
        Me.Controls.SetChildIndex(Me.btn_Abbrechen, 0)
        Me.Controls.SetChildIndex(Me.btn_Schließen, 0)
        Me.Controls.SetChildIndex(Me.lbl_Katalogauswahl, 0)
        Me.Controls.SetChildIndex(Me.dgv_Artikeldaten, 0)
        Me.Controls.SetChildIndex(Me.btn_Import, 0)
        Me.Controls.SetChildIndex(Me.lbl_Pfad, 0)
        Me.Controls.SetChildIndex(Me.cb_Kopfzeileja, 0)
        Me.Controls.SetChildIndex(Me.cb_Kopfzeilenein, 0)
        Me.Controls.SetChildIndex(Me.lbl_Kopfzeile, 0)
        Me.Controls.SetChildIndex(Me.lbl_Fehler, 0)
        Me.Controls.SetChildIndex(Me.cb_Fehlerja, 0)
        Me.Controls.SetChildIndex(Me.cb_Fehlernein, 0)
        Me.Controls.SetChildIndex(Me.cb_aktualisieren, 0)
        Me.Controls.SetChildIndex(Me.cb_überspringen, 0)
        Me.Controls.SetChildIndex(Me.lbl_vorhandene, 0)
        Me.Controls.SetChildIndex(Me.btn_KonfLaden, 0)
        Me.Controls.SetChildIndex(Me.btn_Konfiguration, 0)
        Me.Controls.SetChildIndex(Me.tb_Katalogauswahl, 0)
        Me.Controls.SetChildIndex(Me.tb_csv, 0)
        Me.Controls.SetChildIndex(Me.lbl_Langtext, 0)
        Me.Controls.SetChildIndex(Me.cb_Langtextja, 0)
        Me.Controls.SetChildIndex(Me.cb_Langtextnein, 0)
        Me.Controls.SetChildIndex(Me.cb_Herstellernummer, 0)
        Me.Controls.SetChildIndex(Me.lblLangtextAdditiv, 0)
        Me.Controls.SetChildIndex(Me.cbLangtextAdditivJa, 0)
        Me.Controls.SetChildIndex(Me.cbLangtextAdditivNein, 0)
        CType(Me.dgv_Artikeldaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
