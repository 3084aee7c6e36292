<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDefaultwerte
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDefaultwerte))
        Me.btn_KonfSpeichern = New ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
        Me.btn_KonfSchließen = New ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
        Me.lbl_Mengeneinheit = New System.Windows.Forms.Label
        Me.lbl_Kostenart = New System.Windows.Forms.Label
        Me.lbl_Rabatt = New System.Windows.Forms.Label
        Me.lbl_Rabattgruppe = New System.Windows.Forms.Label
        Me.tb_Mengeneinheit = New System.Windows.Forms.TextBox
        Me.tb_Kostenart = New System.Windows.Forms.TextBox
        Me.tb_Rabatt = New System.Windows.Forms.TextBox
        Me.tb_Rabattgruppe = New System.Windows.Forms.TextBox
        Me.fbd_Defaultpfad = New System.Windows.Forms.FolderBrowserDialog
        Me.lblArbeitszeitMerker = New System.Windows.Forms.Label
        Me.cboArbeitszeitMerker = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btn_KonfSpeichern
        '
        Me.btn_KonfSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_KonfSpeichern.BackColor = System.Drawing.SystemColors.Control
        Me.btn_KonfSpeichern.bnAnzahl = Nothing
        Me.btn_KonfSpeichern.bnImage = CType(resources.GetObject("btn_KonfSpeichern.bnImage"), System.Drawing.Bitmap)
        Me.btn_KonfSpeichern.bnImageDisabled = CType(resources.GetObject("btn_KonfSpeichern.bnImageDisabled"), System.Drawing.Bitmap)
        Me.btn_KonfSpeichern.bnImageDown = CType(resources.GetObject("btn_KonfSpeichern.bnImageDown"), System.Drawing.Bitmap)
        Me.btn_KonfSpeichern.bnLizenzVorhanden = True
        Me.btn_KonfSpeichern.bnLogikVorhanden = True
        Me.btn_KonfSpeichern.bnParentButton = Me.btn_KonfSchließen
        Me.btn_KonfSpeichern.bnPositionierung = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuPositionierung.Button_2_oberhalb
        Me.btn_KonfSpeichern.bnRechtVorhanden = True
        Me.btn_KonfSpeichern.bnStandardButton = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuStandardButton.Speichern
        Me.btn_KonfSpeichern.CausesValidation = False
        Me.btn_KonfSpeichern.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_KonfSpeichern.IsDefault = False
        Me.btn_KonfSpeichern.Location = New System.Drawing.Point(304, 64)
        Me.btn_KonfSpeichern.MaximumSize = New System.Drawing.Size(113, 29)
        Me.btn_KonfSpeichern.MinimumSize = New System.Drawing.Size(113, 29)
        Me.btn_KonfSpeichern.Name = "btn_KonfSpeichern"
        Me.btn_KonfSpeichern.Size = New System.Drawing.Size(113, 29)
        Me.btn_KonfSpeichern.TabIndex = 1
        Me.btn_KonfSpeichern.Text = "&Speichern"
        '
        'btn_KonfSchließen
        '
        Me.btn_KonfSchließen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_KonfSchließen.BackColor = System.Drawing.SystemColors.Control
        Me.btn_KonfSchließen.bnAnzahl = Nothing
        Me.btn_KonfSchließen.bnImage = CType(resources.GetObject("btn_KonfSchließen.bnImage"), System.Drawing.Bitmap)
        Me.btn_KonfSchließen.bnImageDisabled = CType(resources.GetObject("btn_KonfSchließen.bnImageDisabled"), System.Drawing.Bitmap)
        Me.btn_KonfSchließen.bnImageDown = CType(resources.GetObject("btn_KonfSchließen.bnImageDown"), System.Drawing.Bitmap)
        Me.btn_KonfSchließen.bnLizenzVorhanden = True
        Me.btn_KonfSchließen.bnLogikVorhanden = True
        Me.btn_KonfSchließen.bnParentButton = Nothing
        Me.btn_KonfSchließen.bnPositionierung = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuPositionierung.Button_2_unterhalb
        Me.btn_KonfSchließen.bnRechtVorhanden = True
        Me.btn_KonfSchließen.bnStandardButton = ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton.enuStandardButton.Schließen
        Me.btn_KonfSchließen.CausesValidation = False
        Me.btn_KonfSchließen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_KonfSchließen.IsDefault = False
        Me.btn_KonfSchließen.Location = New System.Drawing.Point(304, 99)
        Me.btn_KonfSchließen.MaximumSize = New System.Drawing.Size(113, 29)
        Me.btn_KonfSchließen.MinimumSize = New System.Drawing.Size(113, 29)
        Me.btn_KonfSchließen.Name = "btn_KonfSchließen"
        Me.btn_KonfSchließen.Size = New System.Drawing.Size(113, 29)
        Me.btn_KonfSchließen.TabIndex = 2
        Me.btn_KonfSchließen.Text = "Schließen"
        '
        'lbl_Mengeneinheit
        '
        Me.lbl_Mengeneinheit.AutoSize = True
        Me.lbl_Mengeneinheit.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Mengeneinheit.Name = "lbl_Mengeneinheit"
        Me.lbl_Mengeneinheit.Size = New System.Drawing.Size(92, 13)
        Me.lbl_Mengeneinheit.TabIndex = 3
        Me.lbl_Mengeneinheit.Text = "Mengeneinheit (4)"
        '
        'lbl_Kostenart
        '
        Me.lbl_Kostenart.AutoSize = True
        Me.lbl_Kostenart.Location = New System.Drawing.Point(12, 35)
        Me.lbl_Kostenart.Name = "lbl_Kostenart"
        Me.lbl_Kostenart.Size = New System.Drawing.Size(82, 13)
        Me.lbl_Kostenart.TabIndex = 6
        Me.lbl_Kostenart.Text = "Kostenart (0-99)"
        '
        'lbl_Rabatt
        '
        Me.lbl_Rabatt.AutoSize = True
        Me.lbl_Rabatt.Location = New System.Drawing.Point(12, 61)
        Me.lbl_Rabatt.Name = "lbl_Rabatt"
        Me.lbl_Rabatt.Size = New System.Drawing.Size(80, 13)
        Me.lbl_Rabatt.TabIndex = 7
        Me.lbl_Rabatt.Text = "Rabattsatz in %"
        '
        'lbl_Rabattgruppe
        '
        Me.lbl_Rabattgruppe.AutoSize = True
        Me.lbl_Rabattgruppe.Location = New System.Drawing.Point(12, 87)
        Me.lbl_Rabattgruppe.Name = "lbl_Rabattgruppe"
        Me.lbl_Rabattgruppe.Size = New System.Drawing.Size(87, 13)
        Me.lbl_Rabattgruppe.TabIndex = 10
        Me.lbl_Rabattgruppe.Text = "Rabattgruppe (4)"
        '
        'tb_Mengeneinheit
        '
        Me.tb_Mengeneinheit.Location = New System.Drawing.Point(127, 6)
        Me.tb_Mengeneinheit.MaxLength = 4
        Me.tb_Mengeneinheit.Name = "tb_Mengeneinheit"
        Me.tb_Mengeneinheit.Size = New System.Drawing.Size(145, 20)
        Me.tb_Mengeneinheit.TabIndex = 11
        Me.tb_Mengeneinheit.Text = "Stck"
        '
        'tb_Kostenart
        '
        Me.tb_Kostenart.Location = New System.Drawing.Point(127, 32)
        Me.tb_Kostenart.MaxLength = 2
        Me.tb_Kostenart.Name = "tb_Kostenart"
        Me.tb_Kostenart.Size = New System.Drawing.Size(145, 20)
        Me.tb_Kostenart.TabIndex = 12
        Me.tb_Kostenart.Text = "90"
        '
        'tb_Rabatt
        '
        Me.tb_Rabatt.Location = New System.Drawing.Point(127, 58)
        Me.tb_Rabatt.Name = "tb_Rabatt"
        Me.tb_Rabatt.Size = New System.Drawing.Size(145, 20)
        Me.tb_Rabatt.TabIndex = 13
        Me.tb_Rabatt.Text = "0,00"
        '
        'tb_Rabattgruppe
        '
        Me.tb_Rabattgruppe.Location = New System.Drawing.Point(127, 84)
        Me.tb_Rabattgruppe.MaxLength = 4
        Me.tb_Rabattgruppe.Name = "tb_Rabattgruppe"
        Me.tb_Rabattgruppe.Size = New System.Drawing.Size(145, 20)
        Me.tb_Rabattgruppe.TabIndex = 14
        '
        'lblArbeitszeitMerker
        '
        Me.lblArbeitszeitMerker.AutoSize = True
        Me.lblArbeitszeitMerker.Location = New System.Drawing.Point(12, 113)
        Me.lblArbeitszeitMerker.Name = "lblArbeitszeitMerker"
        Me.lblArbeitszeitMerker.Size = New System.Drawing.Size(91, 13)
        Me.lblArbeitszeitMerker.TabIndex = 15
        Me.lblArbeitszeitMerker.Text = "Arbeitszeit-Merker"
        '
        'cboArbeitszeitMerker
        '
        Me.cboArbeitszeitMerker.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArbeitszeitMerker.FormattingEnabled = True
        Me.cboArbeitszeitMerker.Items.AddRange(New Object() {"(1) Arbeitseinheit", "(2) Minuten", "(3) Stunden"})
        Me.cboArbeitszeitMerker.Location = New System.Drawing.Point(127, 110)
        Me.cboArbeitszeitMerker.Name = "cboArbeitszeitMerker"
        Me.cboArbeitszeitMerker.Size = New System.Drawing.Size(145, 21)
        Me.cboArbeitszeitMerker.TabIndex = 16
        '
        'FrmDefaultwerte
        '
        Me.AcceptButton = Me.btn_KonfSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.CancelButton = Me.btn_KonfSchließen
        Me.ClientSize = New System.Drawing.Size(420, 139)
        Me.Controls.Add(Me.cboArbeitszeitMerker)
        Me.Controls.Add(Me.lblArbeitszeitMerker)
        Me.Controls.Add(Me.tb_Rabattgruppe)
        Me.Controls.Add(Me.tb_Rabatt)
        Me.Controls.Add(Me.tb_Kostenart)
        Me.Controls.Add(Me.tb_Mengeneinheit)
        Me.Controls.Add(Me.lbl_Rabattgruppe)
        Me.Controls.Add(Me.lbl_Rabatt)
        Me.Controls.Add(Me.lbl_Kostenart)
        Me.Controls.Add(Me.lbl_Mengeneinheit)
        Me.Controls.Add(Me.btn_KonfSchließen)
        Me.Controls.Add(Me.btn_KonfSpeichern)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmDefaultwerte"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Defaultwerte konfigurieren"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_KonfSpeichern As ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
    Friend WithEvents btn_KonfSchließen As ALVEDOR.Basics.Controls.bnNETButton.clsBnNETButton
    Friend WithEvents lbl_Mengeneinheit As System.Windows.Forms.Label
    Friend WithEvents lbl_Kostenart As System.Windows.Forms.Label
    Friend WithEvents lbl_Rabatt As System.Windows.Forms.Label
    Friend WithEvents lbl_Rabattgruppe As System.Windows.Forms.Label
    Friend WithEvents tb_Mengeneinheit As System.Windows.Forms.TextBox
    Friend WithEvents tb_Kostenart As System.Windows.Forms.TextBox
    Friend WithEvents tb_Rabatt As System.Windows.Forms.TextBox
    Friend WithEvents tb_Rabattgruppe As System.Windows.Forms.TextBox
    Friend WithEvents fbd_Defaultpfad As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblArbeitszeitMerker As System.Windows.Forms.Label
    Friend WithEvents cboArbeitszeitMerker As System.Windows.Forms.ComboBox
End Class
