<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Standartwerte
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btSpeichern = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Location = New System.Drawing.Point(10, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(480, 560)
        Me.Panel1.TabIndex = 0
        '
        'btSpeichern
        '
        Me.btSpeichern.Location = New System.Drawing.Point(318, 580)
        Me.btSpeichern.Name = "btSpeichern"
        Me.btSpeichern.Size = New System.Drawing.Size(172, 35)
        Me.btSpeichern.TabIndex = 1
        Me.btSpeichern.Text = "Speichern"
        Me.btSpeichern.UseVisualStyleBackColor = True
        '
        'Standartwerte
        '
        Me.ClientSize = New System.Drawing.Size(500, 625)
        Me.Controls.Add(Me.btSpeichern)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Standartwerte"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Standartwerte"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents btSpeichern As Button
End Class
