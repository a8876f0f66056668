<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_Form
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CDS_GBX = New System.Windows.Forms.GroupBox()
        Me.Del_BTN = New System.Windows.Forms.Button()
        Me.MF_Setting_BTN = New System.Windows.Forms.Button()
        Me.MF_Import_BTN = New System.Windows.Forms.Button()
        Me.PurchasePrice_CHB = New System.Windows.Forms.CheckBox()
        Me.SELSET_DGV = New System.Windows.Forms.DataGridView()
        Me.SELSET_REF_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SELSET_COL1_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SELSET_COL2_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SETLIST_BTN = New System.Windows.Forms.Button()
        Me.SELSET_LAB = New System.Windows.Forms.Label()
        Me.MF_Cancel_BTN = New System.Windows.Forms.Button()
        Me.MF_OK_BTN = New System.Windows.Forms.Button()
        Me.GDS_GBX = New System.Windows.Forms.GroupBox()
        Me.GDS_DGV = New System.Windows.Forms.DataGridView()
        Me.GROUP_COL_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AMOUNTSET_COL_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ESTIMATE_COL_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UNUSED_COL_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SUPPLEMENT_COL_DGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TOTALESTIMATE_GBX = New System.Windows.Forms.GroupBox()
        Me.TOTALAMOUNTESTIMATE_TBX = New System.Windows.Forms.TextBox()
        Me.TOTALAMOUNTESTIMATE_LAB = New System.Windows.Forms.Label()
        Me.SETDISCOUNT_TBX = New System.Windows.Forms.TextBox()
        Me.SETELEMENT_TBX = New System.Windows.Forms.TextBox()
        Me.SETDISCOUNT_LAB = New System.Windows.Forms.Label()
        Me.SETELEMENT_LAB = New System.Windows.Forms.Label()
        Me.TOTALDISCOUNT_GBX = New System.Windows.Forms.GroupBox()
        Me.USEDSETDISCOUNT_TBX = New System.Windows.Forms.TextBox()
        Me.UNUSEDSETDISCOUNT_TBX = New System.Windows.Forms.TextBox()
        Me.MAXSETDISCOUNT_TBX = New System.Windows.Forms.TextBox()
        Me.SETPRICE_TBX = New System.Windows.Forms.TextBox()
        Me.USEDSETDISCOUNT_LAB = New System.Windows.Forms.Label()
        Me.UNUSEDSETDISCOUNT_LAB = New System.Windows.Forms.Label()
        Me.MAXSETDISCOUNT_LAB = New System.Windows.Forms.Label()
        Me.SETPRICE_LAB = New System.Windows.Forms.Label()
        Me.CORRESPONDINGAUX_TBX = New System.Windows.Forms.TextBox()
        Me.AMOUNTELEMENTSET_TBX = New System.Windows.Forms.TextBox()
        Me.CORRESPONDINGAUX_LAB = New System.Windows.Forms.Label()
        Me.AMOUNTELEMENTSET_LAB = New System.Windows.Forms.Label()
        Me.Place_Discount_CHB = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Version_TSSL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Place_Prorata_CHB = New System.Windows.Forms.CheckBox()
        Me.EuroPtsDisplay_CHB = New System.Windows.Forms.CheckBox()
        Me.CDS2_GBX = New System.Windows.Forms.GroupBox()
        Me.Translate_BTN = New System.Windows.Forms.Button()
        Me.Info_LAB = New System.Windows.Forms.Label()
        Me.InfoPurchaseEuroOption_GBX = New System.Windows.Forms.GroupBox()
        Me.Purchase_TBX = New System.Windows.Forms.TextBox()
        Me.NPurchase_CHB = New System.Windows.Forms.CheckBox()
        Me.NOption_CHB = New System.Windows.Forms.CheckBox()
        Me.NPriceListeAdd_BTN = New System.Windows.Forms.Button()
        Me.NConfig_BTN = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.NPlace_Discount_RBN = New System.Windows.Forms.RadioButton()
        Me.NTOTALAMOUNTESTIMATE_TBX = New System.Windows.Forms.TextBox()
        Me.NPlace_Prorata_RBN = New System.Windows.Forms.RadioButton()
        Me.NSETDISCOUNT_TBX = New System.Windows.Forms.TextBox()
        Me.NCancel_BTN = New System.Windows.Forms.Button()
        Me.NMAXSETDISCOUNT_TBX = New System.Windows.Forms.TextBox()
        Me.NOK_BTN = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SelSetValue_GBX = New System.Windows.Forms.GroupBox()
        Me.WTSet_CHB = New System.Windows.Forms.CheckBox()
        Me.NGDS_DGV = New System.Windows.Forms.DataGridView()
        Me.TITLE_COL1_RUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.REFSET_COL2_RUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DEVISINSITU_COL3_RUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DIF_COL4_RUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SUPPL_COL5_RUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SetList_GBX = New System.Windows.Forms.GroupBox()
        Me.NSETLIST_DGV = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NPriceListeDel_BTN = New System.Windows.Forms.Button()
        Me.NPriceListeChoice_CBX = New System.Windows.Forms.ComboBox()
        Me.PriceListeChoice_LAB = New System.Windows.Forms.Label()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.Option_GBX = New System.Windows.Forms.GroupBox()
        Me.TITLE_COL1_SET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PA_COL2_SET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PV_COL3_SET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DM_COL4_SET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DE_COL5_SET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SEL_COL6_SET = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.INDEX_COL7_SET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CDS_GBX.SuspendLayout()
        CType(Me.SELSET_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GDS_GBX.SuspendLayout()
        CType(Me.GDS_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TOTALESTIMATE_GBX.SuspendLayout()
        Me.TOTALDISCOUNT_GBX.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.CDS2_GBX.SuspendLayout()
        Me.InfoPurchaseEuroOption_GBX.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SelSetValue_GBX.SuspendLayout()
        CType(Me.NGDS_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SetList_GBX.SuspendLayout()
        CType(Me.NSETLIST_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Option_GBX.SuspendLayout()
        Me.SuspendLayout()
        '
        'CDS_GBX
        '
        Me.CDS_GBX.Controls.Add(Me.Del_BTN)
        Me.CDS_GBX.Controls.Add(Me.MF_Setting_BTN)
        Me.CDS_GBX.Controls.Add(Me.MF_Import_BTN)
        Me.CDS_GBX.Controls.Add(Me.PurchasePrice_CHB)
        Me.CDS_GBX.Controls.Add(Me.SELSET_DGV)
        Me.CDS_GBX.Controls.Add(Me.SETLIST_BTN)
        Me.CDS_GBX.Controls.Add(Me.SELSET_LAB)
        Me.CDS_GBX.Controls.Add(Me.MF_Cancel_BTN)
        Me.CDS_GBX.Controls.Add(Me.MF_OK_BTN)
        Me.CDS_GBX.Controls.Add(Me.GDS_GBX)
        Me.CDS_GBX.Location = New System.Drawing.Point(35, 522)
        Me.CDS_GBX.Name = "CDS_GBX"
        Me.CDS_GBX.Size = New System.Drawing.Size(590, 282)
        Me.CDS_GBX.TabIndex = 0
        Me.CDS_GBX.TabStop = False
        '
        'Del_BTN
        '
        Me.Del_BTN.Enabled = False
        Me.Del_BTN.Location = New System.Drawing.Point(502, 245)
        Me.Del_BTN.Name = "Del_BTN"
        Me.Del_BTN.Size = New System.Drawing.Size(80, 25)
        Me.Del_BTN.TabIndex = 12
        Me.Del_BTN.Text = "_Supprimer"
        Me.Del_BTN.UseVisualStyleBackColor = True
        '
        'MF_Setting_BTN
        '
        Me.MF_Setting_BTN.Enabled = False
        Me.MF_Setting_BTN.Location = New System.Drawing.Point(502, 88)
        Me.MF_Setting_BTN.Name = "MF_Setting_BTN"
        Me.MF_Setting_BTN.Size = New System.Drawing.Size(80, 25)
        Me.MF_Setting_BTN.TabIndex = 11
        Me.MF_Setting_BTN.Text = "_Paramétrage"
        Me.MF_Setting_BTN.UseVisualStyleBackColor = True
        '
        'MF_Import_BTN
        '
        Me.MF_Import_BTN.Enabled = False
        Me.MF_Import_BTN.Location = New System.Drawing.Point(502, 57)
        Me.MF_Import_BTN.Name = "MF_Import_BTN"
        Me.MF_Import_BTN.Size = New System.Drawing.Size(80, 25)
        Me.MF_Import_BTN.TabIndex = 10
        Me.MF_Import_BTN.Text = "_Import"
        Me.MF_Import_BTN.UseVisualStyleBackColor = True
        '
        'PurchasePrice_CHB
        '
        Me.PurchasePrice_CHB.AutoSize = True
        Me.PurchasePrice_CHB.Enabled = False
        Me.PurchasePrice_CHB.Location = New System.Drawing.Point(501, 181)
        Me.PurchasePrice_CHB.Name = "PurchasePrice_CHB"
        Me.PurchasePrice_CHB.Size = New System.Drawing.Size(87, 17)
        Me.PurchasePrice_CHB.TabIndex = 9
        Me.PurchasePrice_CHB.Text = "_Prix d'achat"
        Me.PurchasePrice_CHB.UseVisualStyleBackColor = True
        '
        'SELSET_DGV
        '
        Me.SELSET_DGV.AllowUserToDeleteRows = False
        Me.SELSET_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SELSET_DGV.ColumnHeadersVisible = False
        Me.SELSET_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SELSET_REF_DGV, Me.SELSET_COL1_DGV, Me.SELSET_COL2_DGV})
        Me.SELSET_DGV.Location = New System.Drawing.Point(91, 19)
        Me.SELSET_DGV.Name = "SELSET_DGV"
        Me.SELSET_DGV.ReadOnly = True
        Me.SELSET_DGV.RowHeadersVisible = False
        Me.SELSET_DGV.Size = New System.Drawing.Size(301, 25)
        Me.SELSET_DGV.TabIndex = 8
        '
        'SELSET_REF_DGV
        '
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.SELSET_REF_DGV.DefaultCellStyle = DataGridViewCellStyle1
        Me.SELSET_REF_DGV.HeaderText = "Référence"
        Me.SELSET_REF_DGV.Name = "SELSET_REF_DGV"
        Me.SELSET_REF_DGV.ReadOnly = True
        Me.SELSET_REF_DGV.Width = 137
        '
        'SELSET_COL1_DGV
        '
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.SELSET_COL1_DGV.DefaultCellStyle = DataGridViewCellStyle2
        Me.SELSET_COL1_DGV.HeaderText = "Col1"
        Me.SELSET_COL1_DGV.Name = "SELSET_COL1_DGV"
        Me.SELSET_COL1_DGV.ReadOnly = True
        Me.SELSET_COL1_DGV.Width = 80
        '
        'SELSET_COL2_DGV
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.SELSET_COL2_DGV.DefaultCellStyle = DataGridViewCellStyle3
        Me.SELSET_COL2_DGV.HeaderText = "Col2"
        Me.SELSET_COL2_DGV.Name = "SELSET_COL2_DGV"
        Me.SELSET_COL2_DGV.ReadOnly = True
        Me.SELSET_COL2_DGV.Width = 80
        '
        'SETLIST_BTN
        '
        Me.SETLIST_BTN.Enabled = False
        Me.SETLIST_BTN.Location = New System.Drawing.Point(409, 21)
        Me.SETLIST_BTN.Name = "SETLIST_BTN"
        Me.SETLIST_BTN.Size = New System.Drawing.Size(86, 24)
        Me.SETLIST_BTN.TabIndex = 7
        Me.SETLIST_BTN.Text = "_Liste des Sets"
        Me.SETLIST_BTN.UseVisualStyleBackColor = True
        '
        'SELSET_LAB
        '
        Me.SELSET_LAB.AutoSize = True
        Me.SELSET_LAB.Enabled = False
        Me.SELSET_LAB.Location = New System.Drawing.Point(12, 27)
        Me.SELSET_LAB.Name = "SELSET_LAB"
        Me.SELSET_LAB.Size = New System.Drawing.Size(70, 13)
        Me.SELSET_LAB.TabIndex = 5
        Me.SELSET_LAB.Text = "_Set proposé"
        '
        'MF_Cancel_BTN
        '
        Me.MF_Cancel_BTN.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.MF_Cancel_BTN.Enabled = False
        Me.MF_Cancel_BTN.Location = New System.Drawing.Point(416, 245)
        Me.MF_Cancel_BTN.Name = "MF_Cancel_BTN"
        Me.MF_Cancel_BTN.Size = New System.Drawing.Size(80, 25)
        Me.MF_Cancel_BTN.TabIndex = 4
        Me.MF_Cancel_BTN.Text = "_Annuler"
        Me.MF_Cancel_BTN.UseVisualStyleBackColor = True
        '
        'MF_OK_BTN
        '
        Me.MF_OK_BTN.Enabled = False
        Me.MF_OK_BTN.Location = New System.Drawing.Point(330, 245)
        Me.MF_OK_BTN.Name = "MF_OK_BTN"
        Me.MF_OK_BTN.Size = New System.Drawing.Size(80, 25)
        Me.MF_OK_BTN.TabIndex = 3
        Me.MF_OK_BTN.Text = "_Ok"
        Me.MF_OK_BTN.UseVisualStyleBackColor = True
        '
        'GDS_GBX
        '
        Me.GDS_GBX.Controls.Add(Me.GDS_DGV)
        Me.GDS_GBX.Location = New System.Drawing.Point(15, 45)
        Me.GDS_GBX.Name = "GDS_GBX"
        Me.GDS_GBX.Size = New System.Drawing.Size(480, 130)
        Me.GDS_GBX.TabIndex = 0
        Me.GDS_GBX.TabStop = False
        '
        'GDS_DGV
        '
        Me.GDS_DGV.AllowUserToAddRows = False
        Me.GDS_DGV.AllowUserToDeleteRows = False
        Me.GDS_DGV.AllowUserToResizeColumns = False
        Me.GDS_DGV.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GDS_DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.GDS_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GDS_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GROUP_COL_DGV, Me.AMOUNTSET_COL_DGV, Me.ESTIMATE_COL_DGV, Me.UNUSED_COL_DGV, Me.SUPPLEMENT_COL_DGV})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GDS_DGV.DefaultCellStyle = DataGridViewCellStyle5
        Me.GDS_DGV.Enabled = False
        Me.GDS_DGV.Location = New System.Drawing.Point(6, 12)
        Me.GDS_DGV.MultiSelect = False
        Me.GDS_DGV.Name = "GDS_DGV"
        Me.GDS_DGV.ReadOnly = True
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GDS_DGV.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.GDS_DGV.RowHeadersVisible = False
        Me.GDS_DGV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GDS_DGV.Size = New System.Drawing.Size(468, 112)
        Me.GDS_DGV.TabIndex = 0
        '
        'GROUP_COL_DGV
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        Me.GROUP_COL_DGV.DefaultCellStyle = DataGridViewCellStyle7
        Me.GROUP_COL_DGV.HeaderText = "_Rubrique"
        Me.GROUP_COL_DGV.Name = "GROUP_COL_DGV"
        Me.GROUP_COL_DGV.ReadOnly = True
        Me.GROUP_COL_DGV.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GROUP_COL_DGV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GROUP_COL_DGV.Width = 120
        '
        'AMOUNTSET_COL_DGV
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        Me.AMOUNTSET_COL_DGV.DefaultCellStyle = DataGridViewCellStyle8
        Me.AMOUNTSET_COL_DGV.HeaderText = "_Montant"
        Me.AMOUNTSET_COL_DGV.Name = "AMOUNTSET_COL_DGV"
        Me.AMOUNTSET_COL_DGV.ReadOnly = True
        Me.AMOUNTSET_COL_DGV.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AMOUNTSET_COL_DGV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AMOUNTSET_COL_DGV.Width = 101
        '
        'ESTIMATE_COL_DGV
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        Me.ESTIMATE_COL_DGV.DefaultCellStyle = DataGridViewCellStyle9
        Me.ESTIMATE_COL_DGV.HeaderText = "_Devis"
        Me.ESTIMATE_COL_DGV.Name = "ESTIMATE_COL_DGV"
        Me.ESTIMATE_COL_DGV.ReadOnly = True
        Me.ESTIMATE_COL_DGV.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ESTIMATE_COL_DGV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ESTIMATE_COL_DGV.Width = 80
        '
        'UNUSED_COL_DGV
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Black
        Me.UNUSED_COL_DGV.DefaultCellStyle = DataGridViewCellStyle10
        Me.UNUSED_COL_DGV.HeaderText = "_Non utilisé"
        Me.UNUSED_COL_DGV.Name = "UNUSED_COL_DGV"
        Me.UNUSED_COL_DGV.ReadOnly = True
        Me.UNUSED_COL_DGV.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.UNUSED_COL_DGV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.UNUSED_COL_DGV.Width = 80
        '
        'SUPPLEMENT_COL_DGV
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Black
        Me.SUPPLEMENT_COL_DGV.DefaultCellStyle = DataGridViewCellStyle11
        Me.SUPPLEMENT_COL_DGV.HeaderText = "_Supplément"
        Me.SUPPLEMENT_COL_DGV.Name = "SUPPLEMENT_COL_DGV"
        Me.SUPPLEMENT_COL_DGV.ReadOnly = True
        Me.SUPPLEMENT_COL_DGV.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SUPPLEMENT_COL_DGV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SUPPLEMENT_COL_DGV.Width = 80
        '
        'TOTALESTIMATE_GBX
        '
        Me.TOTALESTIMATE_GBX.Controls.Add(Me.TOTALAMOUNTESTIMATE_TBX)
        Me.TOTALESTIMATE_GBX.Controls.Add(Me.TOTALAMOUNTESTIMATE_LAB)
        Me.TOTALESTIMATE_GBX.Controls.Add(Me.SETDISCOUNT_TBX)
        Me.TOTALESTIMATE_GBX.Controls.Add(Me.SETELEMENT_TBX)
        Me.TOTALESTIMATE_GBX.Controls.Add(Me.SETDISCOUNT_LAB)
        Me.TOTALESTIMATE_GBX.Controls.Add(Me.SETELEMENT_LAB)
        Me.TOTALESTIMATE_GBX.Location = New System.Drawing.Point(6, 254)
        Me.TOTALESTIMATE_GBX.Name = "TOTALESTIMATE_GBX"
        Me.TOTALESTIMATE_GBX.Size = New System.Drawing.Size(219, 115)
        Me.TOTALESTIMATE_GBX.TabIndex = 2
        Me.TOTALESTIMATE_GBX.TabStop = False
        Me.TOTALESTIMATE_GBX.Text = "Devis"
        '
        'TOTALAMOUNTESTIMATE_TBX
        '
        Me.TOTALAMOUNTESTIMATE_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.TOTALAMOUNTESTIMATE_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.TOTALAMOUNTESTIMATE_TBX.Location = New System.Drawing.Point(133, 81)
        Me.TOTALAMOUNTESTIMATE_TBX.Name = "TOTALAMOUNTESTIMATE_TBX"
        Me.TOTALAMOUNTESTIMATE_TBX.ReadOnly = True
        Me.TOTALAMOUNTESTIMATE_TBX.Size = New System.Drawing.Size(80, 20)
        Me.TOTALAMOUNTESTIMATE_TBX.TabIndex = 12
        Me.TOTALAMOUNTESTIMATE_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TOTALAMOUNTESTIMATE_LAB
        '
        Me.TOTALAMOUNTESTIMATE_LAB.AutoSize = True
        Me.TOTALAMOUNTESTIMATE_LAB.Location = New System.Drawing.Point(6, 83)
        Me.TOTALAMOUNTESTIMATE_LAB.Name = "TOTALAMOUNTESTIMATE_LAB"
        Me.TOTALAMOUNTESTIMATE_LAB.Size = New System.Drawing.Size(92, 13)
        Me.TOTALAMOUNTESTIMATE_LAB.TabIndex = 4
        Me.TOTALAMOUNTESTIMATE_LAB.Text = "= Valeur du devis:"
        '
        'SETDISCOUNT_TBX
        '
        Me.SETDISCOUNT_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.SETDISCOUNT_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.SETDISCOUNT_TBX.Location = New System.Drawing.Point(133, 55)
        Me.SETDISCOUNT_TBX.Name = "SETDISCOUNT_TBX"
        Me.SETDISCOUNT_TBX.ReadOnly = True
        Me.SETDISCOUNT_TBX.Size = New System.Drawing.Size(80, 20)
        Me.SETDISCOUNT_TBX.TabIndex = 9
        Me.SETDISCOUNT_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SETELEMENT_TBX
        '
        Me.SETELEMENT_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.SETELEMENT_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.SETELEMENT_TBX.Location = New System.Drawing.Point(133, 30)
        Me.SETELEMENT_TBX.Name = "SETELEMENT_TBX"
        Me.SETELEMENT_TBX.ReadOnly = True
        Me.SETELEMENT_TBX.Size = New System.Drawing.Size(80, 20)
        Me.SETELEMENT_TBX.TabIndex = 8
        Me.SETELEMENT_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SETDISCOUNT_LAB
        '
        Me.SETDISCOUNT_LAB.AutoSize = True
        Me.SETDISCOUNT_LAB.Location = New System.Drawing.Point(6, 57)
        Me.SETDISCOUNT_LAB.Name = "SETDISCOUNT_LAB"
        Me.SETDISCOUNT_LAB.Size = New System.Drawing.Size(51, 13)
        Me.SETDISCOUNT_LAB.TabIndex = 1
        Me.SETDISCOUNT_LAB.Text = "- Remise:"
        '
        'SETELEMENT_LAB
        '
        Me.SETELEMENT_LAB.AutoSize = True
        Me.SETELEMENT_LAB.Location = New System.Drawing.Point(6, 32)
        Me.SETELEMENT_LAB.Name = "SETELEMENT_LAB"
        Me.SETELEMENT_LAB.Size = New System.Drawing.Size(73, 13)
        Me.SETELEMENT_LAB.TabIndex = 0
        Me.SETELEMENT_LAB.Text = "Totaux InSitu:"
        '
        'TOTALDISCOUNT_GBX
        '
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.USEDSETDISCOUNT_TBX)
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.UNUSEDSETDISCOUNT_TBX)
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.MAXSETDISCOUNT_TBX)
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.SETPRICE_TBX)
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.USEDSETDISCOUNT_LAB)
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.UNUSEDSETDISCOUNT_LAB)
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.MAXSETDISCOUNT_LAB)
        Me.TOTALDISCOUNT_GBX.Controls.Add(Me.SETPRICE_LAB)
        Me.TOTALDISCOUNT_GBX.Location = New System.Drawing.Point(6, 56)
        Me.TOTALDISCOUNT_GBX.Name = "TOTALDISCOUNT_GBX"
        Me.TOTALDISCOUNT_GBX.Size = New System.Drawing.Size(219, 161)
        Me.TOTALDISCOUNT_GBX.TabIndex = 1
        Me.TOTALDISCOUNT_GBX.TabStop = False
        Me.TOTALDISCOUNT_GBX.Text = "Remises"
        '
        'USEDSETDISCOUNT_TBX
        '
        Me.USEDSETDISCOUNT_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.USEDSETDISCOUNT_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.USEDSETDISCOUNT_TBX.Location = New System.Drawing.Point(133, 129)
        Me.USEDSETDISCOUNT_TBX.Name = "USEDSETDISCOUNT_TBX"
        Me.USEDSETDISCOUNT_TBX.ReadOnly = True
        Me.USEDSETDISCOUNT_TBX.Size = New System.Drawing.Size(80, 20)
        Me.USEDSETDISCOUNT_TBX.TabIndex = 7
        Me.USEDSETDISCOUNT_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UNUSEDSETDISCOUNT_TBX
        '
        Me.UNUSEDSETDISCOUNT_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.UNUSEDSETDISCOUNT_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.UNUSEDSETDISCOUNT_TBX.Location = New System.Drawing.Point(133, 99)
        Me.UNUSEDSETDISCOUNT_TBX.Name = "UNUSEDSETDISCOUNT_TBX"
        Me.UNUSEDSETDISCOUNT_TBX.ReadOnly = True
        Me.UNUSEDSETDISCOUNT_TBX.Size = New System.Drawing.Size(80, 20)
        Me.UNUSEDSETDISCOUNT_TBX.TabIndex = 6
        Me.UNUSEDSETDISCOUNT_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MAXSETDISCOUNT_TBX
        '
        Me.MAXSETDISCOUNT_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.MAXSETDISCOUNT_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.MAXSETDISCOUNT_TBX.Location = New System.Drawing.Point(133, 69)
        Me.MAXSETDISCOUNT_TBX.Name = "MAXSETDISCOUNT_TBX"
        Me.MAXSETDISCOUNT_TBX.ReadOnly = True
        Me.MAXSETDISCOUNT_TBX.Size = New System.Drawing.Size(80, 20)
        Me.MAXSETDISCOUNT_TBX.TabIndex = 5
        Me.MAXSETDISCOUNT_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SETPRICE_TBX
        '
        Me.SETPRICE_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.SETPRICE_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.SETPRICE_TBX.Location = New System.Drawing.Point(133, 39)
        Me.SETPRICE_TBX.Name = "SETPRICE_TBX"
        Me.SETPRICE_TBX.ReadOnly = True
        Me.SETPRICE_TBX.Size = New System.Drawing.Size(80, 20)
        Me.SETPRICE_TBX.TabIndex = 4
        Me.SETPRICE_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'USEDSETDISCOUNT_LAB
        '
        Me.USEDSETDISCOUNT_LAB.AutoSize = True
        Me.USEDSETDISCOUNT_LAB.Location = New System.Drawing.Point(6, 132)
        Me.USEDSETDISCOUNT_LAB.Name = "USEDSETDISCOUNT_LAB"
        Me.USEDSETDISCOUNT_LAB.Size = New System.Drawing.Size(89, 13)
        Me.USEDSETDISCOUNT_LAB.TabIndex = 3
        Me.USEDSETDISCOUNT_LAB.Text = "= Remise utilisée:"
        '
        'UNUSEDSETDISCOUNT_LAB
        '
        Me.UNUSEDSETDISCOUNT_LAB.AutoSize = True
        Me.UNUSEDSETDISCOUNT_LAB.Location = New System.Drawing.Point(6, 102)
        Me.UNUSEDSETDISCOUNT_LAB.Name = "UNUSEDSETDISCOUNT_LAB"
        Me.UNUSEDSETDISCOUNT_LAB.Size = New System.Drawing.Size(94, 13)
        Me.UNUSEDSETDISCOUNT_LAB.TabIndex = 2
        Me.UNUSEDSETDISCOUNT_LAB.Text = "- Remise inutilisée:"
        '
        'MAXSETDISCOUNT_LAB
        '
        Me.MAXSETDISCOUNT_LAB.AutoSize = True
        Me.MAXSETDISCOUNT_LAB.Location = New System.Drawing.Point(6, 72)
        Me.MAXSETDISCOUNT_LAB.Name = "MAXSETDISCOUNT_LAB"
        Me.MAXSETDISCOUNT_LAB.Size = New System.Drawing.Size(91, 13)
        Me.MAXSETDISCOUNT_LAB.TabIndex = 1
        Me.MAXSETDISCOUNT_LAB.Text = "Remise maximale:"
        '
        'SETPRICE_LAB
        '
        Me.SETPRICE_LAB.AutoSize = True
        Me.SETPRICE_LAB.Location = New System.Drawing.Point(6, 42)
        Me.SETPRICE_LAB.Name = "SETPRICE_LAB"
        Me.SETPRICE_LAB.Size = New System.Drawing.Size(61, 13)
        Me.SETPRICE_LAB.TabIndex = 0
        Me.SETPRICE_LAB.Text = "Prix du Set:"
        '
        'CORRESPONDINGAUX_TBX
        '
        Me.CORRESPONDINGAUX_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.CORRESPONDINGAUX_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.CORRESPONDINGAUX_TBX.Location = New System.Drawing.Point(758, 771)
        Me.CORRESPONDINGAUX_TBX.Name = "CORRESPONDINGAUX_TBX"
        Me.CORRESPONDINGAUX_TBX.ReadOnly = True
        Me.CORRESPONDINGAUX_TBX.Size = New System.Drawing.Size(80, 20)
        Me.CORRESPONDINGAUX_TBX.TabIndex = 11
        Me.CORRESPONDINGAUX_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AMOUNTELEMENTSET_TBX
        '
        Me.AMOUNTELEMENTSET_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.AMOUNTELEMENTSET_TBX.Cursor = System.Windows.Forms.Cursors.Default
        Me.AMOUNTELEMENTSET_TBX.Location = New System.Drawing.Point(758, 746)
        Me.AMOUNTELEMENTSET_TBX.Name = "AMOUNTELEMENTSET_TBX"
        Me.AMOUNTELEMENTSET_TBX.ReadOnly = True
        Me.AMOUNTELEMENTSET_TBX.Size = New System.Drawing.Size(80, 20)
        Me.AMOUNTELEMENTSET_TBX.TabIndex = 10
        Me.AMOUNTELEMENTSET_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CORRESPONDINGAUX_LAB
        '
        Me.CORRESPONDINGAUX_LAB.AutoSize = True
        Me.CORRESPONDINGAUX_LAB.Enabled = False
        Me.CORRESPONDINGAUX_LAB.Location = New System.Drawing.Point(631, 773)
        Me.CORRESPONDINGAUX_LAB.Name = "CORRESPONDINGAUX_LAB"
        Me.CORRESPONDINGAUX_LAB.Size = New System.Drawing.Size(129, 13)
        Me.CORRESPONDINGAUX_LAB.TabIndex = 3
        Me.CORRESPONDINGAUX_LAB.Text = "_+ Valeur autres éléments"
        '
        'AMOUNTELEMENTSET_LAB
        '
        Me.AMOUNTELEMENTSET_LAB.AutoSize = True
        Me.AMOUNTELEMENTSET_LAB.Enabled = False
        Me.AMOUNTELEMENTSET_LAB.Location = New System.Drawing.Point(631, 748)
        Me.AMOUNTELEMENTSET_LAB.Name = "AMOUNTELEMENTSET_LAB"
        Me.AMOUNTELEMENTSET_LAB.Size = New System.Drawing.Size(117, 13)
        Me.AMOUNTELEMENTSET_LAB.TabIndex = 2
        Me.AMOUNTELEMENTSET_LAB.Text = "_= Valeur des éléments"
        '
        'Place_Discount_CHB
        '
        Me.Place_Discount_CHB.AutoSize = True
        Me.Place_Discount_CHB.Enabled = False
        Me.Place_Discount_CHB.Location = New System.Drawing.Point(193, 11)
        Me.Place_Discount_CHB.Name = "Place_Discount_CHB"
        Me.Place_Discount_CHB.Size = New System.Drawing.Size(170, 17)
        Me.Place_Discount_CHB.TabIndex = 13
        Me.Place_Discount_CHB.Text = "_Appliquer en remise forfaitaire"
        Me.Place_Discount_CHB.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Fichier CSV|*.csv"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Version_TSSL})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 475)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(759, 22)
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Version_TSSL
        '
        Me.Version_TSSL.Name = "Version_TSSL"
        Me.Version_TSSL.Size = New System.Drawing.Size(52, 17)
        Me.Version_TSSL.Text = "Version :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Place_Prorata_CHB)
        Me.GroupBox1.Controls.Add(Me.Place_Discount_CHB)
        Me.GroupBox1.Location = New System.Drawing.Point(48, 802)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(569, 35)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'Place_Prorata_CHB
        '
        Me.Place_Prorata_CHB.AutoSize = True
        Me.Place_Prorata_CHB.Checked = True
        Me.Place_Prorata_CHB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Place_Prorata_CHB.Enabled = False
        Me.Place_Prorata_CHB.Location = New System.Drawing.Point(28, 11)
        Me.Place_Prorata_CHB.Name = "Place_Prorata_CHB"
        Me.Place_Prorata_CHB.Size = New System.Drawing.Size(127, 17)
        Me.Place_Prorata_CHB.TabIndex = 14
        Me.Place_Prorata_CHB.Text = "_Appliquer au prorata"
        Me.Place_Prorata_CHB.UseVisualStyleBackColor = True
        '
        'EuroPtsDisplay_CHB
        '
        Me.EuroPtsDisplay_CHB.AutoSize = True
        Me.EuroPtsDisplay_CHB.Location = New System.Drawing.Point(201, 15)
        Me.EuroPtsDisplay_CHB.Name = "EuroPtsDisplay_CHB"
        Me.EuroPtsDisplay_CHB.Size = New System.Drawing.Size(119, 19)
        Me.EuroPtsDisplay_CHB.TabIndex = 11
        Me.EuroPtsDisplay_CHB.Text = "Euros (€) / Points"
        Me.EuroPtsDisplay_CHB.UseVisualStyleBackColor = True
        '
        'CDS2_GBX
        '
        Me.CDS2_GBX.Controls.Add(Me.Translate_BTN)
        Me.CDS2_GBX.Controls.Add(Me.Info_LAB)
        Me.CDS2_GBX.Controls.Add(Me.InfoPurchaseEuroOption_GBX)
        Me.CDS2_GBX.Controls.Add(Me.NPriceListeAdd_BTN)
        Me.CDS2_GBX.Controls.Add(Me.NConfig_BTN)
        Me.CDS2_GBX.Controls.Add(Me.GroupBox4)
        Me.CDS2_GBX.Controls.Add(Me.SelSetValue_GBX)
        Me.CDS2_GBX.Controls.Add(Me.SetList_GBX)
        Me.CDS2_GBX.Controls.Add(Me.Label2)
        Me.CDS2_GBX.Controls.Add(Me.NPriceListeDel_BTN)
        Me.CDS2_GBX.Controls.Add(Me.NPriceListeChoice_CBX)
        Me.CDS2_GBX.Controls.Add(Me.PriceListeChoice_LAB)
        Me.CDS2_GBX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CDS2_GBX.Location = New System.Drawing.Point(12, 12)
        Me.CDS2_GBX.Name = "CDS2_GBX"
        Me.CDS2_GBX.Size = New System.Drawing.Size(733, 452)
        Me.CDS2_GBX.TabIndex = 17
        Me.CDS2_GBX.TabStop = False
        '
        'Translate_BTN
        '
        Me.Translate_BTN.Enabled = False
        Me.Translate_BTN.Location = New System.Drawing.Point(641, 426)
        Me.Translate_BTN.Name = "Translate_BTN"
        Me.Translate_BTN.Size = New System.Drawing.Size(75, 23)
        Me.Translate_BTN.TabIndex = 15
        Me.Translate_BTN.Text = "Traduction"
        Me.Translate_BTN.UseVisualStyleBackColor = True
        Me.Translate_BTN.Visible = False
        '
        'Info_LAB
        '
        Me.Info_LAB.AutoSize = True
        Me.Info_LAB.Location = New System.Drawing.Point(9, 430)
        Me.Info_LAB.Name = "Info_LAB"
        Me.Info_LAB.Size = New System.Drawing.Size(398, 15)
        Me.Info_LAB.TabIndex = 14
        Me.Info_LAB.Text = "* Tous les prix sont HT et hors éco-participations (éco-mobilier et DEEE)"
        '
        'InfoPurchaseEuroOption_GBX
        '
        Me.InfoPurchaseEuroOption_GBX.Controls.Add(Me.Purchase_TBX)
        Me.InfoPurchaseEuroOption_GBX.Controls.Add(Me.NPurchase_CHB)
        Me.InfoPurchaseEuroOption_GBX.Controls.Add(Me.EuroPtsDisplay_CHB)
        Me.InfoPurchaseEuroOption_GBX.Controls.Add(Me.NOption_CHB)
        Me.InfoPurchaseEuroOption_GBX.Location = New System.Drawing.Point(6, 385)
        Me.InfoPurchaseEuroOption_GBX.Name = "InfoPurchaseEuroOption_GBX"
        Me.InfoPurchaseEuroOption_GBX.Size = New System.Drawing.Size(411, 40)
        Me.InfoPurchaseEuroOption_GBX.TabIndex = 13
        Me.InfoPurchaseEuroOption_GBX.TabStop = False
        '
        'Purchase_TBX
        '
        Me.Purchase_TBX.Location = New System.Drawing.Point(102, 13)
        Me.Purchase_TBX.Name = "Purchase_TBX"
        Me.Purchase_TBX.Size = New System.Drawing.Size(86, 21)
        Me.Purchase_TBX.TabIndex = 13
        Me.Purchase_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NPurchase_CHB
        '
        Me.NPurchase_CHB.AutoSize = True
        Me.NPurchase_CHB.Location = New System.Drawing.Point(6, 15)
        Me.NPurchase_CHB.Name = "NPurchase_CHB"
        Me.NPurchase_CHB.Size = New System.Drawing.Size(90, 19)
        Me.NPurchase_CHB.TabIndex = 10
        Me.NPurchase_CHB.Text = "Prix d'achat"
        Me.NPurchase_CHB.UseVisualStyleBackColor = True
        '
        'NOption_CHB
        '
        Me.NOption_CHB.AutoSize = True
        Me.NOption_CHB.Location = New System.Drawing.Point(335, 15)
        Me.NOption_CHB.Name = "NOption_CHB"
        Me.NOption_CHB.Size = New System.Drawing.Size(65, 19)
        Me.NOption_CHB.TabIndex = 12
        Me.NOption_CHB.Text = "Avancé"
        Me.NOption_CHB.UseVisualStyleBackColor = True
        '
        'NPriceListeAdd_BTN
        '
        Me.NPriceListeAdd_BTN.Location = New System.Drawing.Point(457, 14)
        Me.NPriceListeAdd_BTN.Name = "NPriceListeAdd_BTN"
        Me.NPriceListeAdd_BTN.Size = New System.Drawing.Size(75, 25)
        Me.NPriceListeAdd_BTN.TabIndex = 10
        Me.NPriceListeAdd_BTN.Text = "Ajouter"
        Me.NPriceListeAdd_BTN.UseVisualStyleBackColor = True
        '
        'NConfig_BTN
        '
        Me.NConfig_BTN.Location = New System.Drawing.Point(619, 14)
        Me.NConfig_BTN.Name = "NConfig_BTN"
        Me.NConfig_BTN.Size = New System.Drawing.Size(90, 25)
        Me.NConfig_BTN.TabIndex = 11
        Me.NConfig_BTN.Text = "Configuration"
        Me.NConfig_BTN.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.NPlace_Discount_RBN)
        Me.GroupBox4.Controls.Add(Me.NTOTALAMOUNTESTIMATE_TBX)
        Me.GroupBox4.Controls.Add(Me.NPlace_Prorata_RBN)
        Me.GroupBox4.Controls.Add(Me.NSETDISCOUNT_TBX)
        Me.GroupBox4.Controls.Add(Me.NCancel_BTN)
        Me.GroupBox4.Controls.Add(Me.NMAXSETDISCOUNT_TBX)
        Me.GroupBox4.Controls.Add(Me.NOK_BTN)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Location = New System.Drawing.Point(523, 223)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(199, 202)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Application de la remise"
        '
        'NPlace_Discount_RBN
        '
        Me.NPlace_Discount_RBN.AutoSize = True
        Me.NPlace_Discount_RBN.Location = New System.Drawing.Point(10, 132)
        Me.NPlace_Discount_RBN.Name = "NPlace_Discount_RBN"
        Me.NPlace_Discount_RBN.Size = New System.Drawing.Size(122, 19)
        Me.NPlace_Discount_RBN.TabIndex = 14
        Me.NPlace_Discount_RBN.Text = "Remise forfaitaire"
        Me.NPlace_Discount_RBN.UseVisualStyleBackColor = True
        '
        'NTOTALAMOUNTESTIMATE_TBX
        '
        Me.NTOTALAMOUNTESTIMATE_TBX.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.NTOTALAMOUNTESTIMATE_TBX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NTOTALAMOUNTESTIMATE_TBX.Location = New System.Drawing.Point(123, 75)
        Me.NTOTALAMOUNTESTIMATE_TBX.Name = "NTOTALAMOUNTESTIMATE_TBX"
        Me.NTOTALAMOUNTESTIMATE_TBX.ReadOnly = True
        Me.NTOTALAMOUNTESTIMATE_TBX.Size = New System.Drawing.Size(70, 21)
        Me.NTOTALAMOUNTESTIMATE_TBX.TabIndex = 5
        Me.NTOTALAMOUNTESTIMATE_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NPlace_Prorata_RBN
        '
        Me.NPlace_Prorata_RBN.AutoSize = True
        Me.NPlace_Prorata_RBN.Checked = True
        Me.NPlace_Prorata_RBN.Location = New System.Drawing.Point(10, 107)
        Me.NPlace_Prorata_RBN.Name = "NPlace_Prorata_RBN"
        Me.NPlace_Prorata_RBN.Size = New System.Drawing.Size(65, 19)
        Me.NPlace_Prorata_RBN.TabIndex = 12
        Me.NPlace_Prorata_RBN.TabStop = True
        Me.NPlace_Prorata_RBN.Text = "Prorata"
        Me.NPlace_Prorata_RBN.UseVisualStyleBackColor = True
        '
        'NSETDISCOUNT_TBX
        '
        Me.NSETDISCOUNT_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.NSETDISCOUNT_TBX.Location = New System.Drawing.Point(123, 50)
        Me.NSETDISCOUNT_TBX.Name = "NSETDISCOUNT_TBX"
        Me.NSETDISCOUNT_TBX.ReadOnly = True
        Me.NSETDISCOUNT_TBX.Size = New System.Drawing.Size(70, 21)
        Me.NSETDISCOUNT_TBX.TabIndex = 4
        Me.NSETDISCOUNT_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NCancel_BTN
        '
        Me.NCancel_BTN.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NCancel_BTN.Location = New System.Drawing.Point(96, 168)
        Me.NCancel_BTN.Name = "NCancel_BTN"
        Me.NCancel_BTN.Size = New System.Drawing.Size(75, 25)
        Me.NCancel_BTN.TabIndex = 8
        Me.NCancel_BTN.Text = "Annuler"
        Me.NCancel_BTN.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NCancel_BTN.UseVisualStyleBackColor = True
        '
        'NMAXSETDISCOUNT_TBX
        '
        Me.NMAXSETDISCOUNT_TBX.BackColor = System.Drawing.SystemColors.Window
        Me.NMAXSETDISCOUNT_TBX.Location = New System.Drawing.Point(123, 25)
        Me.NMAXSETDISCOUNT_TBX.Name = "NMAXSETDISCOUNT_TBX"
        Me.NMAXSETDISCOUNT_TBX.ReadOnly = True
        Me.NMAXSETDISCOUNT_TBX.Size = New System.Drawing.Size(70, 21)
        Me.NMAXSETDISCOUNT_TBX.TabIndex = 3
        Me.NMAXSETDISCOUNT_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NOK_BTN
        '
        Me.NOK_BTN.Location = New System.Drawing.Point(15, 168)
        Me.NOK_BTN.Name = "NOK_BTN"
        Me.NOK_BTN.Size = New System.Drawing.Size(75, 25)
        Me.NOK_BTN.TabIndex = 7
        Me.NOK_BTN.Text = "Ok"
        Me.NOK_BTN.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Prix de vente :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 15)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Remise appliquée :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Remise max :"
        '
        'SelSetValue_GBX
        '
        Me.SelSetValue_GBX.Controls.Add(Me.WTSet_CHB)
        Me.SelSetValue_GBX.Controls.Add(Me.NGDS_DGV)
        Me.SelSetValue_GBX.Location = New System.Drawing.Point(6, 223)
        Me.SelSetValue_GBX.Name = "SelSetValue_GBX"
        Me.SelSetValue_GBX.Size = New System.Drawing.Size(511, 161)
        Me.SelSetValue_GBX.TabIndex = 6
        Me.SelSetValue_GBX.TabStop = False
        Me.SelSetValue_GBX.Text = "Détails du Set sélectionné"
        '
        'WTSet_CHB
        '
        Me.WTSet_CHB.AutoSize = True
        Me.WTSet_CHB.Location = New System.Drawing.Point(6, 137)
        Me.WTSet_CHB.Name = "WTSet_CHB"
        Me.WTSet_CHB.Size = New System.Drawing.Size(113, 19)
        Me.WTSet_CHB.TabIndex = 1
        Me.WTSet_CHB.Text = "PdT hors du Set"
        Me.WTSet_CHB.UseVisualStyleBackColor = True
        '
        'NGDS_DGV
        '
        Me.NGDS_DGV.AllowUserToAddRows = False
        Me.NGDS_DGV.AllowUserToDeleteRows = False
        Me.NGDS_DGV.AllowUserToResizeRows = False
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.NGDS_DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.NGDS_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.NGDS_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TITLE_COL1_RUB, Me.REFSET_COL2_RUB, Me.DEVISINSITU_COL3_RUB, Me.DIF_COL4_RUB, Me.SUPPL_COL5_RUB})
        Me.NGDS_DGV.Location = New System.Drawing.Point(3, 15)
        Me.NGDS_DGV.Name = "NGDS_DGV"
        Me.NGDS_DGV.ReadOnly = True
        Me.NGDS_DGV.RowHeadersVisible = False
        Me.NGDS_DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.NGDS_DGV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NGDS_DGV.Size = New System.Drawing.Size(505, 113)
        Me.NGDS_DGV.TabIndex = 0
        '
        'TITLE_COL1_RUB
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.Black
        Me.TITLE_COL1_RUB.DefaultCellStyle = DataGridViewCellStyle13
        Me.TITLE_COL1_RUB.HeaderText = "Rubrique"
        Me.TITLE_COL1_RUB.Name = "TITLE_COL1_RUB"
        Me.TITLE_COL1_RUB.ReadOnly = True
        Me.TITLE_COL1_RUB.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TITLE_COL1_RUB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'REFSET_COL2_RUB
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.Black
        Me.REFSET_COL2_RUB.DefaultCellStyle = DataGridViewCellStyle14
        Me.REFSET_COL2_RUB.HeaderText = "B123456"
        Me.REFSET_COL2_RUB.Name = "REFSET_COL2_RUB"
        Me.REFSET_COL2_RUB.ReadOnly = True
        Me.REFSET_COL2_RUB.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.REFSET_COL2_RUB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.REFSET_COL2_RUB.Width = 120
        '
        'DEVISINSITU_COL3_RUB
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.DEVISINSITU_COL3_RUB.DefaultCellStyle = DataGridViewCellStyle15
        Me.DEVISINSITU_COL3_RUB.HeaderText = "Devis InSitu"
        Me.DEVISINSITU_COL3_RUB.Name = "DEVISINSITU_COL3_RUB"
        Me.DEVISINSITU_COL3_RUB.ReadOnly = True
        Me.DEVISINSITU_COL3_RUB.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DEVISINSITU_COL3_RUB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DIF_COL4_RUB
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.Black
        Me.DIF_COL4_RUB.DefaultCellStyle = DataGridViewCellStyle16
        Me.DIF_COL4_RUB.HeaderText = "Non utilsé"
        Me.DIF_COL4_RUB.Name = "DIF_COL4_RUB"
        Me.DIF_COL4_RUB.ReadOnly = True
        Me.DIF_COL4_RUB.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DIF_COL4_RUB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DIF_COL4_RUB.Width = 90
        '
        'SUPPL_COL5_RUB
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Black
        Me.SUPPL_COL5_RUB.DefaultCellStyle = DataGridViewCellStyle17
        Me.SUPPL_COL5_RUB.HeaderText = "Supplément"
        Me.SUPPL_COL5_RUB.Name = "SUPPL_COL5_RUB"
        Me.SUPPL_COL5_RUB.ReadOnly = True
        Me.SUPPL_COL5_RUB.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SUPPL_COL5_RUB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SUPPL_COL5_RUB.Width = 90
        '
        'SetList_GBX
        '
        Me.SetList_GBX.Controls.Add(Me.NSETLIST_DGV)
        Me.SetList_GBX.Location = New System.Drawing.Point(6, 46)
        Me.SetList_GBX.Name = "SetList_GBX"
        Me.SetList_GBX.Size = New System.Drawing.Size(676, 171)
        Me.SetList_GBX.TabIndex = 5
        Me.SetList_GBX.TabStop = False
        Me.SetList_GBX.Text = "Sélection du Set"
        '
        'NSETLIST_DGV
        '
        Me.NSETLIST_DGV.AllowUserToAddRows = False
        Me.NSETLIST_DGV.AllowUserToDeleteRows = False
        Me.NSETLIST_DGV.AllowUserToResizeColumns = False
        Me.NSETLIST_DGV.AllowUserToResizeRows = False
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.NSETLIST_DGV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
        Me.NSETLIST_DGV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.NSETLIST_DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.NSETLIST_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.NSETLIST_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TITLE_COL1_SET, Me.PA_COL2_SET, Me.PV_COL3_SET, Me.DM_COL4_SET, Me.DE_COL5_SET, Me.SEL_COL6_SET, Me.INDEX_COL7_SET})
        Me.NSETLIST_DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NSETLIST_DGV.Location = New System.Drawing.Point(3, 17)
        Me.NSETLIST_DGV.Name = "NSETLIST_DGV"
        Me.NSETLIST_DGV.ReadOnly = True
        Me.NSETLIST_DGV.RowHeadersVisible = False
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NSETLIST_DGV.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.NSETLIST_DGV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NSETLIST_DGV.Size = New System.Drawing.Size(670, 151)
        Me.NSETLIST_DGV.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(326, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 15)
        Me.Label2.TabIndex = 4
        '
        'NPriceListeDel_BTN
        '
        Me.NPriceListeDel_BTN.Location = New System.Drawing.Point(538, 14)
        Me.NPriceListeDel_BTN.Name = "NPriceListeDel_BTN"
        Me.NPriceListeDel_BTN.Size = New System.Drawing.Size(75, 25)
        Me.NPriceListeDel_BTN.TabIndex = 3
        Me.NPriceListeDel_BTN.Text = "Supprimer"
        Me.NPriceListeDel_BTN.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NPriceListeDel_BTN.UseVisualStyleBackColor = True
        '
        'NPriceListeChoice_CBX
        '
        Me.NPriceListeChoice_CBX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NPriceListeChoice_CBX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NPriceListeChoice_CBX.FormattingEnabled = True
        Me.NPriceListeChoice_CBX.Location = New System.Drawing.Point(120, 15)
        Me.NPriceListeChoice_CBX.Name = "NPriceListeChoice_CBX"
        Me.NPriceListeChoice_CBX.Size = New System.Drawing.Size(287, 23)
        Me.NPriceListeChoice_CBX.TabIndex = 1
        '
        'PriceListeChoice_LAB
        '
        Me.PriceListeChoice_LAB.AutoSize = True
        Me.PriceListeChoice_LAB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PriceListeChoice_LAB.Location = New System.Drawing.Point(6, 18)
        Me.PriceListeChoice_LAB.Name = "PriceListeChoice_LAB"
        Me.PriceListeChoice_LAB.Size = New System.Drawing.Size(84, 15)
        Me.PriceListeChoice_LAB.TabIndex = 0
        Me.PriceListeChoice_LAB.Text = "Choix du tarif :"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.Filter = "Fichier CSV|*.csv"
        '
        'Option_GBX
        '
        Me.Option_GBX.Controls.Add(Me.TOTALDISCOUNT_GBX)
        Me.Option_GBX.Controls.Add(Me.TOTALESTIMATE_GBX)
        Me.Option_GBX.Location = New System.Drawing.Point(771, 12)
        Me.Option_GBX.Name = "Option_GBX"
        Me.Option_GBX.Size = New System.Drawing.Size(233, 432)
        Me.Option_GBX.TabIndex = 18
        Me.Option_GBX.TabStop = False
        Me.Option_GBX.Text = "Avancé"
        '
        'TITLE_COL1_SET
        '
        Me.TITLE_COL1_SET.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.Color.Black
        Me.TITLE_COL1_SET.DefaultCellStyle = DataGridViewCellStyle21
        Me.TITLE_COL1_SET.HeaderText = "Set"
        Me.TITLE_COL1_SET.Name = "TITLE_COL1_SET"
        Me.TITLE_COL1_SET.ReadOnly = True
        Me.TITLE_COL1_SET.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TITLE_COL1_SET.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TITLE_COL1_SET.Width = 165
        '
        'PA_COL2_SET
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.Black
        Me.PA_COL2_SET.DefaultCellStyle = DataGridViewCellStyle22
        Me.PA_COL2_SET.HeaderText = "Prix d'achat du Set"
        Me.PA_COL2_SET.Name = "PA_COL2_SET"
        Me.PA_COL2_SET.ReadOnly = True
        Me.PA_COL2_SET.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PA_COL2_SET.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PA_COL2_SET.Visible = False
        '
        'PV_COL3_SET
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "C2"
        DataGridViewCellStyle23.NullValue = Nothing
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.Black
        Me.PV_COL3_SET.DefaultCellStyle = DataGridViewCellStyle23
        Me.PV_COL3_SET.HeaderText = "Prix de vente du Set"
        Me.PV_COL3_SET.Name = "PV_COL3_SET"
        Me.PV_COL3_SET.ReadOnly = True
        Me.PV_COL3_SET.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PV_COL3_SET.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DM_COL4_SET
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "C2"
        DataGridViewCellStyle24.NullValue = Nothing
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.Color.Black
        Me.DM_COL4_SET.DefaultCellStyle = DataGridViewCellStyle24
        Me.DM_COL4_SET.HeaderText = "Meuble(Set - Devis)"
        Me.DM_COL4_SET.Name = "DM_COL4_SET"
        Me.DM_COL4_SET.ReadOnly = True
        Me.DM_COL4_SET.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DM_COL4_SET.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DE_COL5_SET
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "C2"
        DataGridViewCellStyle25.NullValue = Nothing
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.Black
        Me.DE_COL5_SET.DefaultCellStyle = DataGridViewCellStyle25
        Me.DE_COL5_SET.HeaderText = "Electro(Set - Devis)"
        Me.DE_COL5_SET.Name = "DE_COL5_SET"
        Me.DE_COL5_SET.ReadOnly = True
        Me.DE_COL5_SET.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DE_COL5_SET.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SEL_COL6_SET
        '
        Me.SEL_COL6_SET.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.NullValue = False
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.SEL_COL6_SET.DefaultCellStyle = DataGridViewCellStyle26
        Me.SEL_COL6_SET.HeaderText = "Sélection"
        Me.SEL_COL6_SET.Name = "SEL_COL6_SET"
        Me.SEL_COL6_SET.ReadOnly = True
        Me.SEL_COL6_SET.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SEL_COL6_SET.Width = 68
        '
        'INDEX_COL7_SET
        '
        Me.INDEX_COL7_SET.HeaderText = "Index"
        Me.INDEX_COL7_SET.Name = "INDEX_COL7_SET"
        Me.INDEX_COL7_SET.ReadOnly = True
        Me.INDEX_COL7_SET.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.INDEX_COL7_SET.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.INDEX_COL7_SET.Visible = False
        '
        'M_Form
        '
        Me.AcceptButton = Me.NOK_BTN
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.[Font]
        Me.CancelButton = Me.NCancel_BTN
        Me.ClientSize = New System.Drawing.Size(759, 497)
        Me.Controls.Add(Me.Option_GBX)
        Me.Controls.Add(Me.CDS2_GBX)
        Me.Controls.Add(Me.CORRESPONDINGAUX_TBX)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.AMOUNTELEMENTSET_TBX)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.CDS_GBX)
        Me.Controls.Add(Me.CORRESPONDINGAUX_LAB)
        Me.Controls.Add(Me.AMOUNTELEMENTSET_LAB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "M_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "M_Form"
        Me.CDS_GBX.ResumeLayout(False)
        Me.CDS_GBX.PerformLayout()
        CType(Me.SELSET_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GDS_GBX.ResumeLayout(False)
        CType(Me.GDS_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TOTALESTIMATE_GBX.ResumeLayout(False)
        Me.TOTALESTIMATE_GBX.PerformLayout()
        Me.TOTALDISCOUNT_GBX.ResumeLayout(False)
        Me.TOTALDISCOUNT_GBX.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.CDS2_GBX.ResumeLayout(False)
        Me.CDS2_GBX.PerformLayout()
        Me.InfoPurchaseEuroOption_GBX.ResumeLayout(False)
        Me.InfoPurchaseEuroOption_GBX.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.SelSetValue_GBX.ResumeLayout(False)
        Me.SelSetValue_GBX.PerformLayout()
        CType(Me.NGDS_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SetList_GBX.ResumeLayout(False)
        CType(Me.NSETLIST_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Option_GBX.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CDS_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents MF_OK_BTN As System.Windows.Forms.Button
    Friend WithEvents TOTALESTIMATE_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents TOTALDISCOUNT_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents GDS_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents SELSET_LAB As System.Windows.Forms.Label
    Friend WithEvents MF_Cancel_BTN As System.Windows.Forms.Button
    Friend WithEvents USEDSETDISCOUNT_LAB As System.Windows.Forms.Label
    Friend WithEvents UNUSEDSETDISCOUNT_LAB As System.Windows.Forms.Label
    Friend WithEvents MAXSETDISCOUNT_LAB As System.Windows.Forms.Label
    Friend WithEvents SETPRICE_LAB As System.Windows.Forms.Label
    Friend WithEvents MAXSETDISCOUNT_TBX As System.Windows.Forms.TextBox
    Friend WithEvents TOTALAMOUNTESTIMATE_TBX As System.Windows.Forms.TextBox
    Friend WithEvents CORRESPONDINGAUX_TBX As System.Windows.Forms.TextBox
    Friend WithEvents AMOUNTELEMENTSET_TBX As System.Windows.Forms.TextBox
    Friend WithEvents TOTALAMOUNTESTIMATE_LAB As System.Windows.Forms.Label
    Friend WithEvents SETDISCOUNT_TBX As System.Windows.Forms.TextBox
    Friend WithEvents CORRESPONDINGAUX_LAB As System.Windows.Forms.Label
    Friend WithEvents SETELEMENT_TBX As System.Windows.Forms.TextBox
    Friend WithEvents AMOUNTELEMENTSET_LAB As System.Windows.Forms.Label
    Friend WithEvents SETDISCOUNT_LAB As System.Windows.Forms.Label
    Friend WithEvents SETELEMENT_LAB As System.Windows.Forms.Label
    Friend WithEvents SETLIST_BTN As System.Windows.Forms.Button
    Friend WithEvents GDS_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents SELSET_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents MF_Import_BTN As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MF_Setting_BTN As System.Windows.Forms.Button
    Friend WithEvents PurchasePrice_CHB As System.Windows.Forms.CheckBox
    Friend WithEvents SELSET_REF_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SELSET_COL1_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SELSET_COL2_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SETPRICE_TBX As System.Windows.Forms.TextBox
    Friend WithEvents USEDSETDISCOUNT_TBX As System.Windows.Forms.TextBox
    Friend WithEvents UNUSEDSETDISCOUNT_TBX As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Version_TSSL As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Del_BTN As System.Windows.Forms.Button
    Friend WithEvents Place_Discount_CHB As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Place_Prorata_CHB As System.Windows.Forms.CheckBox
    Friend WithEvents CDS2_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents InfoPurchaseEuroOption_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents NPurchase_CHB As System.Windows.Forms.CheckBox
    Friend WithEvents NOption_CHB As System.Windows.Forms.CheckBox
    Friend WithEvents EuroPtsDisplay_CHB As System.Windows.Forms.CheckBox
    Friend WithEvents NPriceListeAdd_BTN As System.Windows.Forms.Button
    Friend WithEvents NConfig_BTN As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents NTOTALAMOUNTESTIMATE_TBX As System.Windows.Forms.TextBox
    Friend WithEvents NSETDISCOUNT_TBX As System.Windows.Forms.TextBox
    Friend WithEvents NCancel_BTN As System.Windows.Forms.Button
    Friend WithEvents NMAXSETDISCOUNT_TBX As System.Windows.Forms.TextBox
    Friend WithEvents NOK_BTN As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SelSetValue_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents NGDS_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents SetList_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents NSETLIST_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NPriceListeDel_BTN As System.Windows.Forms.Button
    Friend WithEvents NPriceListeChoice_CBX As System.Windows.Forms.ComboBox
    Friend WithEvents PriceListeChoice_LAB As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Purchase_TBX As System.Windows.Forms.TextBox
    Friend WithEvents Option_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents NPlace_Discount_RBN As System.Windows.Forms.RadioButton
    Friend WithEvents NPlace_Prorata_RBN As System.Windows.Forms.RadioButton
    Friend WithEvents Info_LAB As System.Windows.Forms.Label
    Friend WithEvents WTSet_CHB As System.Windows.Forms.CheckBox
    Friend WithEvents Translate_BTN As System.Windows.Forms.Button
    Friend WithEvents GROUP_COL_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AMOUNTSET_COL_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ESTIMATE_COL_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UNUSED_COL_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SUPPLEMENT_COL_DGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TITLE_COL1_RUB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents REFSET_COL2_RUB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DEVISINSITU_COL3_RUB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DIF_COL4_RUB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SUPPL_COL5_RUB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TITLE_COL1_SET As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PA_COL2_SET As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PV_COL3_SET As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DM_COL4_SET As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DE_COL5_SET As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SEL_COL6_SET As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents INDEX_COL7_SET As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
