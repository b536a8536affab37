<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadForm1
    Inherits Telerik.WinControls.UI.RadForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.RadPopupEditor1 = New Telerik.WinControls.UI.RadPopupEditor()
        Me.RadPopupContainer1 = New Telerik.WinControls.UI.RadPopupContainer()
        Me.CB_Sede = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RB_Tipo_Istituzionale = New System.Windows.Forms.RadioButton()
        Me.RB_Tipo_ExtraContabile = New System.Windows.Forms.RadioButton()
        Me.RB_Tipo_Commerciale = New System.Windows.Forms.RadioButton()
        Me.RB_Tipo_Previsionale = New System.Windows.Forms.RadioButton()
        Me.CB_Mastro = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CB_Tipo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CB_AnnoEsercizio = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadButton2 = New Telerik.WinControls.UI.RadButton()
        Me.RadButton1 = New Telerik.WinControls.UI.RadButton()
        CType(Me.RadPopupEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPopupContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPopupContainer1.PanelContainer.SuspendLayout()
        Me.RadPopupContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RadButton2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(339, 397)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 43)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Apri"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(333, 352)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(83, 20)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "16020"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(480, 352)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(83, 20)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Text = "PRINC"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(490, 397)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(197, 43)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Connetti"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(379, 326)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(83, 20)
        Me.TextBox3.TabIndex = 6
        Me.TextBox3.Text = "16020"
        '
        'RadPopupEditor1
        '
        Me.RadPopupEditor1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadPopupEditor1.AssociatedControl = Me.RadPopupContainer1
        Me.RadPopupEditor1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadPopupEditor1.Location = New System.Drawing.Point(2, 12)
        Me.RadPopupEditor1.Name = "RadPopupEditor1"
        Me.RadPopupEditor1.ShowTextBox = False
        Me.RadPopupEditor1.Size = New System.Drawing.Size(694, 23)
        Me.RadPopupEditor1.TabIndex = 7
        Me.RadPopupEditor1.Text = "Scegliere le condizioni di analisi"
        '
        'RadPopupContainer1
        '
        Me.RadPopupContainer1.Location = New System.Drawing.Point(2, 41)
        Me.RadPopupContainer1.Name = "RadPopupContainer1"
        '
        'RadPopupContainer1.PanelContainer
        '
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.CB_Sede)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.Label4)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.GroupBox1)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.CB_Mastro)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.Label3)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.CB_Tipo)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.Label2)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.CB_AnnoEsercizio)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.Label1)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.RadButton2)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.RadButton1)
        Me.RadPopupContainer1.PanelContainer.Size = New System.Drawing.Size(542, 207)
        Me.RadPopupContainer1.Size = New System.Drawing.Size(544, 209)
        Me.RadPopupContainer1.TabIndex = 8
        '
        'CB_Sede
        '
        Me.CB_Sede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Sede.FormattingEnabled = True
        Me.CB_Sede.Location = New System.Drawing.Point(25, 73)
        Me.CB_Sede.Name = "CB_Sede"
        Me.CB_Sede.Size = New System.Drawing.Size(486, 21)
        Me.CB_Sede.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Sede"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_Tipo_Istituzionale)
        Me.GroupBox1.Controls.Add(Me.RB_Tipo_ExtraContabile)
        Me.GroupBox1.Controls.Add(Me.RB_Tipo_Commerciale)
        Me.GroupBox1.Controls.Add(Me.RB_Tipo_Previsionale)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 109)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(251, 76)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo movimento"
        '
        'RB_Tipo_Istituzionale
        '
        Me.RB_Tipo_Istituzionale.AutoSize = True
        Me.RB_Tipo_Istituzionale.Location = New System.Drawing.Point(15, 21)
        Me.RB_Tipo_Istituzionale.Name = "RB_Tipo_Istituzionale"
        Me.RB_Tipo_Istituzionale.Size = New System.Drawing.Size(88, 17)
        Me.RB_Tipo_Istituzionale.TabIndex = 10
        Me.RB_Tipo_Istituzionale.TabStop = True
        Me.RB_Tipo_Istituzionale.Text = "Istituzionale"
        Me.RB_Tipo_Istituzionale.UseVisualStyleBackColor = True
        '
        'RB_Tipo_ExtraContabile
        '
        Me.RB_Tipo_ExtraContabile.AutoSize = True
        Me.RB_Tipo_ExtraContabile.Location = New System.Drawing.Point(129, 44)
        Me.RB_Tipo_ExtraContabile.Name = "RB_Tipo_ExtraContabile"
        Me.RB_Tipo_ExtraContabile.Size = New System.Drawing.Size(103, 17)
        Me.RB_Tipo_ExtraContabile.TabIndex = 13
        Me.RB_Tipo_ExtraContabile.TabStop = True
        Me.RB_Tipo_ExtraContabile.Text = "Extra Contabile"
        Me.RB_Tipo_ExtraContabile.UseVisualStyleBackColor = True
        '
        'RB_Tipo_Commerciale
        '
        Me.RB_Tipo_Commerciale.AutoSize = True
        Me.RB_Tipo_Commerciale.Location = New System.Drawing.Point(15, 44)
        Me.RB_Tipo_Commerciale.Name = "RB_Tipo_Commerciale"
        Me.RB_Tipo_Commerciale.Size = New System.Drawing.Size(90, 17)
        Me.RB_Tipo_Commerciale.TabIndex = 11
        Me.RB_Tipo_Commerciale.TabStop = True
        Me.RB_Tipo_Commerciale.Text = "Commerciale"
        Me.RB_Tipo_Commerciale.UseVisualStyleBackColor = True
        '
        'RB_Tipo_Previsionale
        '
        Me.RB_Tipo_Previsionale.AutoSize = True
        Me.RB_Tipo_Previsionale.Location = New System.Drawing.Point(129, 21)
        Me.RB_Tipo_Previsionale.Name = "RB_Tipo_Previsionale"
        Me.RB_Tipo_Previsionale.Size = New System.Drawing.Size(86, 17)
        Me.RB_Tipo_Previsionale.TabIndex = 12
        Me.RB_Tipo_Previsionale.TabStop = True
        Me.RB_Tipo_Previsionale.Text = "Previsionale"
        Me.RB_Tipo_Previsionale.UseVisualStyleBackColor = True
        '
        'CB_Mastro
        '
        Me.CB_Mastro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Mastro.FormattingEnabled = True
        Me.CB_Mastro.Location = New System.Drawing.Point(251, 29)
        Me.CB_Mastro.Name = "CB_Mastro"
        Me.CB_Mastro.Size = New System.Drawing.Size(260, 21)
        Me.CB_Mastro.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(248, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Mastro"
        '
        'CB_Tipo
        '
        Me.CB_Tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Tipo.FormattingEnabled = True
        Me.CB_Tipo.Location = New System.Drawing.Point(135, 29)
        Me.CB_Tipo.Name = "CB_Tipo"
        Me.CB_Tipo.Size = New System.Drawing.Size(101, 21)
        Me.CB_Tipo.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(132, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Tipo"
        '
        'CB_AnnoEsercizio
        '
        Me.CB_AnnoEsercizio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AnnoEsercizio.FormattingEnabled = True
        Me.CB_AnnoEsercizio.Location = New System.Drawing.Point(25, 29)
        Me.CB_AnnoEsercizio.Name = "CB_AnnoEsercizio"
        Me.CB_AnnoEsercizio.Size = New System.Drawing.Size(75, 21)
        Me.CB_AnnoEsercizio.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Anno Esercizio"
        '
        'RadButton2
        '
        Me.RadButton2.Location = New System.Drawing.Point(429, 160)
        Me.RadButton2.Name = "RadButton2"
        Me.RadButton2.Size = New System.Drawing.Size(82, 25)
        Me.RadButton2.TabIndex = 3
        Me.RadButton2.Text = "Annulla"
        '
        'RadButton1
        '
        Me.RadButton1.Location = New System.Drawing.Point(429, 129)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(82, 25)
        Me.RadButton1.TabIndex = 2
        Me.RadButton1.Text = "OK"
        '
        'RadForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(978, 559)
        Me.Controls.Add(Me.RadPopupContainer1)
        Me.Controls.Add(Me.RadPopupEditor1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.MinimizeBox = False
        Me.Name = "RadForm1"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "RadForm1"
        CType(Me.RadPopupEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPopupContainer1.PanelContainer.ResumeLayout(False)
        Me.RadPopupContainer1.PanelContainer.PerformLayout()
        CType(Me.RadPopupContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPopupContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RadButton2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents RadPopupEditor1 As Telerik.WinControls.UI.RadPopupEditor
    Friend WithEvents RadPopupContainer1 As Telerik.WinControls.UI.RadPopupContainer
    Friend WithEvents CB_Sede As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Tipo_Istituzionale As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Tipo_ExtraContabile As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Tipo_Commerciale As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Tipo_Previsionale As System.Windows.Forms.RadioButton
    Friend WithEvents CB_Mastro As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CB_Tipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CB_AnnoEsercizio As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadButton2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadButton1 As Telerik.WinControls.UI.RadButton
End Class
