<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDocumentBackup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FDocumentBackup))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tbPfad = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdPfadauswahl = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.nupdown = New System.Windows.Forms.NumericUpDown()
        Me.chkAnzahl = New System.Windows.Forms.CheckBox()
        Me.chkCopyAktiv = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.nupdown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.tbPfad, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdPfadauswahl, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(724, 138)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'tbPfad
        '
        Me.tbPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPfad.Location = New System.Drawing.Point(53, 35)
        Me.tbPfad.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.tbPfad.Name = "tbPfad"
        Me.tbPfad.ReadOnly = True
        Me.tbPfad.Size = New System.Drawing.Size(616, 20)
        Me.tbPfad.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(339, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pfadauswahl, wohin die Dokumente gespeichert\gesichert werden soll"
        '
        'cmdPfadauswahl
        '
        Me.cmdPfadauswahl.Image = CType(resources.GetObject("cmdPfadauswahl.Image"), System.Drawing.Image)
        Me.cmdPfadauswahl.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPfadauswahl.Location = New System.Drawing.Point(675, 33)
        Me.cmdPfadauswahl.Name = "cmdPfadauswahl"
        Me.cmdPfadauswahl.Size = New System.Drawing.Size(39, 23)
        Me.cmdPfadauswahl.TabIndex = 2
        Me.cmdPfadauswahl.Text = "..."
        Me.cmdPfadauswahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPfadauswahl.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel2, 2)
        Me.FlowLayoutPanel2.Controls.Add(Me.nupdown)
        Me.FlowLayoutPanel2.Controls.Add(Me.chkAnzahl)
        Me.FlowLayoutPanel2.Controls.Add(Me.chkCopyAktiv)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(50, 74)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(674, 24)
        Me.FlowLayoutPanel2.TabIndex = 59
        '
        'nupdown
        '
        Me.nupdown.Location = New System.Drawing.Point(575, 3)
        Me.nupdown.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nupdown.Name = "nupdown"
        Me.nupdown.Size = New System.Drawing.Size(96, 20)
        Me.nupdown.TabIndex = 4
        Me.nupdown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkAnzahl
        '
        Me.chkAnzahl.AutoSize = True
        Me.chkAnzahl.Location = New System.Drawing.Point(281, 3)
        Me.chkAnzahl.Name = "chkAnzahl"
        Me.chkAnzahl.Size = New System.Drawing.Size(288, 17)
        Me.chkAnzahl.TabIndex = 3
        Me.chkAnzahl.Text = "Anzahl der zu exportierenden Dokumente einschränken"
        Me.chkAnzahl.UseVisualStyleBackColor = True
        '
        'chkCopyAktiv
        '
        Me.chkCopyAktiv.AutoSize = True
        Me.chkCopyAktiv.Location = New System.Drawing.Point(149, 3)
        Me.chkCopyAktiv.Name = "chkCopyAktiv"
        Me.chkCopyAktiv.Size = New System.Drawing.Size(126, 17)
        Me.chkCopyAktiv.TabIndex = 2
        Me.chkCopyAktiv.Text = "Dokumente Kopieren"
        Me.chkCopyAktiv.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdStart)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(53, 106)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(668, 29)
        Me.FlowLayoutPanel1.TabIndex = 60
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(592, 0)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(76, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdStart.Enabled = False
        Me.cmdStart.Image = My.Resources.Resources.verschieben
        Me.cmdStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStart.Location = New System.Drawing.Point(468, 0)
        Me.cmdStart.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(121, 23)
        Me.cmdStart.TabIndex = 1
        Me.cmdStart.Text = "Sicherung Starten"
        Me.cmdStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'FDocumentBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 138)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FDocumentBackup"
        Me.Text = "Sicherung (Backup) der Dokumente"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.nupdown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbPfad As System.Windows.Forms.TextBox
    Friend WithEvents cmdPfadauswahl As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents nupdown As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkAnzahl As System.Windows.Forms.CheckBox
    Friend WithEvents chkCopyAktiv As System.Windows.Forms.CheckBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
