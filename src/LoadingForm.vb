Imports System.Windows.Forms
Public Class LoadingForm

    Public Sub New()
        ' Standard-Initialisierung
        InitializeComponent()
        ' Form konfigurieren: fester Rahmen, keine Steuerelementbox
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Bitte warten..."
        Me.Width = 300
        ' The inner height, so the progress bar at 60 stays visible below the title bar.
        Me.ClientSize = New Size(Me.ClientSize.Width, 100)

        ' Beschriftung hinzufügen
        Dim label As New Label()
        label.Text = "Import läuft, bitte warten..."
        label.AutoSize = True
        label.Left = 50
        label.Top = 30
        Me.Controls.Add(label)

        ' Progressbar anzeigen (marquee)
        Dim progress As New ProgressBar()
        progress.Style = ProgressBarStyle.Marquee
        progress.Left = 50
        progress.Top = 60
        progress.Width = 200
        Me.Controls.Add(progress)
    End Sub

    Private Sub LoadingForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Zentriert positionieren
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub
End Class
