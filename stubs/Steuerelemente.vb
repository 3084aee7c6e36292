' Stand-ins for the ERP framework's controls (clsBnNETForm, clsBnNETButton, bnNETTextWithButton): the base
' window with its status strip (text, progress bar, cancel button) and its "Hilfe" and "Einstellungen"
' buttons, the framework's button, and a text box with a small button beside it.
Namespace ALVEDOR.Basics.Controls.bnNETForm
    Public Class clsBnNETForm
        Inherits Form

        Public Enum enuStatusProgress
            Aus = 0
            Start
            Running
        End Enum

        Public Enum enuButton
            Help
            Settings
        End Enum

        Public Event bnButtonClicked(button As enuButton)
        Public Event bnCancelled()

        Private ReadOnly _statusStrip As New StatusStrip
        Private ReadOnly _statusText As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _progressBar As New ToolStripProgressBar With {.Visible = False}
        Private ReadOnly _abbrechen As New ToolStripButton("Abbrechen") With {.Visible = False}
        Private ReadOnly _einstellungen As New ToolStripButton("Einstellungen") With {.Visible = False}
        Private ReadOnly _hilfe As New ToolStripButton("Hilfe") With {.Visible = False}
        Private _statusProgress As enuStatusProgress
        Private _abbrechenSichtbar As Boolean

        Public Sub New()
            _statusStrip.Items.AddRange(New ToolStripItem() {_statusText, _progressBar, _abbrechen, _einstellungen, _hilfe})
            Controls.Add(_statusStrip)
            AddHandler _abbrechen.Click, Sub() RaiseEvent bnCancelled()
            AddHandler _einstellungen.Click, Sub() RaiseEvent bnButtonClicked(enuButton.Settings)
            AddHandler _hilfe.Click, Sub() RaiseEvent bnButtonClicked(enuButton.Help)
        End Sub

        ''' <summary>Mono sizes an auto-sized window by its unanchored controls alone, which would hide the
        ''' right-anchored buttons under the grid: the window keeps its designed size.</summary>
        Public Shadows Property AutoSize As Boolean

        ''' <summary>The status strip goes below the designed controls.</summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            ClientSize = New Size(ClientSize.Width, ClientSize.Height + _statusStrip.Height)
            MyBase.OnLoad(e)
        End Sub

        Public Property bnStatusProgressText As String
            Get
                Return _statusText.Text
            End Get
            Set(value As String)
                _statusText.Text = value
            End Set
        End Property

        ''' <summary>The progress bar and the cancel button show while this is not Aus.</summary>
        Public Property bnStatusProgress As enuStatusProgress
            Get
                Return _statusProgress
            End Get
            Set(value As enuStatusProgress)
                _statusProgress = value
                _progressBar.Visible = value <> enuStatusProgress.Aus
                _abbrechen.Visible = _statusProgress <> enuStatusProgress.Aus AndAlso _abbrechenSichtbar
            End Set
        End Property

        Public Property bnStatusProgressButtonCancelVisible As Boolean
            Get
                Return _abbrechenSichtbar
            End Get
            Set(value As Boolean)
                _abbrechenSichtbar = value
                _abbrechen.Visible = _statusProgress <> enuStatusProgress.Aus AndAlso _abbrechenSichtbar
            End Set
        End Property

        Public Property bnStatusProgressBarMin As Integer
            Get
                Return _progressBar.Minimum
            End Get
            Set(value As Integer)
                _progressBar.Minimum = value
            End Set
        End Property

        Public Property bnStatusProgressBarMax As Integer
            Get
                Return _progressBar.Maximum
            End Get
            Set(value As Integer)
                _progressBar.Maximum = value
            End Set
        End Property

        Public Property bnStatusProgressBarValue As Integer
            Get
                Return _progressBar.Value
            End Get
            Set(value As Integer)
                _progressBar.Value = value
            End Set
        End Property

        Public Property bnStatusProgressBarStep As Integer
            Get
                Return _progressBar.Step
            End Get
            Set(value As Integer)
                _progressBar.Step = value
            End Set
        End Property

        Public Property bnButtonHilfeVisible As Boolean
            Get
                Return _hilfe.Visible
            End Get
            Set(value As Boolean)
                _hilfe.Visible = value
            End Set
        End Property

        Public Property bnButtonEinstellungenVisible As Boolean
            Get
                Return _einstellungen.Visible
            End Get
            Set(value As Boolean)
                _einstellungen.Visible = value
            End Set
        End Property
    End Class
End Namespace

Namespace ALVEDOR.Basics.Controls.bnNETButton
    Public Class clsBnNETButton
        Inherits Button

        Public Enum enuPositionierung
            Rechts
            Oberhalb
            Darunter
            Button_2_oberhalb
            Button_2_unterhalb
        End Enum

        Public Enum enuStandardButton
            Speichern
            Schließen
            Importieren
            Abbruch
        End Enum

        Public Property bnAnzahl As Integer
        Public Property bnImage As Bitmap
        Public Property bnImageDisabled As Bitmap
        Public Property bnImageDown As Bitmap
        Public Property bnLizenzVorhanden As Boolean
        Public Property bnLogikVorhanden As Boolean
        Public Property bnRechtVorhanden As Boolean
        Public Property bnParentButton As clsBnNETButton
        Public Property bnPositionierung As enuPositionierung
        Public Property bnStandardButton As enuStandardButton
        Public Property bnWeitere As Boolean

        Public Shadows Property IsDefault As Boolean
            Get
                Return MyBase.IsDefault
            End Get
            Set(value As Boolean)
                MyBase.IsDefault = value
            End Set
        End Property
    End Class
End Namespace

Namespace ALVEDOR.Common.Controls.bnNETControls
    Public Class bnNETTextWithButton
        Inherits UserControl

        Private ReadOnly _textBox As New TextBox With {.Dock = DockStyle.Fill}
        Private ReadOnly _button As New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 24}

        Public Sub New()
            Controls.AddRange(New Control() {_textBox, _button})
            AddHandler _button.Click, Sub() OnClick(EventArgs.Empty)
            AddHandler _textBox.Click, Sub() OnClick(EventArgs.Empty)
        End Sub

        Public Overrides Property Text As String
            Get
                Return _textBox.Text
            End Get
            Set(value As String)
                _textBox.Text = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _textBox.ReadOnly
            End Get
            Set(value As Boolean)
                _textBox.ReadOnly = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return _textBox.MaxLength
            End Get
            Set(value As Integer)
                _textBox.MaxLength = value
            End Set
        End Property

        Public Property SelectedText As String
            Get
                Return _textBox.SelectedText
            End Get
            Set(value As String)
                _textBox.SelectedText = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return _textBox.SelectionLength
            End Get
            Set(value As Integer)
                _textBox.SelectionLength = value
            End Set
        End Property

        Public Property SelectionStart As Integer
            Get
                Return _textBox.SelectionStart
            End Get
            Set(value As Integer)
                _textBox.SelectionStart = value
            End Set
        End Property

        Public Property bnButtonEnabled As Boolean
            Get
                Return _button.Enabled
            End Get
            Set(value As Boolean)
                _button.Enabled = value
            End Set
        End Property

        Public Property bnTextBoxEnabled As Boolean
            Get
                Return _textBox.Enabled
            End Get
            Set(value As Boolean)
                _textBox.Enabled = value
            End Set
        End Property

        Public Property EnteredByClick As Boolean
    End Class
End Namespace
