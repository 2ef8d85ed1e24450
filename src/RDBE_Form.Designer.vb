Partial Class RDBE_Form
    Inherits System.Windows.Forms.Form

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents bQuit As System.Windows.Forms.Button
    Friend WithEvents lLangue As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cbLangue As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents bSuppr As System.Windows.Forms.Button
    Friend WithEvents bRename As System.Windows.Forms.Button
    Friend WithEvents bExport As System.Windows.Forms.Button
    Friend WithEvents bImport As System.Windows.Forms.Button
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lbDBList As System.Windows.Forms.ListBox
    Friend WithEvents bRefresh As System.Windows.Forms.Button
    Friend WithEvents gbEdit As System.Windows.Forms.GroupBox
    Friend WithEvents tbRugbymen As System.Windows.Forms.TabPage
    Friend WithEvents lEdit As System.Windows.Forms.Label
    Friend WithEvents tbEquipe As System.Windows.Forms.TabPage
    Friend WithEvents dgPoste As System.Windows.Forms.DataGrid
    Friend WithEvents tbPays As System.Windows.Forms.TabPage
    Friend WithEvents tbStade As System.Windows.Forms.TabPage
    Friend WithEvents tbMaillotCouleur As System.Windows.Forms.TabPage
    Friend WithEvents dgEquipe As System.Windows.Forms.DataGrid
    Friend WithEvents tbPoste As System.Windows.Forms.TabPage
    Friend WithEvents dgRugbymen As System.Windows.Forms.DataGrid
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents dgPays As System.Windows.Forms.DataGrid
    Friend WithEvents dgStade As System.Windows.Forms.DataGrid
    Friend WithEvents dgMaillotCouleur As System.Windows.Forms.DataGrid
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tbSponsor As System.Windows.Forms.TabPage
    Friend WithEvents dgSponsor As System.Windows.Forms.DataGrid
    Friend WithEvents bEditExcel As System.Windows.Forms.Button
    Friend WithEvents bImportExcel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lComment As System.Windows.Forms.Label
    Friend WithEvents bGo As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RDBE_Form))
        Me.bQuit = New System.Windows.Forms.Button
        Me.lLangue = New System.Windows.Forms.Label
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.cbLangue = New System.Windows.Forms.ComboBox
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.bSuppr = New System.Windows.Forms.Button
        Me.bRename = New System.Windows.Forms.Button
        Me.bExport = New System.Windows.Forms.Button
        Me.bImport = New System.Windows.Forms.Button
        Me.GroupBox = New System.Windows.Forms.GroupBox
        Me.bImportExcel = New System.Windows.Forms.Button
        Me.lbDBList = New System.Windows.Forms.ListBox
        Me.bRefresh = New System.Windows.Forms.Button
        Me.bEditExcel = New System.Windows.Forms.Button
        Me.lComment = New System.Windows.Forms.Label
        Me.gbEdit = New System.Windows.Forms.GroupBox
        Me.tabControl = New System.Windows.Forms.TabControl
        Me.tbRugbymen = New System.Windows.Forms.TabPage
        Me.dgRugbymen = New System.Windows.Forms.DataGrid
        Me.tbEquipe = New System.Windows.Forms.TabPage
        Me.dgEquipe = New System.Windows.Forms.DataGrid
        Me.tbStade = New System.Windows.Forms.TabPage
        Me.dgStade = New System.Windows.Forms.DataGrid
        Me.tbPays = New System.Windows.Forms.TabPage
        Me.dgPays = New System.Windows.Forms.DataGrid
        Me.tbMaillotCouleur = New System.Windows.Forms.TabPage
        Me.dgMaillotCouleur = New System.Windows.Forms.DataGrid
        Me.tbPoste = New System.Windows.Forms.TabPage
        Me.dgPoste = New System.Windows.Forms.DataGrid
        Me.tbSponsor = New System.Windows.Forms.TabPage
        Me.dgSponsor = New System.Windows.Forms.DataGrid
        Me.lEdit = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.bGo = New System.Windows.Forms.Button
        Me.GroupBox.SuspendLayout()
        Me.gbEdit.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tbRugbymen.SuspendLayout()
        CType(Me.dgRugbymen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbEquipe.SuspendLayout()
        CType(Me.dgEquipe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbStade.SuspendLayout()
        CType(Me.dgStade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPays.SuspendLayout()
        CType(Me.dgPays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbMaillotCouleur.SuspendLayout()
        CType(Me.dgMaillotCouleur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPoste.SuspendLayout()
        CType(Me.dgPoste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbSponsor.SuspendLayout()
        CType(Me.dgSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bQuit
        '
        Me.bQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bQuit.Location = New System.Drawing.Point(680, 352)
        Me.bQuit.Name = "bQuit"
        Me.bQuit.Size = New System.Drawing.Size(104, 24)
        Me.bQuit.TabIndex = 4
        Me.bQuit.Text = "Quitter"
        '
        'lLangue
        '
        Me.lLangue.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lLangue.Location = New System.Drawing.Point(584, 264)
        Me.lLangue.Name = "lLangue"
        Me.lLangue.Size = New System.Drawing.Size(72, 21)
        Me.lLangue.TabIndex = 0
        Me.lLangue.Text = "Langue"
        Me.lLangue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbLangue
        '
        Me.cbLangue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLangue.Items.AddRange(New Object() {"Français", "English", "Deutsch", "Italiano"})
        Me.cbLangue.Location = New System.Drawing.Point(664, 264)
        Me.cbLangue.Name = "cbLangue"
        Me.cbLangue.Size = New System.Drawing.Size(120, 21)
        Me.cbLangue.TabIndex = 10
        '
        'bSuppr
        '
        Me.bSuppr.Location = New System.Drawing.Point(176, 216)
        Me.bSuppr.Name = "bSuppr"
        Me.bSuppr.Size = New System.Drawing.Size(112, 24)
        Me.bSuppr.TabIndex = 8
        Me.bSuppr.Text = "Supprimer"
        '
        'bRename
        '
        Me.bRename.Location = New System.Drawing.Point(176, 184)
        Me.bRename.Name = "bRename"
        Me.bRename.Size = New System.Drawing.Size(112, 24)
        Me.bRename.TabIndex = 7
        Me.bRename.Text = "Renommer"
        '
        'bExport
        '
        Me.bExport.Location = New System.Drawing.Point(669, 24)
        Me.bExport.Name = "bExport"
        Me.bExport.Size = New System.Drawing.Size(112, 24)
        Me.bExport.TabIndex = 5
        Me.bExport.Text = "Editer"
        '
        'bImport
        '
        Me.bImport.Enabled = False
        Me.bImport.Location = New System.Drawing.Point(176, 48)
        Me.bImport.Name = "bImport"
        Me.bImport.Size = New System.Drawing.Size(112, 24)
        Me.bImport.TabIndex = 6
        Me.bImport.Text = "Sauvegarder"
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.bImportExcel)
        Me.GroupBox.Controls.Add(Me.lbDBList)
        Me.GroupBox.Controls.Add(Me.bRefresh)
        Me.GroupBox.Controls.Add(Me.bRename)
        Me.GroupBox.Controls.Add(Me.bSuppr)
        Me.GroupBox.Controls.Add(Me.bImport)
        Me.GroupBox.Controls.Add(Me.bEditExcel)
        Me.GroupBox.Location = New System.Drawing.Point(493, 8)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(296, 248)
        Me.GroupBox.TabIndex = 11
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "Base de données"
        '
        'bImportExcel
        '
        Me.bImportExcel.Location = New System.Drawing.Point(176, 113)
        Me.bImportExcel.Name = "bImportExcel"
        Me.bImportExcel.Size = New System.Drawing.Size(112, 23)
        Me.bImportExcel.TabIndex = 18
        Me.bImportExcel.Text = "Importer d'Excel"
        '
        'lbDBList
        '
        Me.lbDBList.Location = New System.Drawing.Point(8, 16)
        Me.lbDBList.Name = "lbDBList"
        Me.lbDBList.Size = New System.Drawing.Size(160, 225)
        Me.lbDBList.TabIndex = 13
        '
        'bRefresh
        '
        Me.bRefresh.Location = New System.Drawing.Point(176, 152)
        Me.bRefresh.Name = "bRefresh"
        Me.bRefresh.Size = New System.Drawing.Size(112, 24)
        Me.bRefresh.TabIndex = 12
        Me.bRefresh.Text = "Actualiser"
        '
        'bEditExcel
        '
        Me.bEditExcel.Location = New System.Drawing.Point(176, 80)
        Me.bEditExcel.Name = "bEditExcel"
        Me.bEditExcel.Size = New System.Drawing.Size(112, 23)
        Me.bEditExcel.TabIndex = 17
        Me.bEditExcel.Text = "Exporter pour Excel"
        '
        'lComment
        '
        Me.lComment.Location = New System.Drawing.Point(544, 392)
        Me.lComment.Name = "lComment"
        Me.lComment.Size = New System.Drawing.Size(240, 16)
        Me.lComment.TabIndex = 15
        Me.lComment.Text = "Pro Rugby Database Editor 2005 - V 1.04 Beta"
        '
        'gbEdit
        '
        Me.gbEdit.Controls.Add(Me.tabControl)
        Me.gbEdit.Controls.Add(Me.lEdit)
        Me.gbEdit.Location = New System.Drawing.Point(7, 8)
        Me.gbEdit.Name = "gbEdit"
        Me.gbEdit.Size = New System.Drawing.Size(481, 400)
        Me.gbEdit.TabIndex = 16
        Me.gbEdit.TabStop = False
        Me.gbEdit.Text = "Editer"
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tbRugbymen)
        Me.tabControl.Controls.Add(Me.tbEquipe)
        Me.tabControl.Controls.Add(Me.tbStade)
        Me.tabControl.Controls.Add(Me.tbPays)
        Me.tabControl.Controls.Add(Me.tbMaillotCouleur)
        Me.tabControl.Controls.Add(Me.tbPoste)
        Me.tabControl.Controls.Add(Me.tbSponsor)
        Me.tabControl.Location = New System.Drawing.Point(8, 16)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(464, 376)
        Me.tabControl.TabIndex = 18
        Me.tabControl.Visible = False
        '
        'tbRugbymen
        '
        Me.tbRugbymen.Controls.Add(Me.dgRugbymen)
        Me.tbRugbymen.Location = New System.Drawing.Point(4, 22)
        Me.tbRugbymen.Name = "tbRugbymen"
        Me.tbRugbymen.Size = New System.Drawing.Size(456, 350)
        Me.tbRugbymen.TabIndex = 0
        Me.tbRugbymen.Text = "Rugbymen"
        '
        'dgRugbymen
        '
        Me.dgRugbymen.CaptionVisible = False
        Me.dgRugbymen.DataMember = ""
        Me.dgRugbymen.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRugbymen.Location = New System.Drawing.Point(0, 0)
        Me.dgRugbymen.Name = "dgRugbymen"
        Me.dgRugbymen.Size = New System.Drawing.Size(456, 352)
        Me.dgRugbymen.TabIndex = 17
        '
        'tbEquipe
        '
        Me.tbEquipe.Controls.Add(Me.dgEquipe)
        Me.tbEquipe.Location = New System.Drawing.Point(4, 22)
        Me.tbEquipe.Name = "tbEquipe"
        Me.tbEquipe.Size = New System.Drawing.Size(456, 350)
        Me.tbEquipe.TabIndex = 1
        Me.tbEquipe.Text = "Equipes"
        '
        'dgEquipe
        '
        Me.dgEquipe.CaptionVisible = False
        Me.dgEquipe.DataMember = ""
        Me.dgEquipe.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgEquipe.Location = New System.Drawing.Point(0, 0)
        Me.dgEquipe.Name = "dgEquipe"
        Me.dgEquipe.Size = New System.Drawing.Size(456, 352)
        Me.dgEquipe.TabIndex = 0
        '
        'tbStade
        '
        Me.tbStade.Controls.Add(Me.dgStade)
        Me.tbStade.Location = New System.Drawing.Point(4, 22)
        Me.tbStade.Name = "tbStade"
        Me.tbStade.Size = New System.Drawing.Size(456, 350)
        Me.tbStade.TabIndex = 4
        Me.tbStade.Text = "Stades"
        '
        'dgStade
        '
        Me.dgStade.CaptionVisible = False
        Me.dgStade.DataMember = ""
        Me.dgStade.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgStade.Location = New System.Drawing.Point(0, 0)
        Me.dgStade.Name = "dgStade"
        Me.dgStade.Size = New System.Drawing.Size(456, 352)
        Me.dgStade.TabIndex = 0
        '
        'tbPays
        '
        Me.tbPays.Controls.Add(Me.dgPays)
        Me.tbPays.Location = New System.Drawing.Point(4, 22)
        Me.tbPays.Name = "tbPays"
        Me.tbPays.Size = New System.Drawing.Size(456, 350)
        Me.tbPays.TabIndex = 2
        Me.tbPays.Text = "Pays"
        '
        'dgPays
        '
        Me.dgPays.CaptionVisible = False
        Me.dgPays.DataMember = ""
        Me.dgPays.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgPays.Location = New System.Drawing.Point(0, 0)
        Me.dgPays.Name = "dgPays"
        Me.dgPays.ReadOnly = True
        Me.dgPays.Size = New System.Drawing.Size(456, 352)
        Me.dgPays.TabIndex = 0
        '
        'tbMaillotCouleur
        '
        Me.tbMaillotCouleur.Controls.Add(Me.dgMaillotCouleur)
        Me.tbMaillotCouleur.Location = New System.Drawing.Point(4, 22)
        Me.tbMaillotCouleur.Name = "tbMaillotCouleur"
        Me.tbMaillotCouleur.Size = New System.Drawing.Size(456, 350)
        Me.tbMaillotCouleur.TabIndex = 5
        Me.tbMaillotCouleur.Text = "Couleurs Maillots"
        '
        'dgMaillotCouleur
        '
        Me.dgMaillotCouleur.CaptionVisible = False
        Me.dgMaillotCouleur.DataMember = ""
        Me.dgMaillotCouleur.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMaillotCouleur.Location = New System.Drawing.Point(0, 0)
        Me.dgMaillotCouleur.Name = "dgMaillotCouleur"
        Me.dgMaillotCouleur.ReadOnly = True
        Me.dgMaillotCouleur.Size = New System.Drawing.Size(456, 352)
        Me.dgMaillotCouleur.TabIndex = 0
        '
        'tbPoste
        '
        Me.tbPoste.Controls.Add(Me.dgPoste)
        Me.tbPoste.Location = New System.Drawing.Point(4, 22)
        Me.tbPoste.Name = "tbPoste"
        Me.tbPoste.Size = New System.Drawing.Size(456, 350)
        Me.tbPoste.TabIndex = 6
        Me.tbPoste.Text = "Postes"
        '
        'dgPoste
        '
        Me.dgPoste.CaptionVisible = False
        Me.dgPoste.DataMember = ""
        Me.dgPoste.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgPoste.Location = New System.Drawing.Point(0, 0)
        Me.dgPoste.Name = "dgPoste"
        Me.dgPoste.ReadOnly = True
        Me.dgPoste.Size = New System.Drawing.Size(456, 352)
        Me.dgPoste.TabIndex = 0
        '
        'tbSponsor
        '
        Me.tbSponsor.Controls.Add(Me.dgSponsor)
        Me.tbSponsor.Location = New System.Drawing.Point(4, 22)
        Me.tbSponsor.Name = "tbSponsor"
        Me.tbSponsor.Size = New System.Drawing.Size(456, 350)
        Me.tbSponsor.TabIndex = 7
        Me.tbSponsor.Text = "Sponsors"
        '
        'dgSponsor
        '
        Me.dgSponsor.CaptionVisible = False
        Me.dgSponsor.DataMember = ""
        Me.dgSponsor.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSponsor.Location = New System.Drawing.Point(0, 0)
        Me.dgSponsor.Name = "dgSponsor"
        Me.dgSponsor.ReadOnly = True
        Me.dgSponsor.Size = New System.Drawing.Size(456, 352)
        Me.dgSponsor.TabIndex = 0
        '
        'lEdit
        '
        Me.lEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lEdit.Location = New System.Drawing.Point(3, 16)
        Me.lEdit.Name = "lEdit"
        Me.lEdit.Size = New System.Drawing.Size(475, 381)
        Me.lEdit.TabIndex = 18
        Me.lEdit.Text = "Chargement en cours..."
        Me.lEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(504, 293)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(168, 88)
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'bGo
        '
        Me.bGo.Location = New System.Drawing.Point(680, 304)
        Me.bGo.Name = "bGo"
        Me.bGo.Size = New System.Drawing.Size(104, 24)
        Me.bGo.TabIndex = 17
        Me.bGo.Text = "Lancer le jeu"
        '
        'RDBE_Form
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(794, 416)
        Me.Controls.Add(Me.bGo)
        Me.Controls.Add(Me.gbEdit)
        Me.Controls.Add(Me.lComment)
        Me.Controls.Add(Me.cbLangue)
        Me.Controls.Add(Me.bQuit)
        Me.Controls.Add(Me.lLangue)
        Me.Controls.Add(Me.bExport)
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "RDBE_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rugby Database Editor"
        Me.GroupBox.ResumeLayout(False)
        Me.gbEdit.ResumeLayout(False)
        Me.tabControl.ResumeLayout(False)
        Me.tbRugbymen.ResumeLayout(False)
        CType(Me.dgRugbymen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbEquipe.ResumeLayout(False)
        CType(Me.dgEquipe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbStade.ResumeLayout(False)
        CType(Me.dgStade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPays.ResumeLayout(False)
        CType(Me.dgPays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbMaillotCouleur.ResumeLayout(False)
        CType(Me.dgMaillotCouleur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPoste.ResumeLayout(False)
        CType(Me.dgPoste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbSponsor.ResumeLayout(False)
        CType(Me.dgSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
