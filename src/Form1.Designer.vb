<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.txt = New System.Windows.Forms.TextBox()
        Me.Lst = New System.Windows.Forms.ListBox()
        Me.Button = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Stoppen = New System.Windows.Forms.Button()
        Me.LblGefunden = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txt
        '
        Me.txt.AcceptsReturn = True
        Me.txt.AcceptsTab = True
        Me.txt.AccessibleName = "Suchfeld"
        Me.txt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt.Location = New System.Drawing.Point(10, 20)
        Me.txt.MaximumSize = New System.Drawing.Size(400, 200)
        Me.txt.Name = "txt"
        Me.txt.Size = New System.Drawing.Size(400, 20)
        Me.txt.TabIndex = 0
        '
        'Lst
        '
        Me.Lst.AccessibleName = "Suchergebnisse"
        Me.Lst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lst.FormattingEnabled = True
        Me.Lst.Location = New System.Drawing.Point(10, 20)
        Me.Lst.Name = "Lst"
        Me.Lst.Size = New System.Drawing.Size(400, 197)
        Me.Lst.TabIndex = 1
        Me.Lst.UseTabStops = False
        Me.Lst.Visible = False
        '
        'Button
        '
        Me.Button.AccessibleName = "Starten"
        Me.Button.Location = New System.Drawing.Point(418, 20)
        Me.Button.Name = "Button"
        Me.Button.Size = New System.Drawing.Size(80, 23)
        Me.Button.TabIndex = 1
        Me.Button.Text = "Starten"
        Me.Button.UseVisualStyleBackColor = True
        '
        'BackgroundWorker1
        '
        '
        'Stoppen
        '
        Me.Stoppen.AccessibleName = "Stoppen"
        Me.Stoppen.Location = New System.Drawing.Point(418, 20)
        Me.Stoppen.Name = "Stoppen"
        Me.Stoppen.Size = New System.Drawing.Size(75, 23)
        Me.Stoppen.TabIndex = 2
        Me.Stoppen.Text = "Stoppen"
        Me.Stoppen.UseVisualStyleBackColor = True
        Me.Stoppen.Visible = False
        '
        'LblGefunden
        '
        Me.LblGefunden.AccessibleName = "Ergebnisse"
        Me.LblGefunden.AutoSize = True
        Me.LblGefunden.Location = New System.Drawing.Point(10, 10)
        Me.LblGefunden.Name = "LblGefunden"
        Me.LblGefunden.Size = New System.Drawing.Size(39, 13)
        Me.LblGefunden.TabIndex = 3
        Me.LblGefunden.Text = "Label1"
        Me.LblGefunden.Visible = False
        '
        'Form1
        '
        Me.AccessibleName = "Dateisuche (C) by M. Mustermann"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(392, 273)
        Me.Controls.Add(Me.LblGefunden)
        Me.Controls.Add(Me.Stoppen)
        Me.Controls.Add(Me.Button)
        Me.Controls.Add(Me.Lst)
        Me.Controls.Add(Me.txt)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Dateisuche (C) by M.Mustermann, Musterstadt"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt As System.Windows.Forms.TextBox
    Friend WithEvents Lst As System.Windows.Forms.ListBox
    Friend WithEvents Button As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Stoppen As System.Windows.Forms.Button
    Friend WithEvents LblGefunden As System.Windows.Forms.Label

End Class
