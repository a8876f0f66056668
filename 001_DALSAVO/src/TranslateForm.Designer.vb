<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TranslateForm
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Translate_DGV = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CloseTranslate_BTN = New System.Windows.Forms.Button()
        Me.SaveTranslate_BTN = New System.Windows.Forms.Button()
        Me.ObjectToTranslate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_FRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_ENG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_DEU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_NLD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_ITA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_ESP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_SVE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_NOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_CZE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_POL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_DEN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_FIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_POR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_USA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_GRE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_CHT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_TRK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_LIT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_RUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_HEB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_HUN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_CHS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_SKY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_ROM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_ESX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_ENA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_LVI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_SRL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_HRV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_ARA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_FAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_JPN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LNG_BGR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.Translate_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Translate_DGV
        '
        Me.Translate_DGV.AllowDrop = True
        Me.Translate_DGV.AllowUserToAddRows = False
        Me.Translate_DGV.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Translate_DGV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Translate_DGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Translate_DGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Translate_DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.Translate_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Translate_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ObjectToTranslate, Me.LNG_FRA, Me.LNG_ENG, Me.LNG_DEU, Me.LNG_NLD, Me.LNG_ITA, Me.LNG_ESP, Me.LNG_SVE, Me.LNG_NOR, Me.LNG_CZE, Me.LNG_POL, Me.LNG_DEN, Me.LNG_FIN, Me.LNG_POR, Me.LNG_USA, Me.LNG_GRE, Me.LNG_CHT, Me.LNG_TRK, Me.LNG_LIT, Me.LNG_RUS, Me.LNG_HEB, Me.LNG_HUN, Me.LNG_CHS, Me.LNG_SKY, Me.LNG_ROM, Me.LNG_ESX, Me.LNG_ENA, Me.LNG_LVI, Me.LNG_SRL, Me.LNG_HRV, Me.LNG_ARA, Me.LNG_FAR, Me.LNG_JPN, Me.LNG_BGR})
        Me.Translate_DGV.Location = New System.Drawing.Point(6, 19)
        Me.Translate_DGV.Name = "Translate_DGV"
        Me.Translate_DGV.RowHeadersVisible = False
        Me.Translate_DGV.RowTemplate.Height = 22
        Me.Translate_DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Translate_DGV.Size = New System.Drawing.Size(948, 584)
        Me.Translate_DGV.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CloseTranslate_BTN)
        Me.GroupBox1.Controls.Add(Me.SaveTranslate_BTN)
        Me.GroupBox1.Controls.Add(Me.Translate_DGV)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(960, 638)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'CloseTranslate_BTN
        '
        Me.CloseTranslate_BTN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CloseTranslate_BTN.Location = New System.Drawing.Point(479, 609)
        Me.CloseTranslate_BTN.Name = "CloseTranslate_BTN"
        Me.CloseTranslate_BTN.Size = New System.Drawing.Size(75, 23)
        Me.CloseTranslate_BTN.TabIndex = 2
        Me.CloseTranslate_BTN.Text = "Fermer"
        Me.CloseTranslate_BTN.UseVisualStyleBackColor = True
        '
        'SaveTranslate_BTN
        '
        Me.SaveTranslate_BTN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.SaveTranslate_BTN.Location = New System.Drawing.Point(398, 609)
        Me.SaveTranslate_BTN.Name = "SaveTranslate_BTN"
        Me.SaveTranslate_BTN.Size = New System.Drawing.Size(75, 23)
        Me.SaveTranslate_BTN.TabIndex = 1
        Me.SaveTranslate_BTN.Text = "Enregistrer"
        Me.SaveTranslate_BTN.UseVisualStyleBackColor = True
        '
        'ObjectToTranslate
        '
        Me.ObjectToTranslate.HeaderText = "OTT"
        Me.ObjectToTranslate.Name = "ObjectToTranslate"
        Me.ObjectToTranslate.Visible = False
        '
        'LNG_FRA
        '
        Me.LNG_FRA.HeaderText = "FRA"
        Me.LNG_FRA.Name = "LNG_FRA"
        '
        'LNG_ENG
        '
        Me.LNG_ENG.HeaderText = "ENG"
        Me.LNG_ENG.Name = "LNG_ENG"
        '
        'LNG_DEU
        '
        Me.LNG_DEU.HeaderText = "DEU"
        Me.LNG_DEU.Name = "LNG_DEU"
        '
        'LNG_NLD
        '
        Me.LNG_NLD.HeaderText = "NLD"
        Me.LNG_NLD.Name = "LNG_NLD"
        '
        'LNG_ITA
        '
        Me.LNG_ITA.HeaderText = "ITA"
        Me.LNG_ITA.Name = "LNG_ITA"
        '
        'LNG_ESP
        '
        Me.LNG_ESP.HeaderText = "ESP"
        Me.LNG_ESP.Name = "LNG_ESP"
        '
        'LNG_SVE
        '
        Me.LNG_SVE.HeaderText = "SVE"
        Me.LNG_SVE.Name = "LNG_SVE"
        '
        'LNG_NOR
        '
        Me.LNG_NOR.HeaderText = "NOR"
        Me.LNG_NOR.Name = "LNG_NOR"
        '
        'LNG_CZE
        '
        Me.LNG_CZE.HeaderText = "CZE"
        Me.LNG_CZE.Name = "LNG_CZE"
        '
        'LNG_POL
        '
        Me.LNG_POL.HeaderText = "POL"
        Me.LNG_POL.Name = "LNG_POL"
        '
        'LNG_DEN
        '
        Me.LNG_DEN.HeaderText = "DEN"
        Me.LNG_DEN.Name = "LNG_DEN"
        '
        'LNG_FIN
        '
        Me.LNG_FIN.HeaderText = "FIN"
        Me.LNG_FIN.Name = "LNG_FIN"
        '
        'LNG_POR
        '
        Me.LNG_POR.HeaderText = "POR"
        Me.LNG_POR.Name = "LNG_POR"
        '
        'LNG_USA
        '
        Me.LNG_USA.HeaderText = "USA"
        Me.LNG_USA.Name = "LNG_USA"
        '
        'LNG_GRE
        '
        Me.LNG_GRE.HeaderText = "GRE"
        Me.LNG_GRE.Name = "LNG_GRE"
        '
        'LNG_CHT
        '
        Me.LNG_CHT.HeaderText = "CHT"
        Me.LNG_CHT.Name = "LNG_CHT"
        '
        'LNG_TRK
        '
        Me.LNG_TRK.HeaderText = "TRK"
        Me.LNG_TRK.Name = "LNG_TRK"
        '
        'LNG_LIT
        '
        Me.LNG_LIT.HeaderText = "LIT"
        Me.LNG_LIT.Name = "LNG_LIT"
        '
        'LNG_RUS
        '
        Me.LNG_RUS.HeaderText = "RUS"
        Me.LNG_RUS.Name = "LNG_RUS"
        '
        'LNG_HEB
        '
        Me.LNG_HEB.HeaderText = "HEB"
        Me.LNG_HEB.Name = "LNG_HEB"
        '
        'LNG_HUN
        '
        Me.LNG_HUN.HeaderText = "HUN"
        Me.LNG_HUN.Name = "LNG_HUN"
        '
        'LNG_CHS
        '
        Me.LNG_CHS.HeaderText = "CHS"
        Me.LNG_CHS.Name = "LNG_CHS"
        '
        'LNG_SKY
        '
        Me.LNG_SKY.HeaderText = "SKY"
        Me.LNG_SKY.Name = "LNG_SKY"
        '
        'LNG_ROM
        '
        Me.LNG_ROM.HeaderText = "ROM"
        Me.LNG_ROM.Name = "LNG_ROM"
        '
        'LNG_ESX
        '
        Me.LNG_ESX.HeaderText = "ESX"
        Me.LNG_ESX.Name = "LNG_ESX"
        '
        'LNG_ENA
        '
        Me.LNG_ENA.HeaderText = "ENA"
        Me.LNG_ENA.Name = "LNG_ENA"
        '
        'LNG_LVI
        '
        Me.LNG_LVI.HeaderText = "LVI"
        Me.LNG_LVI.Name = "LNG_LVI"
        '
        'LNG_SRL
        '
        Me.LNG_SRL.HeaderText = "SRL"
        Me.LNG_SRL.Name = "LNG_SRL"
        '
        'LNG_HRV
        '
        Me.LNG_HRV.HeaderText = "HRV"
        Me.LNG_HRV.Name = "LNG_HRV"
        '
        'LNG_ARA
        '
        Me.LNG_ARA.HeaderText = "ARA"
        Me.LNG_ARA.Name = "LNG_ARA"
        '
        'LNG_FAR
        '
        Me.LNG_FAR.HeaderText = "FAR"
        Me.LNG_FAR.Name = "LNG_FAR"
        '
        'LNG_JPN
        '
        Me.LNG_JPN.HeaderText = "JPN"
        Me.LNG_JPN.Name = "LNG_JPN"
        '
        'LNG_BGR
        '
        Me.LNG_BGR.HeaderText = "BGR"
        Me.LNG_BGR.Name = "LNG_BGR"
        '
        'TranslateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 662)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TranslateForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Traduction"
        CType(Me.Translate_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Translate_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CloseTranslate_BTN As System.Windows.Forms.Button
    Friend WithEvents SaveTranslate_BTN As System.Windows.Forms.Button
    Friend WithEvents ObjectToTranslate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_FRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_ENG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_DEU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_NLD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_ITA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_ESP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_SVE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_NOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_CZE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_POL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_DEN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_FIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_POR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_USA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_GRE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_CHT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_TRK As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_LIT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_RUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_HEB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_HUN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_CHS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_SKY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_ROM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_ESX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_ENA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_LVI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_SRL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_HRV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_ARA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_FAR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_JPN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LNG_BGR As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
