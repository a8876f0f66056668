<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SL_Form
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SETLIST_DGV = New System.Windows.Forms.DataGridView()
        Me.CancelSetList_BTN = New System.Windows.Forms.Button()
        Me.OkSetList_BTN = New System.Windows.Forms.Button()
        Me.SETLIST_COL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NONE_COL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRICELIST_COL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.INDEX_COL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SETLIST_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SETLIST_DGV
        '
        Me.SETLIST_DGV.AllowUserToAddRows = False
        Me.SETLIST_DGV.AllowUserToDeleteRows = False
        Me.SETLIST_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SETLIST_DGV.ColumnHeadersVisible = False
        Me.SETLIST_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SETLIST_COL, Me.NONE_COL, Me.PRICELIST_COL, Me.INDEX_COL})
        Me.SETLIST_DGV.Location = New System.Drawing.Point(12, 12)
        Me.SETLIST_DGV.Name = "SETLIST_DGV"
        Me.SETLIST_DGV.ReadOnly = True
        Me.SETLIST_DGV.RowHeadersVisible = False
        Me.SETLIST_DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SETLIST_DGV.Size = New System.Drawing.Size(288, 143)
        Me.SETLIST_DGV.TabIndex = 0
        '
        'CancelSetList_BTN
        '
        Me.CancelSetList_BTN.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelSetList_BTN.Location = New System.Drawing.Point(157, 161)
        Me.CancelSetList_BTN.Name = "CancelSetList_BTN"
        Me.CancelSetList_BTN.Size = New System.Drawing.Size(53, 24)
        Me.CancelSetList_BTN.TabIndex = 1
        Me.CancelSetList_BTN.Text = "Annuler"
        Me.CancelSetList_BTN.UseVisualStyleBackColor = True
        '
        'OkSetList_BTN
        '
        Me.OkSetList_BTN.Location = New System.Drawing.Point(98, 161)
        Me.OkSetList_BTN.Name = "OkSetList_BTN"
        Me.OkSetList_BTN.Size = New System.Drawing.Size(53, 24)
        Me.OkSetList_BTN.TabIndex = 2
        Me.OkSetList_BTN.Text = "Ok"
        Me.OkSetList_BTN.UseVisualStyleBackColor = True
        '
        'SETLIST_COL
        '
        Me.SETLIST_COL.HeaderText = "Column1"
        Me.SETLIST_COL.Name = "SETLIST_COL"
        Me.SETLIST_COL.ReadOnly = True
        '
        'NONE_COL
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NONE_COL.DefaultCellStyle = DataGridViewCellStyle2
        Me.NONE_COL.HeaderText = "Column2"
        Me.NONE_COL.Name = "NONE_COL"
        Me.NONE_COL.ReadOnly = True
        Me.NONE_COL.Width = 80
        '
        'PRICELIST_COL
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PRICELIST_COL.DefaultCellStyle = DataGridViewCellStyle3
        Me.PRICELIST_COL.HeaderText = "Column3"
        Me.PRICELIST_COL.Name = "PRICELIST_COL"
        Me.PRICELIST_COL.ReadOnly = True
        Me.PRICELIST_COL.Width = 80
        '
        'INDEX_COL
        '
        Me.INDEX_COL.HeaderText = "Column4"
        Me.INDEX_COL.Name = "INDEX_COL"
        Me.INDEX_COL.ReadOnly = True
        Me.INDEX_COL.Visible = False
        '
        'SL_Form
        '
        Me.AcceptButton = Me.OkSetList_BTN
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelSetList_BTN
        Me.ClientSize = New System.Drawing.Size(312, 193)
        Me.Controls.Add(Me.OkSetList_BTN)
        Me.Controls.Add(Me.CancelSetList_BTN)
        Me.Controls.Add(Me.SETLIST_DGV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SL_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des Sets"
        CType(Me.SETLIST_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SETLIST_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents CancelSetList_BTN As System.Windows.Forms.Button
    Friend WithEvents OkSetList_BTN As System.Windows.Forms.Button
    Friend WithEvents SETLIST_COL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NONE_COL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRICELIST_COL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents INDEX_COL As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
