<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBestand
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
        Me.components = New System.ComponentModel.Container()
        Dim Label10 As System.Windows.Forms.Label
        Dim Label11 As System.Windows.Forms.Label
        Dim Label12 As System.Windows.Forms.Label
        Dim Label13 As System.Windows.Forms.Label
        Dim Label14 As System.Windows.Forms.Label
        Dim lblMandant As System.Windows.Forms.Label
        Dim Label16 As System.Windows.Forms.Label
        Dim Label17 As System.Windows.Forms.Label
        Dim Label18 As System.Windows.Forms.Label
        Dim Label26 As System.Windows.Forms.Label
        Dim mnuProgramm As System.Windows.Forms.ToolStripMenuItem
        Dim mnuBeenden As System.Windows.Forms.ToolStripMenuItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBestand))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStripInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pg = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusStripDatenbank = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.pnlMISC = New System.Windows.Forms.Panel()
        Me.txtAnzJahre = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtZugangAlterW = New System.Windows.Forms.TextBox()
        Me.txtZugangAnzW = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtStartjahr = New System.Windows.Forms.TextBox()
        Me.txtKorrFaktor = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmbMandantBE = New System.Windows.Forms.ComboBox()
        Me.cmbRichttafel = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtZugangAlterM = New System.Windows.Forms.TextBox()
        Me.txtZugangAnzM = New System.Windows.Forms.TextBox()
        Me.grdBestandsHoch = New System.Windows.Forms.DataGridView()
        mnuProgramm = New System.Windows.Forms.ToolStripMenuItem()
        mnuBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Label10 = New System.Windows.Forms.Label()
        Label11 = New System.Windows.Forms.Label()
        Label12 = New System.Windows.Forms.Label()
        Label13 = New System.Windows.Forms.Label()
        Label14 = New System.Windows.Forms.Label()
        lblMandant = New System.Windows.Forms.Label()
        Label16 = New System.Windows.Forms.Label()
        Label17 = New System.Windows.Forms.Label()
        Label18 = New System.Windows.Forms.Label()
        Label26 = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.pnlMISC.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdBestandsHoch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuProgramm
        '
        mnuProgramm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnuBeenden})
        mnuProgramm.Name = "mnuProgramm"
        mnuProgramm.Size = New System.Drawing.Size(91, 24)
        mnuProgramm.Text = "&Programm"
        '
        'mnuBeenden
        '
        mnuBeenden.Name = "mnuBeenden"
        mnuBeenden.Size = New System.Drawing.Size(142, 26)
        mnuBeenden.Text = "&Beenden"
        AddHandler mnuBeenden.Click, AddressOf Me.mnuBeenden_Click
        '
        'Label10
        '
        Label10.Location = New System.Drawing.Point(14, 12)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(113, 18)
        Label10.TabIndex = 11
        Label10.Text = "Zugang Anzahl weibl."
        Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Label11.Location = New System.Drawing.Point(14, 37)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(113, 18)
        Label11.TabIndex = 13
        Label11.Text = "Zugang Alter"
        Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Label12.Location = New System.Drawing.Point(113, 12)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(16, 18)
        Label12.TabIndex = 17
        Label12.Text = "%"
        Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Label13.Location = New System.Drawing.Point(15, 38)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(52, 18)
        Label13.TabIndex = 15
        Label13.Text = "Startjahr"
        Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Label14.Location = New System.Drawing.Point(15, 12)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(70, 18)
        Label14.TabIndex = 9
        Label14.Text = "Korr.Faktor"
        Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMandant
        '
        lblMandant.Location = New System.Drawing.Point(11, 11)
        lblMandant.Name = "lblMandant"
        lblMandant.Size = New System.Drawing.Size(72, 18)
        lblMandant.TabIndex = 6
        lblMandant.Text = "Mandant:"
        lblMandant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Label16.Location = New System.Drawing.Point(11, 36)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(72, 18)
        Label16.TabIndex = 8
        Label16.Text = "Richttafel:"
        Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Label17.Location = New System.Drawing.Point(14, 12)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(149, 18)
        Label17.TabIndex = 11
        Label17.Text = "Zugang Anzahl männl."
        Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Label18.Location = New System.Drawing.Point(14, 37)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(113, 18)
        Label18.TabIndex = 13
        Label18.Text = "Zugang Alter"
        Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Label26.Location = New System.Drawing.Point(14, 12)
        Label26.Name = "Label26"
        Label26.Size = New System.Drawing.Size(113, 18)
        Label26.TabIndex = 11
        Label26.Text = "Anzahl Jahre"
        Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusStripInfo, Me.pg, Me.StatusStripDatenbank})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 567)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1085, 22)
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 0
        '
        'StatusStripInfo
        '
        Me.StatusStripInfo.Name = "StatusStripInfo"
        Me.StatusStripInfo.Size = New System.Drawing.Size(0, 17)
        '
        'pg
        '
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(500, 16)
        Me.pg.Visible = False
        '
        'StatusStripDatenbank
        '
        Me.StatusStripDatenbank.Name = "StatusStripDatenbank"
        Me.StatusStripDatenbank.Size = New System.Drawing.Size(1070, 17)
        Me.StatusStripDatenbank.Spring = True
        Me.StatusStripDatenbank.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mnuProgramm})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1085, 28)
        Me.MenuStrip1.TabIndex = 101
        '
        'pnlMISC
        '
        Me.pnlMISC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMISC.CausesValidation = False
        Me.pnlMISC.Controls.Add(Me.txtAnzJahre)
        Me.pnlMISC.Controls.Add(Label26)
        Me.pnlMISC.Location = New System.Drawing.Point(898, 27)
        Me.pnlMISC.Name = "pnlMISC"
        Me.pnlMISC.Size = New System.Drawing.Size(186, 70)
        Me.pnlMISC.TabIndex = 14
        Me.pnlMISC.Tag = "Panel"
        '
        'txtAnzJahre
        '
        Me.txtAnzJahre.Location = New System.Drawing.Point(126, 12)
        Me.txtAnzJahre.Name = "txtAnzJahre"
        Me.txtAnzJahre.Size = New System.Drawing.Size(42, 24)
        Me.txtAnzJahre.TabIndex = 0
        Me.txtAnzJahre.Text = "55"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.CausesValidation = False
        Me.Panel5.Controls.Add(Me.txtZugangAlterW)
        Me.Panel5.Controls.Add(Me.txtZugangAnzW)
        Me.Panel5.Controls.Add(Label10)
        Me.Panel5.Controls.Add(Label11)
        Me.Panel5.Location = New System.Drawing.Point(421, 27)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(186, 70)
        Me.Panel5.TabIndex = 8
        Me.Panel5.Tag = "Panel"
        '
        'txtZugangAlterW
        '
        Me.txtZugangAlterW.Location = New System.Drawing.Point(126, 37)
        Me.txtZugangAlterW.MaxLength = 2
        Me.txtZugangAlterW.Name = "txtZugangAlterW"
        Me.txtZugangAlterW.Size = New System.Drawing.Size(42, 24)
        Me.txtZugangAlterW.TabIndex = 1
        '
        'txtZugangAnzW
        '
        Me.txtZugangAnzW.Location = New System.Drawing.Point(126, 12)
        Me.txtZugangAnzW.Name = "txtZugangAnzW"
        Me.txtZugangAnzW.Size = New System.Drawing.Size(42, 24)
        Me.txtZugangAnzW.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.CausesValidation = False
        Me.Panel4.Controls.Add(Me.btnExport)
        Me.Panel4.Controls.Add(Me.btnOK)
        Me.Panel4.Location = New System.Drawing.Point(758, 27)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(134, 70)
        Me.Panel4.TabIndex = 10
        Me.Panel4.Tag = "Panel"
        '
        'btnExport
        '
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.Location = New System.Drawing.Point(24, 36)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(85, 25)
        Me.btnExport.TabIndex = 1
        Me.btnExport.Text = "&Exportieren"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(24, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&Berechnen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.CausesValidation = False
        Me.Panel2.Controls.Add(Label12)
        Me.Panel2.Controls.Add(Me.txtStartjahr)
        Me.Panel2.Controls.Add(Label13)
        Me.Panel2.Controls.Add(Me.txtKorrFaktor)
        Me.Panel2.Controls.Add(Label14)
        Me.Panel2.Location = New System.Drawing.Point(613, 27)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(139, 70)
        Me.Panel2.TabIndex = 9
        Me.Panel2.Tag = "Panel"
        '
        'txtStartjahr
        '
        Me.txtStartjahr.Location = New System.Drawing.Point(76, 37)
        Me.txtStartjahr.MaxLength = 4
        Me.txtStartjahr.Name = "txtStartjahr"
        Me.txtStartjahr.Size = New System.Drawing.Size(42, 24)
        Me.txtStartjahr.TabIndex = 1
        Me.txtStartjahr.Text = "2005"
        '
        'txtKorrFaktor
        '
        Me.txtKorrFaktor.Location = New System.Drawing.Point(76, 12)
        Me.txtKorrFaktor.Name = "txtKorrFaktor"
        Me.txtKorrFaktor.Size = New System.Drawing.Size(31, 24)
        Me.txtKorrFaktor.TabIndex = 0
        Me.txtKorrFaktor.Text = "0"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.CausesValidation = False
        Me.Panel3.Controls.Add(Me.cmbMandantBE)
        Me.Panel3.Controls.Add(Me.cmbRichttafel)
        Me.Panel3.Controls.Add(lblMandant)
        Me.Panel3.Controls.Add(Label16)
        Me.Panel3.Location = New System.Drawing.Point(12, 27)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(211, 70)
        Me.Panel3.TabIndex = 6
        Me.Panel3.Tag = "Panel"
        '
        'cmbMandantBE
        '
        Me.cmbMandantBE.CausesValidation = False
        Me.cmbMandantBE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMandantBE.FormattingEnabled = True
        Me.cmbMandantBE.Location = New System.Drawing.Point(72, 11)
        Me.cmbMandantBE.Name = "cmbMandantBE"
        Me.cmbMandantBE.Size = New System.Drawing.Size(122, 25)
        Me.cmbMandantBE.Sorted = True
        Me.cmbMandantBE.TabIndex = 0
        '
        'cmbRichttafel
        '
        Me.cmbRichttafel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRichttafel.FormattingEnabled = True
        Me.cmbRichttafel.Location = New System.Drawing.Point(72, 36)
        Me.cmbRichttafel.Name = "cmbRichttafel"
        Me.cmbRichttafel.Size = New System.Drawing.Size(122, 25)
        Me.cmbRichttafel.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.CausesValidation = False
        Me.Panel1.Controls.Add(Me.txtZugangAlterM)
        Me.Panel1.Controls.Add(Me.txtZugangAnzM)
        Me.Panel1.Controls.Add(Label17)
        Me.Panel1.Controls.Add(Label18)
        Me.Panel1.Location = New System.Drawing.Point(229, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(186, 70)
        Me.Panel1.TabIndex = 7
        Me.Panel1.Tag = "Panel"
        '
        'txtZugangAlterM
        '
        Me.txtZugangAlterM.Location = New System.Drawing.Point(128, 37)
        Me.txtZugangAlterM.MaxLength = 2
        Me.txtZugangAlterM.Name = "txtZugangAlterM"
        Me.txtZugangAlterM.Size = New System.Drawing.Size(42, 24)
        Me.txtZugangAlterM.TabIndex = 1
        '
        'txtZugangAnzM
        '
        Me.txtZugangAnzM.Location = New System.Drawing.Point(128, 12)
        Me.txtZugangAnzM.Name = "txtZugangAnzM"
        Me.txtZugangAnzM.Size = New System.Drawing.Size(42, 24)
        Me.txtZugangAnzM.TabIndex = 0
        '
        'grdBestandsHoch
        '
        Me.grdBestandsHoch.AllowUserToAddRows = False
        Me.grdBestandsHoch.AllowUserToDeleteRows = False
        Me.grdBestandsHoch.AllowUserToResizeColumns = False
        Me.grdBestandsHoch.AllowUserToResizeRows = False
        Me.grdBestandsHoch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdBestandsHoch.CausesValidation = False
        Me.grdBestandsHoch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdBestandsHoch.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.grdBestandsHoch.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdBestandsHoch.Location = New System.Drawing.Point(12, 103)
        Me.grdBestandsHoch.MultiSelect = False
        Me.grdBestandsHoch.Name = "grdBestandsHoch"
        Me.grdBestandsHoch.ReadOnly = True
        Me.grdBestandsHoch.RowHeadersWidth = 15
        Me.grdBestandsHoch.Size = New System.Drawing.Size(1061, 461)
        Me.grdBestandsHoch.TabIndex = 11
        '
        'frmBestand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(1085, 589)
        Me.Controls.Add(Me.pnlMISC)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.grdBestandsHoch)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(850, 590)
        Me.Name = "frmBestand"
        Me.Text = "Bestandshochrechnung"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlMISC.ResumeLayout(False)
        Me.pnlMISC.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.grdBestandsHoch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStripInfo As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents Panel5 As System.Windows.Forms.Panel
    Private WithEvents txtZugangAlterW As System.Windows.Forms.TextBox
    Private WithEvents txtZugangAnzW As System.Windows.Forms.TextBox
    Private WithEvents Panel4 As System.Windows.Forms.Panel
    Private WithEvents btnExport As System.Windows.Forms.Button
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents txtStartjahr As System.Windows.Forms.TextBox
    Private WithEvents txtKorrFaktor As System.Windows.Forms.TextBox
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents cmbMandantBE As System.Windows.Forms.ComboBox
    Private WithEvents cmbRichttafel As System.Windows.Forms.ComboBox
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents txtZugangAlterM As System.Windows.Forms.TextBox
    Private WithEvents txtZugangAnzM As System.Windows.Forms.TextBox
    Friend WithEvents grdBestandsHoch As System.Windows.Forms.DataGridView
    Private WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Private WithEvents pnlMISC As System.Windows.Forms.Panel
    Private WithEvents txtAnzJahre As System.Windows.Forms.TextBox
    Friend WithEvents pg As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents StatusStripDatenbank As System.Windows.Forms.ToolStripStatusLabel
End Class
