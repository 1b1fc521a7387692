Partial Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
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
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer_DOK_POZ = New System.Windows.Forms.SplitContainer()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Button_Filtruj_DOK = New System.Windows.Forms.Button()
        Me.TextBox_Filtr_DOK = New System.Windows.Forms.TextBox()
        Me.Button_Filtruj_DOK_Kasuj = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView_DOK = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Button_Filtruj_DOK_POZ = New System.Windows.Forms.Button()
        Me.TextBox_Filtr_DOK_POZ = New System.Windows.Forms.TextBox()
        Me.Button_Filtruj_DOK_POZ_Kasuj = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView_DOK_POZ = New System.Windows.Forms.DataGridView()
        Me.SplitContainer_Srodkowy = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.SplitContainer_Skan_Pozycje = New System.Windows.Forms.SplitContainer()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button_WykonajAutomatycznie = New System.Windows.Forms.Button()
        Me.Button_Filtruj_Cechy = New System.Windows.Forms.Button()
        Me.TextBox_Filtr_Cechy = New System.Windows.Forms.TextBox()
        Me.Button_Filtruj_Cechy_Kasuj = New System.Windows.Forms.Button()
        Me.DGV_Cechy = New System.Windows.Forms.DataGridView()
        Me.DGV_Cechy_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Cechy_check = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button_DoDokumentu = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Button_Kasuj_Zaznaczone = New System.Windows.Forms.Button()
        Me.Button_Kasuj_Pozycje = New System.Windows.Forms.Button()
        Me.DGV_Pozycje = New System.Windows.Forms.DataGridView()
        Me.DGV_Pozycje_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Pozycje_RowID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Pozycje_Check = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_Pozycje_Kod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Pozycje_Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Pozycje_Cecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Pozycje_ID_Dostawy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button_Zapisz = New System.Windows.Forms.Button()
        Me.Button_Kasuj_Pozycje_ALL = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridView_DOK_POZ_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_TwrID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_KOD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_Ile_Dni = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_IloscDok = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_Ilosc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_Brakuje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView_DOK_POZ_SKAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer_DOK_POZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_DOK_POZ.Panel1.SuspendLayout()
        Me.SplitContainer_DOK_POZ.Panel2.SuspendLayout()
        Me.SplitContainer_DOK_POZ.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.DataGridView_DOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.DataGridView_DOK_POZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer_Srodkowy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Srodkowy.Panel1.SuspendLayout()
        Me.SplitContainer_Srodkowy.Panel2.SuspendLayout()
        Me.SplitContainer_Srodkowy.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.SplitContainer_Skan_Pozycje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Skan_Pozycje.Panel1.SuspendLayout()
        Me.SplitContainer_Skan_Pozycje.Panel2.SuspendLayout()
        Me.SplitContainer_Skan_Pozycje.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV_Cechy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        CType(Me.DGV_Pozycje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me._Form_Opcje.Location = New System.Drawing.Point(154, 154)
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "SOLLAZO RO 2 WZ - Cechy"
        Me.NotifyIcon1.Visible = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitContainer_DOK_POZ)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(516, 615)
        Me.Panel1.TabIndex = 30
        '
        'SplitContainer_DOK_POZ
        '
        Me.SplitContainer_DOK_POZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_DOK_POZ.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_DOK_POZ.Name = "SplitContainer_DOK_POZ"
        Me.SplitContainer_DOK_POZ.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer_DOK_POZ.Panel1
        '
        Me.SplitContainer_DOK_POZ.Panel1.Controls.Add(Me.Panel8)
        '
        'SplitContainer_DOK_POZ.Panel2
        '
        Me.SplitContainer_DOK_POZ.Panel2.Controls.Add(Me.Panel9)
        Me.SplitContainer_DOK_POZ.Size = New System.Drawing.Size(516, 615)
        Me.SplitContainer_DOK_POZ.SplitterDistance = 306
        Me.SplitContainer_DOK_POZ.TabIndex = 1
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Button_Filtruj_DOK)
        Me.Panel8.Controls.Add(Me.TextBox_Filtr_DOK)
        Me.Panel8.Controls.Add(Me.Button_Filtruj_DOK_Kasuj)
        Me.Panel8.Controls.Add(Me.Label1)
        Me.Panel8.Controls.Add(Me.DataGridView_DOK)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(516, 306)
        Me.Panel8.TabIndex = 0
        '
        'Button_Filtruj_DOK
        '
        Me.Button_Filtruj_DOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Filtruj_DOK.BackgroundImage = CType(resources.GetObject("Button_Filtruj_DOK.BackgroundImage"), System.Drawing.Image)
        Me.Button_Filtruj_DOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Filtruj_DOK.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Filtruj_DOK.Image = CType(resources.GetObject("Button_Filtruj_DOK.Image"), System.Drawing.Image)
        Me.Button_Filtruj_DOK.Location = New System.Drawing.Point(459, 280)
        Me.Button_Filtruj_DOK.Name = "Button_Filtruj_DOK"
        Me.Button_Filtruj_DOK.Size = New System.Drawing.Size(24, 24)
        Me.Button_Filtruj_DOK.TabIndex = 104
        Me.Button_Filtruj_DOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Filtruj_DOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Filtruj_DOK.UseVisualStyleBackColor = True
        '
        'TextBox_Filtr_DOK
        '
        Me.TextBox_Filtr_DOK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Filtr_DOK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_Filtr_DOK.Location = New System.Drawing.Point(3, 283)
        Me.TextBox_Filtr_DOK.Name = "TextBox_Filtr_DOK"
        Me.TextBox_Filtr_DOK.Size = New System.Drawing.Size(450, 20)
        Me.TextBox_Filtr_DOK.TabIndex = 103
        '
        'Button_Filtruj_DOK_Kasuj
        '
        Me.Button_Filtruj_DOK_Kasuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Filtruj_DOK_Kasuj.BackgroundImage = CType(resources.GetObject("Button_Filtruj_DOK_Kasuj.BackgroundImage"), System.Drawing.Image)
        Me.Button_Filtruj_DOK_Kasuj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Filtruj_DOK_Kasuj.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Filtruj_DOK_Kasuj.Image = CType(resources.GetObject("Button_Filtruj_DOK_Kasuj.Image"), System.Drawing.Image)
        Me.Button_Filtruj_DOK_Kasuj.Location = New System.Drawing.Point(489, 280)
        Me.Button_Filtruj_DOK_Kasuj.Name = "Button_Filtruj_DOK_Kasuj"
        Me.Button_Filtruj_DOK_Kasuj.Size = New System.Drawing.Size(24, 24)
        Me.Button_Filtruj_DOK_Kasuj.TabIndex = 102
        Me.Button_Filtruj_DOK_Kasuj.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Filtruj_DOK_Kasuj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Filtruj_DOK_Kasuj.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Dokumenty:"
        '
        'DataGridView_DOK
        '
        Me.DataGridView_DOK.AllowUserToAddRows = False
        Me.DataGridView_DOK.AllowUserToDeleteRows = False
        Me.DataGridView_DOK.AllowUserToResizeColumns = False
        Me.DataGridView_DOK.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightYellow
        Me.DataGridView_DOK.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView_DOK.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView_DOK.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView_DOK.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView_DOK.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_DOK.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView_DOK.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_DOK.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheck, Me.Column1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn1, Me.Column3})
        Me.DataGridView_DOK.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView_DOK.Location = New System.Drawing.Point(3, 21)
        Me.DataGridView_DOK.MultiSelect = False
        Me.DataGridView_DOK.Name = "DataGridView_DOK"
        Me.DataGridView_DOK.RowHeadersVisible = False
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView_DOK.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView_DOK.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_DOK.Size = New System.Drawing.Size(510, 256)
        Me.DataGridView_DOK.TabIndex = 93
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "trn_trnid"
        Me.DataGridViewTextBoxColumn1.HeaderText = "id"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 21
        '
        'DataGridViewCheck
        '
        Me.DataGridViewCheck.HeaderText = " "
        Me.DataGridViewCheck.Name = "DataGridViewCheck"
        Me.DataGridViewCheck.Width = 16
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "trn_podid"
        Me.Column3.HeaderText = "PodID"
        Me.Column3.Name = "Column3"
        Me.Column3.Visible = False
        Me.Column3.Width = 62
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.DataPropertyName = "Realizacja"
        Me.Column1.HeaderText = "R"
        Me.Column1.Name = "Column1"
        Me.Column1.ToolTipText = "Stan realizacji"
        Me.Column1.Width = 20
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Trn_NumerPelny"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn2.HeaderText = "Numer"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 63
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Podmiot"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn3.HeaderText = "Podmiot"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Trn_dataDok"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 55
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Button_Filtruj_DOK_POZ)
        Me.Panel9.Controls.Add(Me.TextBox_Filtr_DOK_POZ)
        Me.Panel9.Controls.Add(Me.Button_Filtruj_DOK_POZ_Kasuj)
        Me.Panel9.Controls.Add(Me.Label2)
        Me.Panel9.Controls.Add(Me.DataGridView_DOK_POZ)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(516, 305)
        Me.Panel9.TabIndex = 2
        '
        'Button_Filtruj_DOK_POZ
        '
        Me.Button_Filtruj_DOK_POZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Filtruj_DOK_POZ.BackgroundImage = CType(resources.GetObject("Button_Filtruj_DOK_POZ.BackgroundImage"), System.Drawing.Image)
        Me.Button_Filtruj_DOK_POZ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Filtruj_DOK_POZ.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Filtruj_DOK_POZ.Image = CType(resources.GetObject("Button_Filtruj_DOK_POZ.Image"), System.Drawing.Image)
        Me.Button_Filtruj_DOK_POZ.Location = New System.Drawing.Point(459, 279)
        Me.Button_Filtruj_DOK_POZ.Name = "Button_Filtruj_DOK_POZ"
        Me.Button_Filtruj_DOK_POZ.Size = New System.Drawing.Size(24, 24)
        Me.Button_Filtruj_DOK_POZ.TabIndex = 104
        Me.Button_Filtruj_DOK_POZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Filtruj_DOK_POZ.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Filtruj_DOK_POZ.UseVisualStyleBackColor = True
        '
        'TextBox_Filtr_DOK_POZ
        '
        Me.TextBox_Filtr_DOK_POZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Filtr_DOK_POZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_Filtr_DOK_POZ.Location = New System.Drawing.Point(3, 282)
        Me.TextBox_Filtr_DOK_POZ.Name = "TextBox_Filtr_DOK_POZ"
        Me.TextBox_Filtr_DOK_POZ.Size = New System.Drawing.Size(450, 20)
        Me.TextBox_Filtr_DOK_POZ.TabIndex = 103
        '
        'Button_Filtruj_DOK_POZ_Kasuj
        '
        Me.Button_Filtruj_DOK_POZ_Kasuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Filtruj_DOK_POZ_Kasuj.BackgroundImage = CType(resources.GetObject("Button_Filtruj_DOK_POZ_Kasuj.BackgroundImage"), System.Drawing.Image)
        Me.Button_Filtruj_DOK_POZ_Kasuj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Filtruj_DOK_POZ_Kasuj.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Filtruj_DOK_POZ_Kasuj.Image = CType(resources.GetObject("Button_Filtruj_DOK_POZ_Kasuj.Image"), System.Drawing.Image)
        Me.Button_Filtruj_DOK_POZ_Kasuj.Location = New System.Drawing.Point(489, 279)
        Me.Button_Filtruj_DOK_POZ_Kasuj.Name = "Button_Filtruj_DOK_POZ_Kasuj"
        Me.Button_Filtruj_DOK_POZ_Kasuj.Size = New System.Drawing.Size(24, 24)
        Me.Button_Filtruj_DOK_POZ_Kasuj.TabIndex = 102
        Me.Button_Filtruj_DOK_POZ_Kasuj.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Filtruj_DOK_POZ_Kasuj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Filtruj_DOK_POZ_Kasuj.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Pozycje:"
        '
        'DataGridView_DOK_POZ
        '
        Me.DataGridView_DOK_POZ.AllowUserToAddRows = False
        Me.DataGridView_DOK_POZ.AllowUserToDeleteRows = False
        Me.DataGridView_DOK_POZ.AllowUserToResizeColumns = False
        Me.DataGridView_DOK_POZ.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.LightYellow
        Me.DataGridView_DOK_POZ.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView_DOK_POZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView_DOK_POZ.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView_DOK_POZ.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView_DOK_POZ.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_DOK_POZ.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView_DOK_POZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_DOK_POZ.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridView_DOK_POZ_ID, Me.DataGridView_DOK_POZ_TwrID, Me.DataGridView_DOK_POZ_KOD, Me.DataGridView_DOK_POZ_Nazwa, Me.DataGridView_DOK_POZ_Ile_Dni, Me.DataGridView_DOK_POZ_IloscDok, Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano, Me.DataGridView_DOK_POZ_Ilosc, Me.DataGridView_DOK_POZ_Brakuje, Me.DataGridView_DOK_POZ_SKAN})
        Me.DataGridView_DOK_POZ.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView_DOK_POZ.Location = New System.Drawing.Point(3, 21)
        Me.DataGridView_DOK_POZ.MultiSelect = False
        Me.DataGridView_DOK_POZ.Name = "DataGridView_DOK_POZ"
        Me.DataGridView_DOK_POZ.RowHeadersVisible = False
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView_DOK_POZ.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView_DOK_POZ.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_DOK_POZ.Size = New System.Drawing.Size(510, 255)
        Me.DataGridView_DOK_POZ.TabIndex = 93
        '
        'SplitContainer_Srodkowy
        '
        Me.SplitContainer_Srodkowy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer_Srodkowy.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer_Srodkowy.Location = New System.Drawing.Point(12, 12)
        Me.SplitContainer_Srodkowy.Name = "SplitContainer_Srodkowy"
        '
        'SplitContainer_Srodkowy.Panel1
        '
        Me.SplitContainer_Srodkowy.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer_Srodkowy.Panel2
        '
        Me.SplitContainer_Srodkowy.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer_Srodkowy.Size = New System.Drawing.Size(1156, 615)
        Me.SplitContainer_Srodkowy.SplitterDistance = 516
        Me.SplitContainer_Srodkowy.TabIndex = 16
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(636, 615)
        Me.Panel2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.SplitContainer_Skan_Pozycje)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(636, 615)
        Me.Panel3.TabIndex = 1
        '
        'SplitContainer_Skan_Pozycje
        '
        Me.SplitContainer_Skan_Pozycje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_Skan_Pozycje.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_Skan_Pozycje.Name = "SplitContainer_Skan_Pozycje"
        Me.SplitContainer_Skan_Pozycje.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer_Skan_Pozycje.Panel1
        '
        Me.SplitContainer_Skan_Pozycje.Panel1.Controls.Add(Me.Panel4)
        '
        'SplitContainer_Skan_Pozycje.Panel2
        '
        Me.SplitContainer_Skan_Pozycje.Panel2.Controls.Add(Me.Panel11)
        Me.SplitContainer_Skan_Pozycje.Size = New System.Drawing.Size(636, 615)
        Me.SplitContainer_Skan_Pozycje.SplitterDistance = 322
        Me.SplitContainer_Skan_Pozycje.TabIndex = 101
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button_WykonajAutomatycznie)
        Me.Panel4.Controls.Add(Me.Button_Filtruj_Cechy)
        Me.Panel4.Controls.Add(Me.TextBox_Filtr_Cechy)
        Me.Panel4.Controls.Add(Me.Button_Filtruj_Cechy_Kasuj)
        Me.Panel4.Controls.Add(Me.DGV_Cechy)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Button_DoDokumentu)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(636, 322)
        Me.Panel4.TabIndex = 0
        '
        'Button_WykonajAutomatycznie
        '
        Me.Button_WykonajAutomatycznie.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_WykonajAutomatycznie.BackgroundImage = CType(resources.GetObject("Button_WykonajAutomatycznie.BackgroundImage"), System.Drawing.Image)
        Me.Button_WykonajAutomatycznie.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_WykonajAutomatycznie.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_WykonajAutomatycznie.Image = CType(resources.GetObject("Button_WykonajAutomatycznie.Image"), System.Drawing.Image)
        Me.Button_WykonajAutomatycznie.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_WykonajAutomatycznie.Location = New System.Drawing.Point(252, 5)
        Me.Button_WykonajAutomatycznie.Name = "Button_WykonajAutomatycznie"
        Me.Button_WykonajAutomatycznie.Size = New System.Drawing.Size(379, 44)
        Me.Button_WykonajAutomatycznie.TabIndex = 109
        Me.Button_WykonajAutomatycznie.Text = "Wykonaj wszystko automatycznie"
        Me.Button_WykonajAutomatycznie.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_WykonajAutomatycznie, "Dodaj pozycję do przeniesienia")
        Me.Button_WykonajAutomatycznie.UseVisualStyleBackColor = True
        '
        'Button_Filtruj_Cechy
        '
        Me.Button_Filtruj_Cechy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Filtruj_Cechy.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Filtruj_Cechy.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Filtruj_Cechy.Image = CType(resources.GetObject("Button_Filtruj_Cechy.Image"), System.Drawing.Image)
        Me.Button_Filtruj_Cechy.Location = New System.Drawing.Point(529, 292)
        Me.Button_Filtruj_Cechy.Name = "Button_Filtruj_Cechy"
        Me.Button_Filtruj_Cechy.Size = New System.Drawing.Size(24, 24)
        Me.Button_Filtruj_Cechy.TabIndex = 107
        Me.Button_Filtruj_Cechy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Filtruj_Cechy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Filtruj_Cechy.UseVisualStyleBackColor = True
        '
        'TextBox_Filtr_Cechy
        '
        Me.TextBox_Filtr_Cechy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Filtr_Cechy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_Filtr_Cechy.Location = New System.Drawing.Point(6, 295)
        Me.TextBox_Filtr_Cechy.Name = "TextBox_Filtr_Cechy"
        Me.TextBox_Filtr_Cechy.Size = New System.Drawing.Size(517, 20)
        Me.TextBox_Filtr_Cechy.TabIndex = 106
        '
        'Button_Filtruj_Cechy_Kasuj
        '
        Me.Button_Filtruj_Cechy_Kasuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Filtruj_Cechy_Kasuj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Filtruj_Cechy_Kasuj.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Filtruj_Cechy_Kasuj.Image = CType(resources.GetObject("Button_Filtruj_Cechy_Kasuj.Image"), System.Drawing.Image)
        Me.Button_Filtruj_Cechy_Kasuj.Location = New System.Drawing.Point(559, 292)
        Me.Button_Filtruj_Cechy_Kasuj.Name = "Button_Filtruj_Cechy_Kasuj"
        Me.Button_Filtruj_Cechy_Kasuj.Size = New System.Drawing.Size(24, 24)
        Me.Button_Filtruj_Cechy_Kasuj.TabIndex = 105
        Me.Button_Filtruj_Cechy_Kasuj.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Filtruj_Cechy_Kasuj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Filtruj_Cechy_Kasuj.UseVisualStyleBackColor = True
        '
        'DGV_Cechy
        '
        Me.DGV_Cechy.AllowUserToAddRows = False
        Me.DGV_Cechy.AllowUserToDeleteRows = False
        Me.DGV_Cechy.AllowUserToResizeColumns = False
        Me.DGV_Cechy.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.LightYellow
        Me.DGV_Cechy.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGV_Cechy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Cechy.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DGV_Cechy.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGV_Cechy.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Cechy.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DGV_Cechy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Cechy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Cechy_ID, Me.DGV_Cechy_check})
        Me.DGV_Cechy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_Cechy.Location = New System.Drawing.Point(6, 55)
        Me.DGV_Cechy.MultiSelect = False
        Me.DGV_Cechy.Name = "DGV_Cechy"
        Me.DGV_Cechy.RowHeadersVisible = False
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Black
        Me.DGV_Cechy.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.DGV_Cechy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Cechy.Size = New System.Drawing.Size(577, 231)
        Me.DGV_Cechy.TabIndex = 102
        '
        'DGV_Cechy_ID
        '
        Me.DGV_Cechy_ID.HeaderText = "id"
        Me.DGV_Cechy_ID.Name = "DGV_Cechy_ID"
        Me.DGV_Cechy_ID.Visible = False
        Me.DGV_Cechy_ID.Width = 21
        '
        'DGV_Cechy_check
        '
        Me.DGV_Cechy_check.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.DGV_Cechy_check.HeaderText = ""
        Me.DGV_Cechy_check.Name = "DGV_Cechy_check"
        Me.DGV_Cechy_check.Width = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 101
        Me.Label3.Text = "Wybierz partię"
        '
        'Button_DoDokumentu
        '
        Me.Button_DoDokumentu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_DoDokumentu.BackgroundImage = CType(resources.GetObject("Button_DoDokumentu.BackgroundImage"), System.Drawing.Image)
        Me.Button_DoDokumentu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_DoDokumentu.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_DoDokumentu.Image = My.Resources.Resources.DOKUMENT_do
        Me.Button_DoDokumentu.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button_DoDokumentu.Location = New System.Drawing.Point(591, 55)
        Me.Button_DoDokumentu.Name = "Button_DoDokumentu"
        Me.Button_DoDokumentu.Size = New System.Drawing.Size(42, 261)
        Me.Button_DoDokumentu.TabIndex = 97
        Me.Button_DoDokumentu.Text = "do" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WZ"
        Me.Button_DoDokumentu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.Button_DoDokumentu, "Dodaj pozycję do przeniesienia")
        Me.Button_DoDokumentu.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(577, 37)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Wczytywanie cech..."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Button_Kasuj_Zaznaczone)
        Me.Panel11.Controls.Add(Me.Button_Kasuj_Pozycje)
        Me.Panel11.Controls.Add(Me.DGV_Pozycje)
        Me.Panel11.Controls.Add(Me.Button_Zapisz)
        Me.Panel11.Controls.Add(Me.Button_Kasuj_Pozycje_ALL)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(636, 289)
        Me.Panel11.TabIndex = 1
        '
        'Button_Kasuj_Zaznaczone
        '
        Me.Button_Kasuj_Zaznaczone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Kasuj_Zaznaczone.BackgroundImage = CType(resources.GetObject("Button_Kasuj_Zaznaczone.BackgroundImage"), System.Drawing.Image)
        Me.Button_Kasuj_Zaznaczone.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Kasuj_Zaznaczone.Enabled = False
        Me.Button_Kasuj_Zaznaczone.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Kasuj_Zaznaczone.Image = My.Resources.Resources.KOSZ_Zaznaczone
        Me.Button_Kasuj_Zaznaczone.Location = New System.Drawing.Point(589, 99)
        Me.Button_Kasuj_Zaznaczone.Name = "Button_Kasuj_Zaznaczone"
        Me.Button_Kasuj_Zaznaczone.Size = New System.Drawing.Size(42, 42)
        Me.Button_Kasuj_Zaznaczone.TabIndex = 104
        Me.Button_Kasuj_Zaznaczone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Kasuj_Zaznaczone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Kasuj_Zaznaczone, "Dodaj pozycję do przeniesienia")
        Me.Button_Kasuj_Zaznaczone.UseVisualStyleBackColor = True
        '
        'Button_Kasuj_Pozycje
        '
        Me.Button_Kasuj_Pozycje.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Kasuj_Pozycje.BackgroundImage = CType(resources.GetObject("Button_Kasuj_Pozycje.BackgroundImage"), System.Drawing.Image)
        Me.Button_Kasuj_Pozycje.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Kasuj_Pozycje.Enabled = False
        Me.Button_Kasuj_Pozycje.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Kasuj_Pozycje.Image = CType(resources.GetObject("Button_Kasuj_Pozycje.Image"), System.Drawing.Image)
        Me.Button_Kasuj_Pozycje.Location = New System.Drawing.Point(589, 3)
        Me.Button_Kasuj_Pozycje.Name = "Button_Kasuj_Pozycje"
        Me.Button_Kasuj_Pozycje.Size = New System.Drawing.Size(42, 42)
        Me.Button_Kasuj_Pozycje.TabIndex = 102
        Me.Button_Kasuj_Pozycje.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Kasuj_Pozycje.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Kasuj_Pozycje, "Dodaj pozycję do przeniesienia")
        Me.Button_Kasuj_Pozycje.UseVisualStyleBackColor = True
        '
        'DGV_Pozycje
        '
        Me.DGV_Pozycje.AllowUserToAddRows = False
        Me.DGV_Pozycje.AllowUserToDeleteRows = False
        Me.DGV_Pozycje.AllowUserToResizeColumns = False
        Me.DGV_Pozycje.AllowUserToResizeRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.LightYellow
        Me.DGV_Pozycje.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.DGV_Pozycje.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Pozycje.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DGV_Pozycje.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGV_Pozycje.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Pozycje.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DGV_Pozycje.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Pozycje.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Pozycje_ID, Me.DGV_Pozycje_RowID, Me.DGV_Pozycje_Check, Me.DGV_Pozycje_Kod, Me.DGV_Pozycje_Nazwa, Me.DGV_Pozycje_Cecha, Me.Column2, Me.Column4, Me.DGV_Pozycje_ID_Dostawy})
        Me.DGV_Pozycje.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_Pozycje.Location = New System.Drawing.Point(3, 3)
        Me.DGV_Pozycje.MultiSelect = False
        Me.DGV_Pozycje.Name = "DGV_Pozycje"
        Me.DGV_Pozycje.RowHeadersVisible = False
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.Black
        Me.DGV_Pozycje.RowsDefaultCellStyle = DataGridViewCellStyle14
        Me.DGV_Pozycje.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Pozycje.Size = New System.Drawing.Size(580, 283)
        Me.DGV_Pozycje.TabIndex = 94
        '
        'DGV_Pozycje_ID
        '
        Me.DGV_Pozycje_ID.DataPropertyName = "Tre_TreID"
        Me.DGV_Pozycje_ID.HeaderText = "id"
        Me.DGV_Pozycje_ID.Name = "DGV_Pozycje_ID"
        Me.DGV_Pozycje_ID.Visible = False
        Me.DGV_Pozycje_ID.Width = 21
        '
        'DGV_Pozycje_RowID
        '
        Me.DGV_Pozycje_RowID.HeaderText = "RowID"
        Me.DGV_Pozycje_RowID.Name = "DGV_Pozycje_RowID"
        Me.DGV_Pozycje_RowID.Visible = False
        Me.DGV_Pozycje_RowID.Width = 46
        '
        'DGV_Pozycje_Check
        '
        Me.DGV_Pozycje_Check.HeaderText = " "
        Me.DGV_Pozycje_Check.Name = "DGV_Pozycje_Check"
        Me.DGV_Pozycje_Check.Width = 16
        '
        'DGV_Pozycje_Kod
        '
        Me.DGV_Pozycje_Kod.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_Pozycje_Kod.DataPropertyName = "Twr_Kod"
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Pozycje_Kod.DefaultCellStyle = DataGridViewCellStyle15
        Me.DGV_Pozycje_Kod.HeaderText = "Kod"
        Me.DGV_Pozycje_Kod.Name = "DGV_Pozycje_Kod"
        Me.DGV_Pozycje_Kod.Width = 51
        '
        'DGV_Pozycje_Nazwa
        '
        Me.DGV_Pozycje_Nazwa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_Pozycje_Nazwa.DataPropertyName = "Twr_Nazwa"
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Pozycje_Nazwa.DefaultCellStyle = DataGridViewCellStyle16
        Me.DGV_Pozycje_Nazwa.HeaderText = "Nazwa"
        Me.DGV_Pozycje_Nazwa.Name = "DGV_Pozycje_Nazwa"
        '
        'DGV_Pozycje_Cecha
        '
        Me.DGV_Pozycje_Cecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_Pozycje_Cecha.DataPropertyName = "Cecha_Wartosc"
        Me.DGV_Pozycje_Cecha.HeaderText = "Numer IMEI"
        Me.DGV_Pozycje_Cecha.Name = "DGV_Pozycje_Cecha"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Ilość"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 54
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column4.HeaderText = "Nr dokumentu"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 99
        '
        'DGV_Pozycje_ID_Dostawy
        '
        Me.DGV_Pozycje_ID_Dostawy.HeaderText = "ID_Dostawy"
        Me.DGV_Pozycje_ID_Dostawy.Name = "DGV_Pozycje_ID_Dostawy"
        Me.DGV_Pozycje_ID_Dostawy.Visible = False
        Me.DGV_Pozycje_ID_Dostawy.Width = 90
        '
        'Button_Zapisz
        '
        Me.Button_Zapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Zapisz.BackgroundImage = CType(resources.GetObject("Button_Zapisz.BackgroundImage"), System.Drawing.Image)
        Me.Button_Zapisz.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Zapisz.Enabled = False
        Me.Button_Zapisz.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Zapisz.Image = CType(resources.GetObject("Button_Zapisz.Image"), System.Drawing.Image)
        Me.Button_Zapisz.Location = New System.Drawing.Point(589, 244)
        Me.Button_Zapisz.Name = "Button_Zapisz"
        Me.Button_Zapisz.Size = New System.Drawing.Size(42, 42)
        Me.Button_Zapisz.TabIndex = 96
        Me.Button_Zapisz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Zapisz.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Zapisz, "Dodaj pozycję do przeniesienia")
        Me.Button_Zapisz.UseVisualStyleBackColor = True
        '
        'Button_Kasuj_Pozycje_ALL
        '
        Me.Button_Kasuj_Pozycje_ALL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Kasuj_Pozycje_ALL.BackgroundImage = CType(resources.GetObject("Button_Kasuj_Pozycje_ALL.BackgroundImage"), System.Drawing.Image)
        Me.Button_Kasuj_Pozycje_ALL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Kasuj_Pozycje_ALL.Enabled = False
        Me.Button_Kasuj_Pozycje_ALL.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Kasuj_Pozycje_ALL.Image = My.Resources.Resources.KOSZ_wiele
        Me.Button_Kasuj_Pozycje_ALL.Location = New System.Drawing.Point(589, 51)
        Me.Button_Kasuj_Pozycje_ALL.Name = "Button_Kasuj_Pozycje_ALL"
        Me.Button_Kasuj_Pozycje_ALL.Size = New System.Drawing.Size(42, 42)
        Me.Button_Kasuj_Pozycje_ALL.TabIndex = 103
        Me.Button_Kasuj_Pozycje_ALL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Kasuj_Pozycje_ALL.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Kasuj_Pozycje_ALL, "Dodaj pozycję do przeniesienia")
        Me.Button_Kasuj_Pozycje_ALL.UseVisualStyleBackColor = True
        '
        'DataGridView_DOK_POZ_ID
        '
        Me.DataGridView_DOK_POZ_ID.DataPropertyName = "Tre_TreID"
        Me.DataGridView_DOK_POZ_ID.HeaderText = "id"
        Me.DataGridView_DOK_POZ_ID.Name = "DataGridView_DOK_POZ_ID"
        Me.DataGridView_DOK_POZ_ID.Visible = False
        Me.DataGridView_DOK_POZ_ID.Width = 21
        '
        'DataGridView_DOK_POZ_TwrID
        '
        Me.DataGridView_DOK_POZ_TwrID.DataPropertyName = "Tre_TwrID"
        Me.DataGridView_DOK_POZ_TwrID.HeaderText = "TwrID"
        Me.DataGridView_DOK_POZ_TwrID.Name = "DataGridView_DOK_POZ_TwrID"
        Me.DataGridView_DOK_POZ_TwrID.Visible = False
        Me.DataGridView_DOK_POZ_TwrID.Width = 42
        '
        'DataGridView_DOK_POZ_KOD
        '
        Me.DataGridView_DOK_POZ_KOD.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridView_DOK_POZ_KOD.DataPropertyName = "TrE_TwrKod"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_DOK_POZ_KOD.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridView_DOK_POZ_KOD.HeaderText = "Kod"
        Me.DataGridView_DOK_POZ_KOD.Name = "DataGridView_DOK_POZ_KOD"
        Me.DataGridView_DOK_POZ_KOD.Width = 51
        '
        'DataGridView_DOK_POZ_Nazwa
        '
        Me.DataGridView_DOK_POZ_Nazwa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridView_DOK_POZ_Nazwa.DataPropertyName = "TrE_TwrNazwa"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_DOK_POZ_Nazwa.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridView_DOK_POZ_Nazwa.HeaderText = "Nazwa"
        Me.DataGridView_DOK_POZ_Nazwa.Name = "DataGridView_DOK_POZ_Nazwa"
        '
        'DataGridView_DOK_POZ_Ile_Dni
        '
        Me.DataGridView_DOK_POZ_Ile_Dni.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridView_DOK_POZ_Ile_Dni.DataPropertyName = "Ile_Dni"
        Me.DataGridView_DOK_POZ_Ile_Dni.HeaderText = "Wymagane dni"
        Me.DataGridView_DOK_POZ_Ile_Dni.Name = "DataGridView_DOK_POZ_Ile_Dni"
        Me.DataGridView_DOK_POZ_Ile_Dni.Width = 95
        '
        'DataGridView_DOK_POZ_IloscDok
        '
        Me.DataGridView_DOK_POZ_IloscDok.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridView_DOK_POZ_IloscDok.DataPropertyName = "Tre_IloscJM"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_DOK_POZ_IloscDok.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridView_DOK_POZ_IloscDok.HeaderText = "Ilość z dokumentu"
        Me.DataGridView_DOK_POZ_IloscDok.Name = "DataGridView_DOK_POZ_IloscDok"
        Me.DataGridView_DOK_POZ_IloscDok.Width = 70
        '
        'DataGridView_DOK_POZ_Ilosc_Zrealizowano
        '
        Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano.DataPropertyName = "Zrealizowano"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano.HeaderText = "Zrealizowano"
        Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano.Name = "DataGridView_DOK_POZ_Ilosc_Zrealizowano"
        Me.DataGridView_DOK_POZ_Ilosc_Zrealizowano.Width = 75
        '
        'DataGridView_DOK_POZ_Ilosc
        '
        Me.DataGridView_DOK_POZ_Ilosc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridView_DOK_POZ_Ilosc.DataPropertyName = "Pozostaje"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_DOK_POZ_Ilosc.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridView_DOK_POZ_Ilosc.HeaderText = "Ilość do realizacji"
        Me.DataGridView_DOK_POZ_Ilosc.Name = "DataGridView_DOK_POZ_Ilosc"
        Me.DataGridView_DOK_POZ_Ilosc.Width = 70
        '
        'DataGridView_DOK_POZ_Brakuje
        '
        Me.DataGridView_DOK_POZ_Brakuje.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_DOK_POZ_Brakuje.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridView_DOK_POZ_Brakuje.HeaderText = "Brakuje do pełnej dostawy"
        Me.DataGridView_DOK_POZ_Brakuje.Name = "DataGridView_DOK_POZ_Brakuje"
        Me.DataGridView_DOK_POZ_Brakuje.Width = 80
        '
        'DataGridView_DOK_POZ_SKAN
        '
        Me.DataGridView_DOK_POZ_SKAN.HeaderText = "Skan"
        Me.DataGridView_DOK_POZ_SKAN.Name = "DataGridView_DOK_POZ_SKAN"
        Me.DataGridView_DOK_POZ_SKAN.Width = 57
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1180, 659)
        Me.Controls.Add(Me.SplitContainer_Srodkowy)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "JK_RO2WZ_DatyW"
        Me.Controls.SetChildIndex(Me.SplitContainer_Srodkowy, 0)
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer_DOK_POZ.Panel1.ResumeLayout(False)
        Me.SplitContainer_DOK_POZ.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_DOK_POZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_DOK_POZ.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.DataGridView_DOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.DataGridView_DOK_POZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Srodkowy.Panel1.ResumeLayout(False)
        Me.SplitContainer_Srodkowy.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Srodkowy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Srodkowy.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.SplitContainer_Skan_Pozycje.Panel1.ResumeLayout(False)
        Me.SplitContainer_Skan_Pozycje.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Skan_Pozycje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Skan_Pozycje.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.DGV_Cechy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        CType(Me.DGV_Pozycje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
