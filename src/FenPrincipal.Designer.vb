<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FenPrincipal
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FenPrincipal))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkAnnulation = New System.Windows.Forms.CheckBox()
        Me.BtnRegles = New System.Windows.Forms.Button()
        Me.BtnRAZ = New System.Windows.Forms.Button()
        Me.LstReuss = New System.Windows.Forms.ListView()
        Me.ListeReussColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_3 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_4 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_5 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_6 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_7 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_8 = New System.Windows.Forms.ColumnHeader()
        Me.ListeReussColumnHeader_9 = New System.Windows.Forms.ColumnHeader()
        Me.BtnQuitter = New System.Windows.Forms.Button()
        Me.BtnJouer = New System.Windows.Forms.Button()
        Me.IconeApp = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnVersion = New System.Windows.Forms.Button()
        Me.ChkCompteurs = New System.Windows.Forms.CheckBox()
        Me.ChoixCouleur = New System.Windows.Forms.ColorDialog()
        Me.Tapis = New System.Windows.Forms.Panel()
        Me.ImgDos = New System.Windows.Forms.PictureBox()
        Me.LblNbr3 = New System.Windows.Forms.Label()
        Me.LblNbr2 = New System.Windows.Forms.Label()
        Me.ImgFace2 = New System.Windows.Forms.PictureBox()
        Me.ImgFace1 = New System.Windows.Forms.PictureBox()
        Me.LblNbr1 = New System.Windows.Forms.Label()
        CType(Me.IconeApp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Tapis.SuspendLayout()
        CType(Me.ImgDos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgFace2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgFace1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        Me.ToolTip.Tag = """"""
        '
        'ChkAnnulation
        '
        Me.ChkAnnulation.BackColor = System.Drawing.SystemColors.Control
        Me.ChkAnnulation.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAnnulation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAnnulation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkAnnulation.Location = New System.Drawing.Point(19, 22)
        Me.ChkAnnulation.Margin = New System.Windows.Forms.Padding(4)
        Me.ChkAnnulation.Name = "ChkAnnulation"
        Me.ChkAnnulation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAnnulation.Size = New System.Drawing.Size(277, 26)
        Me.ChkAnnulation.TabIndex = 1
        Me.ChkAnnulation.Text = "Annul"
        Me.ChkAnnulation.UseVisualStyleBackColor = False
        '
        'BtnRegles
        '
        Me.BtnRegles.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRegles.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnRegles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRegles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnRegles.Location = New System.Drawing.Point(29, 362)
        Me.BtnRegles.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnRegles.Name = "BtnRegles"
        Me.BtnRegles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnRegles.Size = New System.Drawing.Size(133, 37)
        Me.BtnRegles.TabIndex = 3
        Me.BtnRegles.Text = "&A"
        Me.BtnRegles.UseVisualStyleBackColor = False
        '
        'BtnRAZ
        '
        Me.BtnRAZ.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRAZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnRAZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRAZ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnRAZ.Location = New System.Drawing.Point(323, 362)
        Me.BtnRAZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnRAZ.Name = "BtnRAZ"
        Me.BtnRAZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnRAZ.Size = New System.Drawing.Size(133, 37)
        Me.BtnRAZ.TabIndex = 4
        Me.BtnRAZ.Text = "&R"
        Me.BtnRAZ.UseVisualStyleBackColor = False
        '
        'LstReuss
        '
        Me.LstReuss.BackColor = System.Drawing.SystemColors.Window
        Me.LstReuss.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ListeReussColumnHeader_1, Me.ListeReussColumnHeader_2, Me.ListeReussColumnHeader_3, Me.ListeReussColumnHeader_4, Me.ListeReussColumnHeader_5, Me.ListeReussColumnHeader_6, Me.ListeReussColumnHeader_7, Me.ListeReussColumnHeader_8, Me.ListeReussColumnHeader_9})
        Me.LstReuss.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstReuss.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LstReuss.FullRowSelect = True
        Me.LstReuss.GridLines = True
        Me.LstReuss.HideSelection = False
        Me.LstReuss.LabelEdit = True
        Me.LstReuss.LabelWrap = False
        Me.LstReuss.Location = New System.Drawing.Point(484, 7)
        Me.LstReuss.Margin = New System.Windows.Forms.Padding(4)
        Me.LstReuss.MultiSelect = False
        Me.LstReuss.Name = "LstReuss"
        Me.LstReuss.Size = New System.Drawing.Size(623, 447)
        Me.LstReuss.TabIndex = 0
        Me.LstReuss.UseCompatibleStateImageBehavior = False
        Me.LstReuss.View = System.Windows.Forms.View.Details
        '
        'ListeReussColumnHeader_1
        '
        Me.ListeReussColumnHeader_1.Text = "N"
        Me.ListeReussColumnHeader_1.Width = 147
        '
        'ListeReussColumnHeader_2
        '
        Me.ListeReussColumnHeader_2.Text = "Num"
        Me.ListeReussColumnHeader_2.Width = 0
        '
        'ListeReussColumnHeader_3
        '
        Me.ListeReussColumnHeader_3.Text = "J"
        Me.ListeReussColumnHeader_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ListeReussColumnHeader_3.Width = 75
        '
        'ListeReussColumnHeader_4
        '
        Me.ListeReussColumnHeader_4.Text = "J"
        Me.ListeReussColumnHeader_4.Width = 0
        '
        'ListeReussColumnHeader_5
        '
        Me.ListeReussColumnHeader_5.Text = "G"
        Me.ListeReussColumnHeader_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ListeReussColumnHeader_5.Width = 75
        '
        'ListeReussColumnHeader_6
        '
        Me.ListeReussColumnHeader_6.Text = "G"
        Me.ListeReussColumnHeader_6.Width = 0
        '
        'ListeReussColumnHeader_7
        '
        Me.ListeReussColumnHeader_7.Text = "C"
        Me.ListeReussColumnHeader_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ListeReussColumnHeader_7.Width = 75
        '
        'ListeReussColumnHeader_8
        '
        Me.ListeReussColumnHeader_8.Text = "C"
        Me.ListeReussColumnHeader_8.Width = 0
        '
        'ListeReussColumnHeader_9
        '
        Me.ListeReussColumnHeader_9.Text = "D"
        Me.ListeReussColumnHeader_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ListeReussColumnHeader_9.Width = 75
        '
        'BtnQuitter
        '
        Me.BtnQuitter.BackColor = System.Drawing.SystemColors.Control
        Me.BtnQuitter.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnQuitter.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnQuitter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnQuitter.Image = CType(resources.GetObject("BtnQuitter.Image"), System.Drawing.Image)
        Me.BtnQuitter.Location = New System.Drawing.Point(29, 417)
        Me.BtnQuitter.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnQuitter.Name = "BtnQuitter"
        Me.BtnQuitter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnQuitter.Size = New System.Drawing.Size(133, 37)
        Me.BtnQuitter.TabIndex = 5
        Me.BtnQuitter.UseVisualStyleBackColor = False
        '
        'BtnJouer
        '
        Me.BtnJouer.BackColor = System.Drawing.SystemColors.Control
        Me.BtnJouer.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnJouer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnJouer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnJouer.Location = New System.Drawing.Point(323, 417)
        Me.BtnJouer.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnJouer.Name = "BtnJouer"
        Me.BtnJouer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnJouer.Size = New System.Drawing.Size(133, 37)
        Me.BtnJouer.TabIndex = 6
        Me.BtnJouer.Text = "&J"
        Me.BtnJouer.UseVisualStyleBackColor = False
        '
        'IconeApp
        '
        Me.IconeApp.Image = CType(resources.GetObject("IconeApp.Image"), System.Drawing.Image)
        Me.IconeApp.Location = New System.Drawing.Point(221, 389)
        Me.IconeApp.Margin = New System.Windows.Forms.Padding(4)
        Me.IconeApp.Name = "IconeApp"
        Me.IconeApp.Size = New System.Drawing.Size(32, 32)
        Me.IconeApp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IconeApp.TabIndex = 10
        Me.IconeApp.TabStop = False
        Me.IconeApp.Tag = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnVersion)
        Me.GroupBox1.Controls.Add(Me.ChkCompteurs)
        Me.GroupBox1.Controls.Add(Me.ChkAnnulation)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 2)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(456, 98)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'BtnVersion
        '
        Me.BtnVersion.BackColor = System.Drawing.SystemColors.Control
        Me.BtnVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnVersion.Image = CType(resources.GetObject("BtnVersion.Image"), System.Drawing.Image)
        Me.BtnVersion.Location = New System.Drawing.Point(344, 32)
        Me.BtnVersion.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnVersion.Name = "BtnVersion"
        Me.BtnVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnVersion.Size = New System.Drawing.Size(80, 43)
        Me.BtnVersion.TabIndex = 4
        Me.BtnVersion.UseVisualStyleBackColor = False
        '
        'ChkCompteurs
        '
        Me.ChkCompteurs.BackColor = System.Drawing.SystemColors.Control
        Me.ChkCompteurs.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCompteurs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCompteurs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkCompteurs.Location = New System.Drawing.Point(19, 55)
        Me.ChkCompteurs.Margin = New System.Windows.Forms.Padding(4)
        Me.ChkCompteurs.Name = "ChkCompteurs"
        Me.ChkCompteurs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCompteurs.Size = New System.Drawing.Size(277, 32)
        Me.ChkCompteurs.TabIndex = 2
        Me.ChkCompteurs.Text = "Compt"
        Me.ChkCompteurs.UseVisualStyleBackColor = False
        '
        'ChoixCouleur
        '
        Me.ChoixCouleur.AnyColor = True
        Me.ChoixCouleur.FullOpen = True
        Me.ChoixCouleur.SolidColorOnly = True
        '
        'Tapis
        '
        Me.Tapis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Tapis.Controls.Add(Me.ImgDos)
        Me.Tapis.Controls.Add(Me.LblNbr3)
        Me.Tapis.Controls.Add(Me.LblNbr2)
        Me.Tapis.Controls.Add(Me.ImgFace2)
        Me.Tapis.Controls.Add(Me.ImgFace1)
        Me.Tapis.Controls.Add(Me.LblNbr1)
        Me.Tapis.Location = New System.Drawing.Point(13, 119)
        Me.Tapis.Margin = New System.Windows.Forms.Padding(4)
        Me.Tapis.Name = "Tapis"
        Me.Tapis.Size = New System.Drawing.Size(455, 223)
        Me.Tapis.TabIndex = 2
        '
        'ImgDos
        '
        Me.ImgDos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ImgDos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ImgDos.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgDos.Location = New System.Drawing.Point(25, 15)
        Me.ImgDos.Margin = New System.Windows.Forms.Padding(0)
        Me.ImgDos.Name = "ImgDos"
        Me.ImgDos.Size = New System.Drawing.Size(110, 160)
        Me.ImgDos.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgDos.TabIndex = 14
        Me.ImgDos.TabStop = False
        '
        'LblNbr3
        '
        Me.LblNbr3.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNbr3.Location = New System.Drawing.Point(325, 185)
        Me.LblNbr3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblNbr3.Name = "LblNbr3"
        Me.LblNbr3.Size = New System.Drawing.Size(110, 31)
        Me.LblNbr3.TabIndex = 2
        Me.LblNbr3.Text = "95"
        Me.LblNbr3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblNbr2
        '
        Me.LblNbr2.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNbr2.Location = New System.Drawing.Point(175, 185)
        Me.LblNbr2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblNbr2.Name = "LblNbr2"
        Me.LblNbr2.Size = New System.Drawing.Size(110, 31)
        Me.LblNbr2.TabIndex = 1
        Me.LblNbr2.Text = "52"
        Me.LblNbr2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImgFace2
        '
        Me.ImgFace2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ImgFace2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ImgFace2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgFace2.Location = New System.Drawing.Point(325, 15)
        Me.ImgFace2.Margin = New System.Windows.Forms.Padding(0)
        Me.ImgFace2.Name = "ImgFace2"
        Me.ImgFace2.Size = New System.Drawing.Size(110, 160)
        Me.ImgFace2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgFace2.TabIndex = 16
        Me.ImgFace2.TabStop = False
        '
        'ImgFace1
        '
        Me.ImgFace1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ImgFace1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ImgFace1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgFace1.Location = New System.Drawing.Point(175, 15)
        Me.ImgFace1.Margin = New System.Windows.Forms.Padding(0)
        Me.ImgFace1.Name = "ImgFace1"
        Me.ImgFace1.Size = New System.Drawing.Size(110, 160)
        Me.ImgFace1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgFace1.TabIndex = 15
        Me.ImgFace1.TabStop = False
        '
        'LblNbr1
        '
        Me.LblNbr1.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNbr1.Location = New System.Drawing.Point(25, 185)
        Me.LblNbr1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblNbr1.Name = "LblNbr1"
        Me.LblNbr1.Size = New System.Drawing.Size(110, 31)
        Me.LblNbr1.TabIndex = 0
        Me.LblNbr1.Text = "13"
        Me.LblNbr1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FenPrincipal
        '
        Me.AcceptButton = Me.BtnJouer
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BtnQuitter
        Me.ClientSize = New System.Drawing.Size(1120, 468)
        Me.Controls.Add(Me.Tapis)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.IconeApp)
        Me.Controls.Add(Me.BtnRegles)
        Me.Controls.Add(Me.BtnRAZ)
        Me.Controls.Add(Me.LstReuss)
        Me.Controls.Add(Me.BtnQuitter)
        Me.Controls.Add(Me.BtnJouer)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 23)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FenPrincipal"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = """"""
        Me.Text = "Réussites"
        CType(Me.IconeApp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Tapis.ResumeLayout(False)
        CType(Me.ImgDos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgFace2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgFace1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IconeApp As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChoixCouleur As System.Windows.Forms.ColorDialog
    Friend WithEvents Tapis As System.Windows.Forms.Panel
    Public WithEvents ImgDos As System.Windows.Forms.PictureBox
    Public WithEvents ImgFace1 As System.Windows.Forms.PictureBox
    Friend WithEvents LblNbr1 As System.Windows.Forms.Label
    Public WithEvents ImgFace2 As System.Windows.Forms.PictureBox
    Friend WithEvents LblNbr2 As System.Windows.Forms.Label
    Friend WithEvents LblNbr3 As System.Windows.Forms.Label
    Public WithEvents ChkCompteurs As System.Windows.Forms.CheckBox
    Public WithEvents BtnVersion As System.Windows.Forms.Button
    Public ToolTip As System.Windows.Forms.ToolTip
    Public WithEvents ChkAnnulation As System.Windows.Forms.CheckBox
    Public WithEvents BtnRegles As System.Windows.Forms.Button
    Public WithEvents BtnRAZ As System.Windows.Forms.Button
    Public WithEvents ListeReussColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_4 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_5 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_6 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_7 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_8 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListeReussColumnHeader_9 As System.Windows.Forms.ColumnHeader
    Public WithEvents LstReuss As System.Windows.Forms.ListView
    Public WithEvents BtnQuitter As System.Windows.Forms.Button
    Public WithEvents BtnJouer As System.Windows.Forms.Button
End Class
