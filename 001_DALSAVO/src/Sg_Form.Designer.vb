<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sg_Form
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
        Me.Brut_LAB = New System.Windows.Forms.Label()
        Me.Brut_TBX = New System.Windows.Forms.TextBox()
        Me.RemBrut_LAB = New System.Windows.Forms.Label()
        Me.RemBrut_TBX = New System.Windows.Forms.TextBox()
        Me.TotalBrut_LAB = New System.Windows.Forms.Label()
        Me.TotalBrut_TBX = New System.Windows.Forms.TextBox()
        Me.Net_LAB = New System.Windows.Forms.Label()
        Me.Net_TBX = New System.Windows.Forms.TextBox()
        Me.RemNet_LAB = New System.Windows.Forms.Label()
        Me.RemNet_TBX = New System.Windows.Forms.TextBox()
        Me.TotalNet_LAB = New System.Windows.Forms.Label()
        Me.TotalNet_TBX = New System.Windows.Forms.TextBox()
        Me.CoefVenteSet_LAB = New System.Windows.Forms.Label()
        Me.CoefVenteSet_TBX = New System.Windows.Forms.TextBox()
        Me.TotalVenteSet_LAB = New System.Windows.Forms.Label()
        Me.TotalVenteSet_TBX = New System.Windows.Forms.TextBox()
        Me.DefaultSelection_GBX = New System.Windows.Forms.GroupBox()
        Me.SetCheapest_RBN = New System.Windows.Forms.RadioButton()
        Me.SetBest_RBN = New System.Windows.Forms.RadioButton()
        Me.OkSetting_BTN = New System.Windows.Forms.Button()
        Me.CancelSetting_BTN = New System.Windows.Forms.Button()
        Me.DefaultSelection_GBX.SuspendLayout()
        Me.SuspendLayout()
        '
        'Brut_LAB
        '
        Me.Brut_LAB.AutoSize = True
        Me.Brut_LAB.Location = New System.Drawing.Point(12, 15)
        Me.Brut_LAB.Name = "Brut_LAB"
        Me.Brut_LAB.Size = New System.Drawing.Size(120, 13)
        Me.Brut_LAB.TabIndex = 0
        Me.Brut_LAB.Text = "Prix brut :"
        '
        'Brut_TBX
        '
        Me.Brut_TBX.Location = New System.Drawing.Point(150, 12)
        Me.Brut_TBX.Name = "Brut_TBX"
        Me.Brut_TBX.ReadOnly = True
        Me.Brut_TBX.Size = New System.Drawing.Size(100, 20)
        Me.Brut_TBX.TabIndex = 1
        Me.Brut_TBX.Text = "0"
        Me.Brut_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RemBrut_LAB
        '
        Me.RemBrut_LAB.AutoSize = True
        Me.RemBrut_LAB.Location = New System.Drawing.Point(12, 41)
        Me.RemBrut_LAB.Name = "RemBrut_LAB"
        Me.RemBrut_LAB.Size = New System.Drawing.Size(120, 13)
        Me.RemBrut_LAB.TabIndex = 2
        Me.RemBrut_LAB.Text = "Remise brute (%) :"
        '
        'RemBrut_TBX
        '
        Me.RemBrut_TBX.Location = New System.Drawing.Point(150, 38)
        Me.RemBrut_TBX.Name = "RemBrut_TBX"
        Me.RemBrut_TBX.Size = New System.Drawing.Size(100, 20)
        Me.RemBrut_TBX.TabIndex = 3
        Me.RemBrut_TBX.Text = "0"
        Me.RemBrut_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalBrut_LAB
        '
        Me.TotalBrut_LAB.AutoSize = True
        Me.TotalBrut_LAB.Location = New System.Drawing.Point(12, 67)
        Me.TotalBrut_LAB.Name = "TotalBrut_LAB"
        Me.TotalBrut_LAB.Size = New System.Drawing.Size(120, 13)
        Me.TotalBrut_LAB.TabIndex = 4
        Me.TotalBrut_LAB.Text = "Total brut :"
        '
        'TotalBrut_TBX
        '
        Me.TotalBrut_TBX.Location = New System.Drawing.Point(150, 64)
        Me.TotalBrut_TBX.Name = "TotalBrut_TBX"
        Me.TotalBrut_TBX.ReadOnly = True
        Me.TotalBrut_TBX.Size = New System.Drawing.Size(100, 20)
        Me.TotalBrut_TBX.TabIndex = 5
        Me.TotalBrut_TBX.Text = "0"
        Me.TotalBrut_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Net_LAB
        '
        Me.Net_LAB.AutoSize = True
        Me.Net_LAB.Location = New System.Drawing.Point(12, 93)
        Me.Net_LAB.Name = "Net_LAB"
        Me.Net_LAB.Size = New System.Drawing.Size(120, 13)
        Me.Net_LAB.TabIndex = 6
        Me.Net_LAB.Text = "Prix net :"
        '
        'Net_TBX
        '
        Me.Net_TBX.Location = New System.Drawing.Point(150, 90)
        Me.Net_TBX.Name = "Net_TBX"
        Me.Net_TBX.ReadOnly = True
        Me.Net_TBX.Size = New System.Drawing.Size(100, 20)
        Me.Net_TBX.TabIndex = 7
        Me.Net_TBX.Text = "0"
        Me.Net_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RemNet_LAB
        '
        Me.RemNet_LAB.AutoSize = True
        Me.RemNet_LAB.Location = New System.Drawing.Point(12, 119)
        Me.RemNet_LAB.Name = "RemNet_LAB"
        Me.RemNet_LAB.Size = New System.Drawing.Size(120, 13)
        Me.RemNet_LAB.TabIndex = 8
        Me.RemNet_LAB.Text = "Remise nette (%) :"
        '
        'RemNet_TBX
        '
        Me.RemNet_TBX.Location = New System.Drawing.Point(150, 116)
        Me.RemNet_TBX.Name = "RemNet_TBX"
        Me.RemNet_TBX.Size = New System.Drawing.Size(100, 20)
        Me.RemNet_TBX.TabIndex = 9
        Me.RemNet_TBX.Text = "0"
        Me.RemNet_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalNet_LAB
        '
        Me.TotalNet_LAB.AutoSize = True
        Me.TotalNet_LAB.Location = New System.Drawing.Point(12, 145)
        Me.TotalNet_LAB.Name = "TotalNet_LAB"
        Me.TotalNet_LAB.Size = New System.Drawing.Size(120, 13)
        Me.TotalNet_LAB.TabIndex = 10
        Me.TotalNet_LAB.Text = "Total net :"
        '
        'TotalNet_TBX
        '
        Me.TotalNet_TBX.Location = New System.Drawing.Point(150, 142)
        Me.TotalNet_TBX.Name = "TotalNet_TBX"
        Me.TotalNet_TBX.ReadOnly = True
        Me.TotalNet_TBX.Size = New System.Drawing.Size(100, 20)
        Me.TotalNet_TBX.TabIndex = 11
        Me.TotalNet_TBX.Text = "0"
        Me.TotalNet_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CoefVenteSet_LAB
        '
        Me.CoefVenteSet_LAB.AutoSize = True
        Me.CoefVenteSet_LAB.Location = New System.Drawing.Point(12, 171)
        Me.CoefVenteSet_LAB.Name = "CoefVenteSet_LAB"
        Me.CoefVenteSet_LAB.Size = New System.Drawing.Size(120, 13)
        Me.CoefVenteSet_LAB.TabIndex = 12
        Me.CoefVenteSet_LAB.Text = "Coefficient de vente :"
        '
        'CoefVenteSet_TBX
        '
        Me.CoefVenteSet_TBX.Location = New System.Drawing.Point(150, 168)
        Me.CoefVenteSet_TBX.Name = "CoefVenteSet_TBX"
        Me.CoefVenteSet_TBX.Size = New System.Drawing.Size(100, 20)
        Me.CoefVenteSet_TBX.TabIndex = 13
        Me.CoefVenteSet_TBX.Text = "1"
        Me.CoefVenteSet_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalVenteSet_LAB
        '
        Me.TotalVenteSet_LAB.AutoSize = True
        Me.TotalVenteSet_LAB.Location = New System.Drawing.Point(12, 197)
        Me.TotalVenteSet_LAB.Name = "TotalVenteSet_LAB"
        Me.TotalVenteSet_LAB.Size = New System.Drawing.Size(120, 13)
        Me.TotalVenteSet_LAB.TabIndex = 14
        Me.TotalVenteSet_LAB.Text = "Prix de vente du set :"
        '
        'TotalVenteSet_TBX
        '
        Me.TotalVenteSet_TBX.Location = New System.Drawing.Point(150, 194)
        Me.TotalVenteSet_TBX.Name = "TotalVenteSet_TBX"
        Me.TotalVenteSet_TBX.ReadOnly = True
        Me.TotalVenteSet_TBX.Size = New System.Drawing.Size(100, 20)
        Me.TotalVenteSet_TBX.TabIndex = 15
        Me.TotalVenteSet_TBX.Text = "0"
        Me.TotalVenteSet_TBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DefaultSelection_GBX
        '
        Me.DefaultSelection_GBX.Controls.Add(Me.SetCheapest_RBN)
        Me.DefaultSelection_GBX.Controls.Add(Me.SetBest_RBN)
        Me.DefaultSelection_GBX.Location = New System.Drawing.Point(12, 220)
        Me.DefaultSelection_GBX.Name = "DefaultSelection_GBX"
        Me.DefaultSelection_GBX.Size = New System.Drawing.Size(238, 68)
        Me.DefaultSelection_GBX.TabIndex = 16
        Me.DefaultSelection_GBX.TabStop = False
        Me.DefaultSelection_GBX.Text = "Set proposé par défaut"
        '
        'SetCheapest_RBN
        '
        Me.SetCheapest_RBN.AutoSize = True
        Me.SetCheapest_RBN.Checked = True
        Me.SetCheapest_RBN.Location = New System.Drawing.Point(12, 19)
        Me.SetCheapest_RBN.Name = "SetCheapest_RBN"
        Me.SetCheapest_RBN.Size = New System.Drawing.Size(130, 17)
        Me.SetCheapest_RBN.TabIndex = 0
        Me.SetCheapest_RBN.TabStop = True
        Me.SetCheapest_RBN.Text = "Le set le moins cher"
        Me.SetCheapest_RBN.UseVisualStyleBackColor = True
        '
        'SetBest_RBN
        '
        Me.SetBest_RBN.AutoSize = True
        Me.SetBest_RBN.Location = New System.Drawing.Point(12, 42)
        Me.SetBest_RBN.Name = "SetBest_RBN"
        Me.SetBest_RBN.Size = New System.Drawing.Size(130, 17)
        Me.SetBest_RBN.TabIndex = 1
        Me.SetBest_RBN.Text = "Le set le plus proche de la scène"
        Me.SetBest_RBN.UseVisualStyleBackColor = True
        '
        'OkSetting_BTN
        '
        Me.OkSetting_BTN.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkSetting_BTN.Location = New System.Drawing.Point(138, 298)
        Me.OkSetting_BTN.Name = "OkSetting_BTN"
        Me.OkSetting_BTN.Size = New System.Drawing.Size(53, 24)
        Me.OkSetting_BTN.TabIndex = 17
        Me.OkSetting_BTN.Text = "Ok"
        Me.OkSetting_BTN.UseVisualStyleBackColor = True
        '
        'CancelSetting_BTN
        '
        Me.CancelSetting_BTN.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelSetting_BTN.Location = New System.Drawing.Point(197, 298)
        Me.CancelSetting_BTN.Name = "CancelSetting_BTN"
        Me.CancelSetting_BTN.Size = New System.Drawing.Size(53, 24)
        Me.CancelSetting_BTN.TabIndex = 18
        Me.CancelSetting_BTN.Text = "Annuler"
        Me.CancelSetting_BTN.UseVisualStyleBackColor = True
        '
        'Sg_Form
        '
        Me.AcceptButton = Me.OkSetting_BTN
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelSetting_BTN
        Me.ClientSize = New System.Drawing.Size(262, 334)
        Me.Controls.Add(Me.CancelSetting_BTN)
        Me.Controls.Add(Me.OkSetting_BTN)
        Me.Controls.Add(Me.DefaultSelection_GBX)
        Me.Controls.Add(Me.TotalVenteSet_TBX)
        Me.Controls.Add(Me.TotalVenteSet_LAB)
        Me.Controls.Add(Me.CoefVenteSet_TBX)
        Me.Controls.Add(Me.CoefVenteSet_LAB)
        Me.Controls.Add(Me.TotalNet_TBX)
        Me.Controls.Add(Me.TotalNet_LAB)
        Me.Controls.Add(Me.RemNet_TBX)
        Me.Controls.Add(Me.RemNet_LAB)
        Me.Controls.Add(Me.Net_TBX)
        Me.Controls.Add(Me.Net_LAB)
        Me.Controls.Add(Me.TotalBrut_TBX)
        Me.Controls.Add(Me.TotalBrut_LAB)
        Me.Controls.Add(Me.RemBrut_TBX)
        Me.Controls.Add(Me.RemBrut_LAB)
        Me.Controls.Add(Me.Brut_TBX)
        Me.Controls.Add(Me.Brut_LAB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sg_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration"
        Me.DefaultSelection_GBX.ResumeLayout(False)
        Me.DefaultSelection_GBX.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Brut_LAB As System.Windows.Forms.Label
    Friend WithEvents Brut_TBX As System.Windows.Forms.TextBox
    Friend WithEvents RemBrut_LAB As System.Windows.Forms.Label
    Friend WithEvents RemBrut_TBX As System.Windows.Forms.TextBox
    Friend WithEvents TotalBrut_LAB As System.Windows.Forms.Label
    Friend WithEvents TotalBrut_TBX As System.Windows.Forms.TextBox
    Friend WithEvents Net_LAB As System.Windows.Forms.Label
    Friend WithEvents Net_TBX As System.Windows.Forms.TextBox
    Friend WithEvents RemNet_LAB As System.Windows.Forms.Label
    Friend WithEvents RemNet_TBX As System.Windows.Forms.TextBox
    Friend WithEvents TotalNet_LAB As System.Windows.Forms.Label
    Friend WithEvents TotalNet_TBX As System.Windows.Forms.TextBox
    Friend WithEvents CoefVenteSet_LAB As System.Windows.Forms.Label
    Friend WithEvents CoefVenteSet_TBX As System.Windows.Forms.TextBox
    Friend WithEvents TotalVenteSet_LAB As System.Windows.Forms.Label
    Friend WithEvents TotalVenteSet_TBX As System.Windows.Forms.TextBox
    Friend WithEvents DefaultSelection_GBX As System.Windows.Forms.GroupBox
    Friend WithEvents SetCheapest_RBN As System.Windows.Forms.RadioButton
    Friend WithEvents SetBest_RBN As System.Windows.Forms.RadioButton
    Friend WithEvents OkSetting_BTN As System.Windows.Forms.Button
    Friend WithEvents CancelSetting_BTN As System.Windows.Forms.Button
End Class
