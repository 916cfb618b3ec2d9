<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FenVersion
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip As System.Windows.Forms.ToolTip
    Public WithEvents LblVersion As System.Windows.Forms.Label
    Public WithEvents LblProduit As System.Windows.Forms.Label
    Public WithEvents LblAuteur As System.Windows.Forms.Label
    Public WithEvents LblTitre As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents BtnOK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FenVersion))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkAideDemarrage = New System.Windows.Forms.CheckBox()
        Me.ChkInfoBulles = New System.Windows.Forms.CheckBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.LblContact = New System.Windows.Forms.Label()
        Me.LblSite = New System.Windows.Forms.LinkLabel()
        Me.Icone = New System.Windows.Forms.PictureBox()
        Me.LblTypeDev = New System.Windows.Forms.Label()
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.LblProduit = New System.Windows.Forms.Label()
        Me.LblAuteur = New System.Windows.Forms.Label()
        Me.LblTitre = New System.Windows.Forms.Label()
        Me.TexteFichier = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnRaZ = New System.Windows.Forms.Button()
        Me.ChkVersion = New System.Windows.Forms.CheckBox()
        Me.ChkAide = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblLangage = New System.Windows.Forms.Label()
        Me.LstLangages = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Frame1.SuspendLayout()
        CType(Me.Icone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'ChkAideDemarrage
        '
        Me.ChkAideDemarrage.AutoSize = True
        Me.ChkAideDemarrage.Location = New System.Drawing.Point(24, 23)
        Me.ChkAideDemarrage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkAideDemarrage.Name = "ChkAideDemarrage"
        Me.ChkAideDemarrage.Size = New System.Drawing.Size(171, 21)
        Me.ChkAideDemarrage.TabIndex = 0
        Me.ChkAideDemarrage.Text = "Version au démarrage"
        Me.ToolTip.SetToolTip(Me.ChkAideDemarrage, "Affiche la version au démarrage de l'application")
        Me.ChkAideDemarrage.UseVisualStyleBackColor = True
        '
        'ChkInfoBulles
        '
        Me.ChkInfoBulles.AutoSize = True
        Me.ChkInfoBulles.Location = New System.Drawing.Point(24, 53)
        Me.ChkInfoBulles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkInfoBulles.Name = "ChkInfoBulles"
        Me.ChkInfoBulles.Size = New System.Drawing.Size(95, 21)
        Me.ChkInfoBulles.TabIndex = 2
        Me.ChkInfoBulles.Text = "Info Bulles"
        Me.ToolTip.SetToolTip(Me.ChkInfoBulles, "Affiche ou masque les info-bulles pour toutes les fenêtres")
        Me.ChkInfoBulles.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOK.Image = CType(resources.GetObject("BtnOK.Image"), System.Drawing.Image)
        Me.BtnOK.Location = New System.Drawing.Point(137, 22)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOK.Size = New System.Drawing.Size(93, 37)
        Me.BtnOK.TabIndex = 0
        Me.BtnOK.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.LblContact)
        Me.Frame1.Controls.Add(Me.LblSite)
        Me.Frame1.Controls.Add(Me.Icone)
        Me.Frame1.Controls.Add(Me.LblTypeDev)
        Me.Frame1.Controls.Add(Me.LblVersion)
        Me.Frame1.Controls.Add(Me.LblProduit)
        Me.Frame1.Controls.Add(Me.LblAuteur)
        Me.Frame1.Controls.Add(Me.LblTitre)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(13, 10)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(369, 242)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        'LblContact
        '
        Me.LblContact.Location = New System.Drawing.Point(12, 149)
        Me.LblContact.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblContact.Name = "LblContact"
        Me.LblContact.Size = New System.Drawing.Size(347, 22)
        Me.LblContact.TabIndex = 4
        Me.LblContact.Text = "Contact"
        Me.LblContact.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblSite
        '
        Me.LblSite.Location = New System.Drawing.Point(12, 181)
        Me.LblSite.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSite.Name = "LblSite"
        Me.LblSite.Size = New System.Drawing.Size(347, 22)
        Me.LblSite.TabIndex = 5
        Me.LblSite.TabStop = True
        Me.LblSite.Text = "Site"
        Me.LblSite.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Icone
        '
        Me.Icone.Location = New System.Drawing.Point(153, 20)
        Me.Icone.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Icone.Name = "Icone"
        Me.Icone.Size = New System.Drawing.Size(63, 49)
        Me.Icone.TabIndex = 8
        Me.Icone.TabStop = False
        '
        'LblTypeDev
        '
        Me.LblTypeDev.Location = New System.Drawing.Point(12, 213)
        Me.LblTypeDev.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblTypeDev.Name = "LblTypeDev"
        Me.LblTypeDev.Size = New System.Drawing.Size(347, 22)
        Me.LblTypeDev.TabIndex = 6
        Me.LblTypeDev.Text = "Développé en"
        Me.LblTypeDev.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblVersion
        '
        Me.LblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.LblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVersion.ForeColor = System.Drawing.Color.Black
        Me.LblVersion.Location = New System.Drawing.Point(229, 20)
        Me.LblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblVersion.Size = New System.Drawing.Size(129, 21)
        Me.LblVersion.TabIndex = 1
        Me.LblVersion.Text = "Version"
        Me.LblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblProduit
        '
        Me.LblProduit.BackColor = System.Drawing.SystemColors.Control
        Me.LblProduit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblProduit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProduit.ForeColor = System.Drawing.Color.Black
        Me.LblProduit.Location = New System.Drawing.Point(11, 20)
        Me.LblProduit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblProduit.Name = "LblProduit"
        Me.LblProduit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblProduit.Size = New System.Drawing.Size(113, 21)
        Me.LblProduit.TabIndex = 0
        Me.LblProduit.Text = "Produit"
        '
        'LblAuteur
        '
        Me.LblAuteur.BackColor = System.Drawing.SystemColors.Control
        Me.LblAuteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAuteur.ForeColor = System.Drawing.Color.Black
        Me.LblAuteur.Location = New System.Drawing.Point(12, 117)
        Me.LblAuteur.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblAuteur.Name = "LblAuteur"
        Me.LblAuteur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAuteur.Size = New System.Drawing.Size(347, 22)
        Me.LblAuteur.TabIndex = 3
        Me.LblAuteur.Text = "Auteur"
        Me.LblAuteur.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblTitre
        '
        Me.LblTitre.BackColor = System.Drawing.SystemColors.Control
        Me.LblTitre.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTitre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitre.ForeColor = System.Drawing.Color.Black
        Me.LblTitre.Location = New System.Drawing.Point(12, 85)
        Me.LblTitre.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblTitre.Name = "LblTitre"
        Me.LblTitre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTitre.Size = New System.Drawing.Size(347, 22)
        Me.LblTitre.TabIndex = 2
        Me.LblTitre.Text = "Titre"
        Me.LblTitre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TexteFichier
        '
        Me.TexteFichier.Location = New System.Drawing.Point(400, 15)
        Me.TexteFichier.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TexteFichier.Multiline = True
        Me.TexteFichier.Name = "TexteFichier"
        Me.TexteFichier.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexteFichier.Size = New System.Drawing.Size(525, 546)
        Me.TexteFichier.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnRaZ)
        Me.GroupBox1.Controls.Add(Me.ChkVersion)
        Me.GroupBox1.Controls.Add(Me.ChkAide)
        Me.GroupBox1.Controls.Add(Me.ChkInfoBulles)
        Me.GroupBox1.Controls.Add(Me.ChkAideDemarrage)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 338)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(369, 140)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'BtnRaZ
        '
        Me.BtnRaZ.Location = New System.Drawing.Point(249, 46)
        Me.BtnRaZ.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BtnRaZ.Name = "BtnRaZ"
        Me.BtnRaZ.Size = New System.Drawing.Size(93, 60)
        Me.BtnRaZ.TabIndex = 4
        Me.BtnRaZ.Text = "raz"
        Me.BtnRaZ.UseVisualStyleBackColor = True
        '
        'ChkVersion
        '
        Me.ChkVersion.AutoSize = True
        Me.ChkVersion.Location = New System.Drawing.Point(24, 112)
        Me.ChkVersion.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkVersion.Name = "ChkVersion"
        Me.ChkVersion.Size = New System.Drawing.Size(78, 21)
        Me.ChkVersion.TabIndex = 3
        Me.ChkVersion.Text = "Version"
        Me.ChkVersion.UseVisualStyleBackColor = True
        '
        'ChkAide
        '
        Me.ChkAide.AutoSize = True
        Me.ChkAide.Checked = True
        Me.ChkAide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAide.Location = New System.Drawing.Point(25, 82)
        Me.ChkAide.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkAide.Name = "ChkAide"
        Me.ChkAide.Size = New System.Drawing.Size(58, 21)
        Me.ChkAide.TabIndex = 1
        Me.ChkAide.Text = "Aide"
        Me.ChkAide.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LblLangage)
        Me.GroupBox2.Controls.Add(Me.LstLangages)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 252)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(369, 86)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'LblLangage
        '
        Me.LblLangage.Location = New System.Drawing.Point(93, 21)
        Me.LblLangage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblLangage.Name = "LblLangage"
        Me.LblLangage.Size = New System.Drawing.Size(183, 21)
        Me.LblLangage.TabIndex = 0
        Me.LblLangage.Text = "langage"
        Me.LblLangage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstLangages
        '
        Me.LstLangages.BackColor = System.Drawing.SystemColors.Window
        Me.LstLangages.Cursor = System.Windows.Forms.Cursors.Default
        Me.LstLangages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LstLangages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LstLangages.Location = New System.Drawing.Point(93, 41)
        Me.LstLangages.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LstLangages.Name = "LstLangages"
        Me.LstLangages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LstLangages.Size = New System.Drawing.Size(181, 24)
        Me.LstLangages.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.BtnOK)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 486)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(369, 75)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'FenVersion
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BtnOK
        Me.ClientSize = New System.Drawing.Size(943, 577)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TexteFichier)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Location = New System.Drawing.Point(156, 109)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FenVersion"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "Fr"
        Me.Frame1.ResumeLayout(False)
        CType(Me.Icone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblTypeDev As System.Windows.Forms.Label
    Friend WithEvents Icone As System.Windows.Forms.PictureBox
    Friend WithEvents ChkAideDemarrage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkInfoBulles As System.Windows.Forms.CheckBox
    Friend WithEvents TexteFichier As System.Windows.Forms.TextBox
    Friend WithEvents LblSite As System.Windows.Forms.LinkLabel
    Friend WithEvents LblContact As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkVersion As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAide As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblLangage As System.Windows.Forms.Label
    Public WithEvents LstLangages As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnRaZ As System.Windows.Forms.Button
#End Region
End Class
