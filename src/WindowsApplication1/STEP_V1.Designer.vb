Namespace WindowsApplication1
Partial Class STEP_V1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(STEP_V1))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Datasets")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Versions")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("STEP Details", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Inputs")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Output Areas")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Output")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Parameter Files")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Interpolation")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Running STEP", New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode5, TreeNode6, TreeNode7, TreeNode8})
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Trip End Type")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Geography")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tripend Methodology")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Methodology", New System.Windows.Forms.TreeNode() {TreeNode10, TreeNode11, TreeNode12})
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Introduction", New System.Windows.Forms.TreeNode() {TreeNode3, TreeNode9, TreeNode13})
        Me.Banner_Back = New System.Windows.Forms.RichTextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.RichTextBox101 = New System.Windows.Forms.RichTextBox()
        Me.TreeView2 = New System.Windows.Forms.TreeView()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Output_Selection = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.TB_4_2 = New System.Windows.Forms.TextBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.All_Purp = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TB_4_6 = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.HBVISIT = New System.Windows.Forms.CheckBox()
        Me.HBREC = New System.Windows.Forms.CheckBox()
        Me.HBW = New System.Windows.Forms.CheckBox()
        Me.HBPB = New System.Windows.Forms.CheckBox()
        Me.HBSHOP = New System.Windows.Forms.CheckBox()
        Me.HBHOL = New System.Windows.Forms.CheckBox()
        Me.HBS = New System.Windows.Forms.CheckBox()
        Me.HBE = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TB_4_5 = New System.Windows.Forms.TextBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.WALK = New System.Windows.Forms.CheckBox()
        Me.ALLPT = New System.Windows.Forms.CheckBox()
        Me.CYCLE = New System.Windows.Forms.CheckBox()
        Me.ALLCAR = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TB_4_1 = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.AVGDAY = New System.Windows.Forms.CheckBox()
        Me.OFFPEAK = New System.Windows.Forms.CheckBox()
        Me.AVGWEEK = New System.Windows.Forms.CheckBox()
        Me.SUN = New System.Windows.Forms.CheckBox()
        Me.SAT = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.AM = New System.Windows.Forms.CheckBox()
        Me.IP = New System.Windows.Forms.CheckBox()
        Me.PM = New System.Windows.Forms.CheckBox()
        Me.TB_4_4 = New System.Windows.Forms.Label()
        Me.TB_4_3 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.Scotland_Image = New System.Windows.Forms.PictureBox()
        Me.SDPA_Image = New System.Windows.Forms.PictureBox()
        Me.LA_Image = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TB_2_1 = New System.Windows.Forms.TextBox()
        Me.TB_2_2 = New System.Windows.Forms.TextBox()
        Me.Year_Selection_Panel = New System.Windows.Forms.Panel()
        Me.TB_2_6 = New System.Windows.Forms.TextBox()
        Me.TB_2_5 = New System.Windows.Forms.TextBox()
        Me.TB_2_7 = New System.Windows.Forms.TextBox()
        Me.TB_2_9 = New System.Windows.Forms.TextBox()
        Me.TB_2_8 = New System.Windows.Forms.TextBox()
        Me.TB_2_10 = New System.Windows.Forms.TextBox()
        Me.Allow_Inter = New System.Windows.Forms.Button()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.TB_2_4 = New System.Windows.Forms.Label()
        Me.TB_2_3 = New System.Windows.Forms.Label()
        Me.Interpolation_Panel = New System.Windows.Forms.Panel()
        Me.TB_2_19 = New System.Windows.Forms.TextBox()
        Me.TB_2_14 = New System.Windows.Forms.TextBox()
        Me.TB_2_15 = New System.Windows.Forms.TextBox()
        Me.TB_2_17 = New System.Windows.Forms.TextBox()
        Me.TB_2_18 = New System.Windows.Forms.TextBox()
        Me.TB_2_16 = New System.Windows.Forms.TextBox()
        Me.TB_2_13 = New System.Windows.Forms.TextBox()
        Me.Dis_Inter = New System.Windows.Forms.Button()
        Me.Int_Year_2 = New System.Windows.Forms.ComboBox()
        Me.Int_Year_1_L = New System.Windows.Forms.ComboBox()
        Me.Int_Year_1_U = New System.Windows.Forms.ComboBox()
        Me.Int_Year_2_L = New System.Windows.Forms.ComboBox()
        Me.Int_Year_2_U = New System.Windows.Forms.ComboBox()
        Me.Int_Year_1 = New System.Windows.Forms.ComboBox()
        Me.TB_2_12 = New System.Windows.Forms.RichTextBox()
        Me.TB_2_11 = New System.Windows.Forms.RichTextBox()
        Me.Dataset2 = New System.Windows.Forms.RichTextBox()
        Me.Dataset1 = New System.Windows.Forms.RichTextBox()
        Me.Clear_Datasets = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TB_1_4 = New System.Windows.Forms.TextBox()
        Me.CAROWN = New System.Windows.Forms.RadioButton()
        Me.TB_1_3 = New System.Windows.Forms.TextBox()
        Me.Planning = New System.Windows.Forms.RadioButton()
        Me.TB_1_2 = New System.Windows.Forms.TextBox()
        Me.TEnd_Car = New System.Windows.Forms.RadioButton()
        Me.TB_1_1 = New System.Windows.Forms.TextBox()
        Me.TEnd_Period = New System.Windows.Forms.RadioButton()
        Me.Date_Display = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Please_Wait = New System.Windows.Forms.TextBox()
        Me.TB_6_3 = New System.Windows.Forms.TextBox()
        Me.TB_6_5 = New System.Windows.Forms.TextBox()
        Me.TB_6_6 = New System.Windows.Forms.TextBox()
        Me.TB_6_2 = New System.Windows.Forms.TextBox()
        Me.TB_6_1 = New System.Windows.Forms.TextBox()
        Me.Savefile = New System.Windows.Forms.TextBox()
        Me.Load_Param = New System.Windows.Forms.Button()
        Me.Load_Param_Loc = New System.Windows.Forms.TextBox()
        Me.SaveParam_Loc = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Save_Params = New System.Windows.Forms.Button()
        Me.TB_6_4 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RichTextBox9 = New System.Windows.Forms.RichTextBox()
        Me.TSLogo = New System.Windows.Forms.PictureBox()
        Me.STEPLogo = New System.Windows.Forms.PictureBox()
        Me.TabPage5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.Scotland_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SDPA_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LA_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Year_Selection_Panel.SuspendLayout()
        Me.Interpolation_Panel.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.TSLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STEPLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Banner_Back
        '
        Me.Banner_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.Banner_Back.Location = New System.Drawing.Point(-1, -2)
        Me.Banner_Back.Name = "Banner_Back"
        Me.Banner_Back.Size = New System.Drawing.Size(1500, 600)
        Me.Banner_Back.TabIndex = 0
        Me.Banner_Back.Text = ""
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.RichTextBox101)
        Me.TabPage5.Controls.Add(Me.TreeView2)
        Me.TabPage5.Location = New System.Drawing.Point(4, 24)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(784, 486)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Help"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'RichTextBox101
        '
        Me.RichTextBox101.BackColor = System.Drawing.Color.White
        Me.RichTextBox101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox101.Location = New System.Drawing.Point(221, 0)
        Me.RichTextBox101.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RichTextBox101.Name = "RichTextBox101"
        Me.RichTextBox101.ReadOnly = True
        Me.RichTextBox101.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RichTextBox101.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox101.Size = New System.Drawing.Size(565, 496)
        Me.RichTextBox101.TabIndex = 2
        Me.RichTextBox101.Text = ""
        '
        'TreeView2
        '
        Me.TreeView2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TreeView2.Location = New System.Drawing.Point(4, 0)
        Me.TreeView2.Name = "TreeView2"
        TreeNode1.Name = "Datasets"
        TreeNode1.Text = "Datasets"
        TreeNode2.Name = "Versions"
        TreeNode2.Text = "Versions"
        TreeNode3.Name = "STEP Details"
        TreeNode3.Text = "STEP Details"
        TreeNode4.Name = "Inputs"
        TreeNode4.Text = "Inputs"
        TreeNode5.Name = "Output Areas"
        TreeNode5.Text = "Output Areas"
        TreeNode6.Name = "Output"
        TreeNode6.Text = "Output"
        TreeNode7.Name = "Parameter Files"
        TreeNode7.Text = "Parameter Files"
        TreeNode8.Name = "Interpolation"
        TreeNode8.Text = "Interpolation"
        TreeNode9.Name = "Running STEP"
        TreeNode9.Text = "Running STEP"
        TreeNode10.Name = "Trip End Type"
        TreeNode10.Text = "Trip End Type"
        TreeNode11.Name = "Geography"
        TreeNode11.Text = "Geography"
        TreeNode12.Name = "Tripend Methodology"
        TreeNode12.Text = "Tripend Methodology"
        TreeNode13.Name = "Methodology"
        TreeNode13.Text = "Methodology"
        TreeNode14.Name = "Introduction"
        TreeNode14.Text = "Introduction"
        Me.TreeView2.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode14})
        Me.TreeView2.Size = New System.Drawing.Size(217, 490)
        Me.TreeView2.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Output_Selection)
        Me.TabPage4.Controls.Add(Me.Panel9)
        Me.TabPage4.Controls.Add(Me.Panel3)
        Me.TabPage4.Controls.Add(Me.Panel2)
        Me.TabPage4.Controls.Add(Me.Panel1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(784, 486)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Outputs"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Output_Selection
        '
        Me.Output_Selection.BackColor = System.Drawing.Color.White
        Me.Output_Selection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Output_Selection.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Output_Selection.ForeColor = System.Drawing.Color.Red
        Me.Output_Selection.Location = New System.Drawing.Point(54, 10)
        Me.Output_Selection.Name = "Output_Selection"
        Me.Output_Selection.ReadOnly = True
        Me.Output_Selection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Output_Selection.Size = New System.Drawing.Size(561, 16)
        Me.Output_Selection.TabIndex = 8
        Me.Output_Selection.Text = "Based on your output selection, some options are not available"
        Me.Output_Selection.Visible = False
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.Controls.Add(Me.TB_4_2)
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Location = New System.Drawing.Point(445, 33)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(330, 323)
        Me.Panel9.TabIndex = 7
        Me.Panel9.Visible = False
        '
        'TB_4_2
        '
        Me.TB_4_2.BackColor = System.Drawing.Color.White
        Me.TB_4_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_4_2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_4_2.ForeColor = System.Drawing.Color.Red
        Me.TB_4_2.Location = New System.Drawing.Point(12, 11)
        Me.TB_4_2.Name = "TB_4_2"
        Me.TB_4_2.ReadOnly = True
        Me.TB_4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_4_2.Size = New System.Drawing.Size(239, 16)
        Me.TB_4_2.TabIndex = 15
        Me.TB_4_2.Text = "Select Travel Purposes"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.All_Purp)
        Me.Panel10.Location = New System.Drawing.Point(12, 40)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(294, 241)
        Me.Panel10.TabIndex = 6
        '
        'All_Purp
        '
        Me.All_Purp.AutoSize = True
        Me.All_Purp.Checked = True
        Me.All_Purp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.All_Purp.Location = New System.Drawing.Point(13, 3)
        Me.All_Purp.Name = "All_Purp"
        Me.All_Purp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.All_Purp.Size = New System.Drawing.Size(139, 17)
        Me.All_Purp.TabIndex = 5
        Me.All_Purp.Text = "All Purposes Individually"
        Me.All_Purp.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.TB_4_6)
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Location = New System.Drawing.Point(445, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(333, 326)
        Me.Panel3.TabIndex = 2
        '
        'TB_4_6
        '
        Me.TB_4_6.BackColor = System.Drawing.Color.White
        Me.TB_4_6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_4_6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_4_6.ForeColor = System.Drawing.Color.Red
        Me.TB_4_6.Location = New System.Drawing.Point(12, 11)
        Me.TB_4_6.Name = "TB_4_6"
        Me.TB_4_6.ReadOnly = True
        Me.TB_4_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_4_6.Size = New System.Drawing.Size(239, 16)
        Me.TB_4_6.TabIndex = 16
        Me.TB_4_6.Text = "Select Travel Purposes"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.HBVISIT)
        Me.Panel6.Controls.Add(Me.HBREC)
        Me.Panel6.Controls.Add(Me.HBW)
        Me.Panel6.Controls.Add(Me.HBPB)
        Me.Panel6.Controls.Add(Me.HBSHOP)
        Me.Panel6.Controls.Add(Me.HBHOL)
        Me.Panel6.Controls.Add(Me.HBS)
        Me.Panel6.Controls.Add(Me.HBE)
        Me.Panel6.Location = New System.Drawing.Point(12, 40)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(294, 261)
        Me.Panel6.TabIndex = 6
        '
        'HBVISIT
        '
        Me.HBVISIT.AutoSize = True
        Me.HBVISIT.Checked = True
        Me.HBVISIT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBVISIT.Location = New System.Drawing.Point(7, 195)
        Me.HBVISIT.Name = "HBVISIT"
        Me.HBVISIT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBVISIT.Size = New System.Drawing.Size(123, 17)
        Me.HBVISIT.TabIndex = 12
        Me.HBVISIT.Text = "Home-Based Visiting"
        Me.HBVISIT.UseVisualStyleBackColor = True
        '
        'HBREC
        '
        Me.HBREC.AutoSize = True
        Me.HBREC.Checked = True
        Me.HBREC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBREC.Location = New System.Drawing.Point(7, 163)
        Me.HBREC.Name = "HBREC"
        Me.HBREC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBREC.Size = New System.Drawing.Size(179, 17)
        Me.HBREC.TabIndex = 11
        Me.HBREC.Text = "Home-Based Recreation/ Social"
        Me.HBREC.UseVisualStyleBackColor = True
        '
        'HBW
        '
        Me.HBW.AutoSize = True
        Me.HBW.Checked = True
        Me.HBW.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBW.Location = New System.Drawing.Point(7, 3)
        Me.HBW.Name = "HBW"
        Me.HBW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBW.Size = New System.Drawing.Size(116, 17)
        Me.HBW.TabIndex = 5
        Me.HBW.Text = "Home-Based Work"
        Me.HBW.UseVisualStyleBackColor = True
        '
        'HBPB
        '
        Me.HBPB.AutoSize = True
        Me.HBPB.Checked = True
        Me.HBPB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBPB.Location = New System.Drawing.Point(7, 131)
        Me.HBPB.Name = "HBPB"
        Me.HBPB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBPB.Size = New System.Drawing.Size(176, 17)
        Me.HBPB.TabIndex = 10
        Me.HBPB.Text = "Home-Based Personal Business"
        Me.HBPB.UseVisualStyleBackColor = True
        '
        'HBSHOP
        '
        Me.HBSHOP.AutoSize = True
        Me.HBSHOP.Checked = True
        Me.HBSHOP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBSHOP.Location = New System.Drawing.Point(7, 99)
        Me.HBSHOP.Name = "HBSHOP"
        Me.HBSHOP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBSHOP.Size = New System.Drawing.Size(135, 17)
        Me.HBSHOP.TabIndex = 6
        Me.HBSHOP.Text = "Home-Based Shopping"
        Me.HBSHOP.UseVisualStyleBackColor = True
        '
        'HBHOL
        '
        Me.HBHOL.AutoSize = True
        Me.HBHOL.Checked = True
        Me.HBHOL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBHOL.Location = New System.Drawing.Point(7, 227)
        Me.HBHOL.Name = "HBHOL"
        Me.HBHOL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBHOL.Size = New System.Drawing.Size(178, 17)
        Me.HBHOL.TabIndex = 9
        Me.HBHOL.Text = "Home-Based Holiday/ Day Trips"
        Me.HBHOL.UseVisualStyleBackColor = True
        '
        'HBS
        '
        Me.HBS.AutoSize = True
        Me.HBS.Checked = True
        Me.HBS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBS.Location = New System.Drawing.Point(7, 67)
        Me.HBS.Name = "HBS"
        Me.HBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBS.Size = New System.Drawing.Size(123, 17)
        Me.HBS.TabIndex = 7
        Me.HBS.Text = "Home-Based School"
        Me.HBS.UseVisualStyleBackColor = True
        '
        'HBE
        '
        Me.HBE.AutoSize = True
        Me.HBE.Checked = True
        Me.HBE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HBE.Location = New System.Drawing.Point(7, 35)
        Me.HBE.Name = "HBE"
        Me.HBE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBE.Size = New System.Drawing.Size(185, 17)
        Me.HBE.TabIndex = 8
        Me.HBE.Text = "Home-Based Employer's Business"
        Me.HBE.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.TB_4_5)
        Me.Panel2.Controls.Add(Me.Panel11)
        Me.Panel2.Location = New System.Drawing.Point(8, 365)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(885, 135)
        Me.Panel2.TabIndex = 3
        '
        'TB_4_5
        '
        Me.TB_4_5.BackColor = System.Drawing.Color.White
        Me.TB_4_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_4_5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_4_5.ForeColor = System.Drawing.Color.Red
        Me.TB_4_5.Location = New System.Drawing.Point(46, 19)
        Me.TB_4_5.Name = "TB_4_5"
        Me.TB_4_5.ReadOnly = True
        Me.TB_4_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_4_5.Size = New System.Drawing.Size(239, 16)
        Me.TB_4_5.TabIndex = 11
        Me.TB_4_5.Text = "Select Modes"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.WALK)
        Me.Panel11.Controls.Add(Me.ALLPT)
        Me.Panel11.Controls.Add(Me.CYCLE)
        Me.Panel11.Controls.Add(Me.ALLCAR)
        Me.Panel11.Location = New System.Drawing.Point(65, 41)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(563, 61)
        Me.Panel11.TabIndex = 13
        '
        'WALK
        '
        Me.WALK.AutoSize = True
        Me.WALK.Checked = True
        Me.WALK.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WALK.Location = New System.Drawing.Point(6, 29)
        Me.WALK.Name = "WALK"
        Me.WALK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WALK.Size = New System.Drawing.Size(51, 17)
        Me.WALK.TabIndex = 5
        Me.WALK.Text = "Walk"
        Me.WALK.UseVisualStyleBackColor = True
        '
        'ALLPT
        '
        Me.ALLPT.AutoSize = True
        Me.ALLPT.Checked = True
        Me.ALLPT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ALLPT.Location = New System.Drawing.Point(169, 3)
        Me.ALLPT.Name = "ALLPT"
        Me.ALLPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ALLPT.Size = New System.Drawing.Size(103, 17)
        Me.ALLPT.TabIndex = 7
        Me.ALLPT.Text = "Public Transport"
        Me.ALLPT.UseVisualStyleBackColor = True
        '
        'CYCLE
        '
        Me.CYCLE.AutoSize = True
        Me.CYCLE.Checked = True
        Me.CYCLE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CYCLE.Location = New System.Drawing.Point(169, 29)
        Me.CYCLE.Name = "CYCLE"
        Me.CYCLE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CYCLE.Size = New System.Drawing.Size(52, 17)
        Me.CYCLE.TabIndex = 12
        Me.CYCLE.Text = "Cycle"
        Me.CYCLE.UseVisualStyleBackColor = True
        '
        'ALLCAR
        '
        Me.ALLCAR.AutoSize = True
        Me.ALLCAR.Checked = True
        Me.ALLCAR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ALLCAR.Location = New System.Drawing.Point(6, 3)
        Me.ALLCAR.Name = "ALLCAR"
        Me.ALLCAR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ALLCAR.Size = New System.Drawing.Size(82, 17)
        Me.ALLCAR.TabIndex = 11
        Me.ALLCAR.Text = "All Car Trips"
        Me.ALLCAR.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.TB_4_1)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.TB_4_4)
        Me.Panel1.Controls.Add(Me.TB_4_3)
        Me.Panel1.Location = New System.Drawing.Point(8, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(409, 329)
        Me.Panel1.TabIndex = 1
        '
        'TB_4_1
        '
        Me.TB_4_1.BackColor = System.Drawing.Color.White
        Me.TB_4_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_4_1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_4_1.ForeColor = System.Drawing.Color.Red
        Me.TB_4_1.Location = New System.Drawing.Point(46, 11)
        Me.TB_4_1.Name = "TB_4_1"
        Me.TB_4_1.ReadOnly = True
        Me.TB_4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_4_1.Size = New System.Drawing.Size(239, 16)
        Me.TB_4_1.TabIndex = 8
        Me.TB_4_1.Text = "Select Time Slice"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.AVGDAY)
        Me.Panel5.Controls.Add(Me.OFFPEAK)
        Me.Panel5.Controls.Add(Me.AVGWEEK)
        Me.Panel5.Controls.Add(Me.SUN)
        Me.Panel5.Controls.Add(Me.SAT)
        Me.Panel5.Location = New System.Drawing.Point(65, 143)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(305, 183)
        Me.Panel5.TabIndex = 14
        '
        'AVGDAY
        '
        Me.AVGDAY.Location = New System.Drawing.Point(6, 156)
        Me.AVGDAY.Name = "AVGDAY"
        Me.AVGDAY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AVGDAY.Size = New System.Drawing.Size(111, 20)
        Me.AVGDAY.TabIndex = 12
        Me.AVGDAY.Text = "Average Day"
        Me.AVGDAY.UseVisualStyleBackColor = True
        '
        'OFFPEAK
        '
        Me.OFFPEAK.Location = New System.Drawing.Point(6, 28)
        Me.OFFPEAK.Name = "OFFPEAK"
        Me.OFFPEAK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OFFPEAK.Size = New System.Drawing.Size(285, 20)
        Me.OFFPEAK.TabIndex = 7
        Me.OFFPEAK.Text = "Early/Late (0000-0659/1900-2359)"
        Me.OFFPEAK.UseVisualStyleBackColor = True
        '
        'AVGWEEK
        '
        Me.AVGWEEK.Location = New System.Drawing.Point(6, 124)
        Me.AVGWEEK.Name = "AVGWEEK"
        Me.AVGWEEK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AVGWEEK.Size = New System.Drawing.Size(146, 20)
        Me.AVGWEEK.TabIndex = 11
        Me.AVGWEEK.Text = "Average Weekday"
        Me.AVGWEEK.UseVisualStyleBackColor = True
        '
        'SUN
        '
        Me.SUN.Location = New System.Drawing.Point(6, 92)
        Me.SUN.Name = "SUN"
        Me.SUN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SUN.Size = New System.Drawing.Size(152, 20)
        Me.SUN.TabIndex = 10
        Me.SUN.Text = "Sundays (Full Day)"
        Me.SUN.UseVisualStyleBackColor = True
        '
        'SAT
        '
        Me.SAT.Location = New System.Drawing.Point(6, 60)
        Me.SAT.Name = "SAT"
        Me.SAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SAT.Size = New System.Drawing.Size(163, 20)
        Me.SAT.TabIndex = 6
        Me.SAT.Text = "Saturdays (Full Day)"
        Me.SAT.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.AM)
        Me.Panel4.Controls.Add(Me.IP)
        Me.Panel4.Controls.Add(Me.PM)
        Me.Panel4.Location = New System.Drawing.Point(65, 40)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(305, 97)
        Me.Panel4.TabIndex = 13
        '
        'AM
        '
        Me.AM.Checked = True
        Me.AM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AM.Location = New System.Drawing.Point(6, 3)
        Me.AM.Name = "AM"
        Me.AM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AM.Size = New System.Drawing.Size(180, 20)
        Me.AM.TabIndex = 5
        Me.AM.Text = "AM Period (0700-0959)"
        Me.AM.UseVisualStyleBackColor = True
        '
        'IP
        '
        Me.IP.Location = New System.Drawing.Point(6, 35)
        Me.IP.Name = "IP"
        Me.IP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IP.Size = New System.Drawing.Size(185, 20)
        Me.IP.TabIndex = 9
        Me.IP.Text = "Inter-Peak (1000-1559)"
        Me.IP.UseVisualStyleBackColor = True
        '
        'PM
        '
        Me.PM.Location = New System.Drawing.Point(6, 67)
        Me.PM.Name = "PM"
        Me.PM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PM.Size = New System.Drawing.Size(179, 20)
        Me.PM.TabIndex = 8
        Me.PM.Text = "PM Period (1600-1859)"
        Me.PM.UseVisualStyleBackColor = True
        '
        'TB_4_4
        '
        Me.TB_4_4.AutoSize = True
        Me.TB_4_4.BackColor = System.Drawing.Color.White
        Me.TB_4_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TB_4_4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_4_4.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_4_4.Location = New System.Drawing.Point(12, 236)
        Me.TB_4_4.Name = "TB_4_4"
        Me.TB_4_4.Size = New System.Drawing.Size(47, 16)
        Me.TB_4_4.TabIndex = 12
        Me.TB_4_4.Text = "NTEM"
        '
        'TB_4_3
        '
        Me.TB_4_3.AutoSize = True
        Me.TB_4_3.BackColor = System.Drawing.Color.White
        Me.TB_4_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TB_4_3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_4_3.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_4_3.Location = New System.Drawing.Point(12, 76)
        Me.TB_4_3.Name = "TB_4_3"
        Me.TB_4_3.Size = New System.Drawing.Size(49, 16)
        Me.TB_4_3.TabIndex = 5
        Me.TB_4_3.Text = "LATIS"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TreeView1)
        Me.TabPage3.Controls.Add(Me.RadioButton6)
        Me.TabPage3.Controls.Add(Me.RadioButton7)
        Me.TabPage3.Controls.Add(Me.RadioButton5)
        Me.TabPage3.Controls.Add(Me.Scotland_Image)
        Me.TabPage3.Controls.Add(Me.SDPA_Image)
        Me.TabPage3.Controls.Add(Me.LA_Image)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(784, 486)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Define Area"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Location = New System.Drawing.Point(0, 33)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TreeView1.Size = New System.Drawing.Size(378, 456)
        Me.TreeView1.TabIndex = 5
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Enabled = False
        Me.RadioButton6.Location = New System.Drawing.Point(433, 7)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton6.TabIndex = 3
        Me.RadioButton6.Text = "RTP"
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.RadioButton6.Visible = False
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(210, 7)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(109, 17)
        Me.RadioButton7.TabIndex = 2
        Me.RadioButton7.Text = "Strategic Regions"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Location = New System.Drawing.Point(8, 7)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(95, 17)
        Me.RadioButton5.TabIndex = 1
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Local Authority"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'Scotland_Image
        '
        Me.Scotland_Image.Image = My.Resources.Resources.Adjusted_RTP_Image_3
        Me.Scotland_Image.Location = New System.Drawing.Point(384, 0)
        Me.Scotland_Image.Name = "Scotland_Image"
        Me.Scotland_Image.Size = New System.Drawing.Size(402, 491)
        Me.Scotland_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Scotland_Image.TabIndex = 6
        Me.Scotland_Image.TabStop = False
        '
        'SDPA_Image
        '
        Me.SDPA_Image.Image = My.Resources.Resources.Adjusted_SDPA_Image_3
        Me.SDPA_Image.Location = New System.Drawing.Point(384, 0)
        Me.SDPA_Image.Name = "SDPA_Image"
        Me.SDPA_Image.Size = New System.Drawing.Size(402, 491)
        Me.SDPA_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SDPA_Image.TabIndex = 5
        Me.SDPA_Image.TabStop = False
        '
        'LA_Image
        '
        Me.LA_Image.Image = My.Resources.Resources.Adjusted_LA_Image_3
        Me.LA_Image.Location = New System.Drawing.Point(384, 0)
        Me.LA_Image.Name = "LA_Image"
        Me.LA_Image.Size = New System.Drawing.Size(402, 491)
        Me.LA_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LA_Image.TabIndex = 0
        Me.LA_Image.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TB_2_1)
        Me.TabPage2.Controls.Add(Me.TB_2_2)
        Me.TabPage2.Controls.Add(Me.Year_Selection_Panel)
        Me.TabPage2.Controls.Add(Me.TB_2_4)
        Me.TabPage2.Controls.Add(Me.TB_2_3)
        Me.TabPage2.Controls.Add(Me.Interpolation_Panel)
        Me.TabPage2.Controls.Add(Me.Dataset2)
        Me.TabPage2.Controls.Add(Me.Dataset1)
        Me.TabPage2.Controls.Add(Me.Clear_Datasets)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(784, 486)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Inputs"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TB_2_1
        '
        Me.TB_2_1.BackColor = System.Drawing.Color.White
        Me.TB_2_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_2_1.ForeColor = System.Drawing.Color.Red
        Me.TB_2_1.Location = New System.Drawing.Point(54, 10)
        Me.TB_2_1.Name = "TB_2_1"
        Me.TB_2_1.ReadOnly = True
        Me.TB_2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_1.Size = New System.Drawing.Size(411, 16)
        Me.TB_2_1.TabIndex = 28
        Me.TB_2_1.Text = "Data Selection"
        '
        'TB_2_2
        '
        Me.TB_2_2.BackColor = System.Drawing.Color.White
        Me.TB_2_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_2.ForeColor = System.Drawing.Color.Black
        Me.TB_2_2.Location = New System.Drawing.Point(54, 35)
        Me.TB_2_2.Name = "TB_2_2"
        Me.TB_2_2.ReadOnly = True
        Me.TB_2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_2.Size = New System.Drawing.Size(613, 16)
        Me.TB_2_2.TabIndex = 27
        Me.TB_2_2.Text = "Load your database(s). (Databases are available for download from the STEP website)" & _
    ""
        '
        'Year_Selection_Panel
        '
        Me.Year_Selection_Panel.Controls.Add(Me.TB_2_6)
        Me.Year_Selection_Panel.Controls.Add(Me.TB_2_5)
        Me.Year_Selection_Panel.Controls.Add(Me.TB_2_7)
        Me.Year_Selection_Panel.Controls.Add(Me.TB_2_9)
        Me.Year_Selection_Panel.Controls.Add(Me.TB_2_8)
        Me.Year_Selection_Panel.Controls.Add(Me.TB_2_10)
        Me.Year_Selection_Panel.Controls.Add(Me.Allow_Inter)
        Me.Year_Selection_Panel.Controls.Add(Me.ComboBox4)
        Me.Year_Selection_Panel.Controls.Add(Me.ComboBox2)
        Me.Year_Selection_Panel.Controls.Add(Me.ComboBox1)
        Me.Year_Selection_Panel.Controls.Add(Me.ComboBox3)
        Me.Year_Selection_Panel.Enabled = False
        Me.Year_Selection_Panel.Location = New System.Drawing.Point(30, 190)
        Me.Year_Selection_Panel.Name = "Year_Selection_Panel"
        Me.Year_Selection_Panel.Size = New System.Drawing.Size(700, 273)
        Me.Year_Selection_Panel.TabIndex = 26
        '
        'TB_2_6
        '
        Me.TB_2_6.BackColor = System.Drawing.Color.White
        Me.TB_2_6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_6.ForeColor = System.Drawing.Color.Black
        Me.TB_2_6.Location = New System.Drawing.Point(24, 33)
        Me.TB_2_6.Name = "TB_2_6"
        Me.TB_2_6.ReadOnly = True
        Me.TB_2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_6.Size = New System.Drawing.Size(527, 16)
        Me.TB_2_6.TabIndex = 36
        Me.TB_2_6.Text = "Please state your modelled years and year specifc scenarios below"
        '
        'TB_2_5
        '
        Me.TB_2_5.BackColor = System.Drawing.Color.White
        Me.TB_2_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_2_5.ForeColor = System.Drawing.Color.Red
        Me.TB_2_5.Location = New System.Drawing.Point(24, 8)
        Me.TB_2_5.Name = "TB_2_5"
        Me.TB_2_5.ReadOnly = True
        Me.TB_2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_5.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_5.TabIndex = 35
        Me.TB_2_5.Text = "Select Modelled Years"
        '
        'TB_2_7
        '
        Me.TB_2_7.BackColor = System.Drawing.Color.White
        Me.TB_2_7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_7.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_7.Location = New System.Drawing.Point(24, 68)
        Me.TB_2_7.Name = "TB_2_7"
        Me.TB_2_7.ReadOnly = True
        Me.TB_2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_7.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_7.TabIndex = 34
        Me.TB_2_7.Text = "Initial Year"
        '
        'TB_2_9
        '
        Me.TB_2_9.BackColor = System.Drawing.Color.White
        Me.TB_2_9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_9.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_9.Location = New System.Drawing.Point(24, 143)
        Me.TB_2_9.Name = "TB_2_9"
        Me.TB_2_9.ReadOnly = True
        Me.TB_2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_9.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_9.TabIndex = 33
        Me.TB_2_9.Text = "Initial Year Scenario"
        '
        'TB_2_8
        '
        Me.TB_2_8.BackColor = System.Drawing.Color.White
        Me.TB_2_8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_8.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_8.Location = New System.Drawing.Point(289, 68)
        Me.TB_2_8.Name = "TB_2_8"
        Me.TB_2_8.ReadOnly = True
        Me.TB_2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_8.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_8.TabIndex = 32
        Me.TB_2_8.Text = "Forecast Year"
        '
        'TB_2_10
        '
        Me.TB_2_10.BackColor = System.Drawing.Color.White
        Me.TB_2_10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_10.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_10.Location = New System.Drawing.Point(289, 143)
        Me.TB_2_10.Name = "TB_2_10"
        Me.TB_2_10.ReadOnly = True
        Me.TB_2_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_10.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_10.TabIndex = 31
        Me.TB_2_10.Text = "Forecast Year Scenario"
        '
        'Allow_Inter
        '
        Me.Allow_Inter.Location = New System.Drawing.Point(545, 103)
        Me.Allow_Inter.Name = "Allow_Inter"
        Me.Allow_Inter.Size = New System.Drawing.Size(118, 56)
        Me.Allow_Inter.TabIndex = 22
        Me.Allow_Inter.Text = "Calculate Non-Modelled Years"
        Me.Allow_Inter.UseVisualStyleBackColor = True
        '
        'ComboBox4
        '
        Me.ComboBox4.Enabled = False
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(289, 178)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(250, 24)
        Me.ComboBox4.TabIndex = 8
        '
        'ComboBox2
        '
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(289, 103)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(250, 24)
        Me.ComboBox2.TabIndex = 7
        '
        'ComboBox1
        '
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(24, 103)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(250, 24)
        Me.ComboBox1.TabIndex = 6
        '
        'ComboBox3
        '
        Me.ComboBox3.Enabled = False
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(24, 178)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(250, 24)
        Me.ComboBox3.TabIndex = 9
        '
        'TB_2_4
        '
        Me.TB_2_4.AutoSize = True
        Me.TB_2_4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_2_4.ForeColor = System.Drawing.Color.Red
        Me.TB_2_4.Location = New System.Drawing.Point(54, 119)
        Me.TB_2_4.Name = "TB_2_4"
        Me.TB_2_4.Size = New System.Drawing.Size(142, 16)
        Me.TB_2_4.TabIndex = 25
        Me.TB_2_4.Text = "Dataset 2 (optional)"
        '
        'TB_2_3
        '
        Me.TB_2_3.AutoSize = True
        Me.TB_2_3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_2_3.ForeColor = System.Drawing.Color.Red
        Me.TB_2_3.Location = New System.Drawing.Point(54, 59)
        Me.TB_2_3.Name = "TB_2_3"
        Me.TB_2_3.Size = New System.Drawing.Size(73, 16)
        Me.TB_2_3.TabIndex = 24
        Me.TB_2_3.Text = "Dataset 1"
        '
        'Interpolation_Panel
        '
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_19)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_14)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_15)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_17)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_18)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_16)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_13)
        Me.Interpolation_Panel.Controls.Add(Me.Dis_Inter)
        Me.Interpolation_Panel.Controls.Add(Me.Int_Year_2)
        Me.Interpolation_Panel.Controls.Add(Me.Int_Year_1_L)
        Me.Interpolation_Panel.Controls.Add(Me.Int_Year_1_U)
        Me.Interpolation_Panel.Controls.Add(Me.Int_Year_2_L)
        Me.Interpolation_Panel.Controls.Add(Me.Int_Year_2_U)
        Me.Interpolation_Panel.Controls.Add(Me.Int_Year_1)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_12)
        Me.Interpolation_Panel.Controls.Add(Me.TB_2_11)
        Me.Interpolation_Panel.Location = New System.Drawing.Point(30, 190)
        Me.Interpolation_Panel.Name = "Interpolation_Panel"
        Me.Interpolation_Panel.Size = New System.Drawing.Size(700, 283)
        Me.Interpolation_Panel.TabIndex = 23
        Me.Interpolation_Panel.Visible = False
        '
        'TB_2_19
        '
        Me.TB_2_19.BackColor = System.Drawing.Color.White
        Me.TB_2_19.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_19.ForeColor = System.Drawing.Color.Black
        Me.TB_2_19.Location = New System.Drawing.Point(24, 33)
        Me.TB_2_19.Name = "TB_2_19"
        Me.TB_2_19.ReadOnly = True
        Me.TB_2_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_19.Size = New System.Drawing.Size(527, 16)
        Me.TB_2_19.TabIndex = 37
        Me.TB_2_19.Text = "Please state your modelled years and year specifc scenarios below"
        '
        'TB_2_14
        '
        Me.TB_2_14.BackColor = System.Drawing.Color.White
        Me.TB_2_14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_14.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_14.Location = New System.Drawing.Point(289, 68)
        Me.TB_2_14.Name = "TB_2_14"
        Me.TB_2_14.ReadOnly = True
        Me.TB_2_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_14.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_14.TabIndex = 35
        Me.TB_2_14.Text = "Forecast Year"
        '
        'TB_2_15
        '
        Me.TB_2_15.BackColor = System.Drawing.Color.White
        Me.TB_2_15.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_15.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_15.Location = New System.Drawing.Point(24, 143)
        Me.TB_2_15.Name = "TB_2_15"
        Me.TB_2_15.ReadOnly = True
        Me.TB_2_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_15.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_15.TabIndex = 34
        Me.TB_2_15.Text = "Initial Year Pivot 1"
        '
        'TB_2_17
        '
        Me.TB_2_17.BackColor = System.Drawing.Color.White
        Me.TB_2_17.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_17.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_17.Location = New System.Drawing.Point(24, 218)
        Me.TB_2_17.Name = "TB_2_17"
        Me.TB_2_17.ReadOnly = True
        Me.TB_2_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_17.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_17.TabIndex = 33
        Me.TB_2_17.Text = "Initial Year Pivot 2"
        '
        'TB_2_18
        '
        Me.TB_2_18.BackColor = System.Drawing.Color.White
        Me.TB_2_18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_18.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_18.Location = New System.Drawing.Point(289, 218)
        Me.TB_2_18.Name = "TB_2_18"
        Me.TB_2_18.ReadOnly = True
        Me.TB_2_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_18.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_18.TabIndex = 32
        Me.TB_2_18.Text = "Forecast Year Pivot 2"
        '
        'TB_2_16
        '
        Me.TB_2_16.BackColor = System.Drawing.Color.White
        Me.TB_2_16.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_16.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_16.Location = New System.Drawing.Point(289, 143)
        Me.TB_2_16.Name = "TB_2_16"
        Me.TB_2_16.ReadOnly = True
        Me.TB_2_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_16.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_16.TabIndex = 31
        Me.TB_2_16.Text = "Forecast Year Pivot 1"
        '
        'TB_2_13
        '
        Me.TB_2_13.BackColor = System.Drawing.Color.White
        Me.TB_2_13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_13.ForeColor = System.Drawing.Color.DarkBlue
        Me.TB_2_13.Location = New System.Drawing.Point(24, 68)
        Me.TB_2_13.Name = "TB_2_13"
        Me.TB_2_13.ReadOnly = True
        Me.TB_2_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_13.Size = New System.Drawing.Size(200, 16)
        Me.TB_2_13.TabIndex = 30
        Me.TB_2_13.Text = "Initial Year"
        '
        'Dis_Inter
        '
        Me.Dis_Inter.Enabled = False
        Me.Dis_Inter.Location = New System.Drawing.Point(545, 78)
        Me.Dis_Inter.Name = "Dis_Inter"
        Me.Dis_Inter.Size = New System.Drawing.Size(118, 56)
        Me.Dis_Inter.TabIndex = 29
        Me.Dis_Inter.Text = "Do Not Interpolate"
        Me.Dis_Inter.UseVisualStyleBackColor = True
        '
        'Int_Year_2
        '
        Me.Int_Year_2.FormattingEnabled = True
        Me.Int_Year_2.Location = New System.Drawing.Point(289, 103)
        Me.Int_Year_2.Name = "Int_Year_2"
        Me.Int_Year_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Int_Year_2.Size = New System.Drawing.Size(250, 24)
        Me.Int_Year_2.TabIndex = 28
        '
        'Int_Year_1_L
        '
        Me.Int_Year_1_L.FormattingEnabled = True
        Me.Int_Year_1_L.Location = New System.Drawing.Point(24, 178)
        Me.Int_Year_1_L.Name = "Int_Year_1_L"
        Me.Int_Year_1_L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Int_Year_1_L.Size = New System.Drawing.Size(250, 24)
        Me.Int_Year_1_L.TabIndex = 27
        '
        'Int_Year_1_U
        '
        Me.Int_Year_1_U.FormattingEnabled = True
        Me.Int_Year_1_U.Location = New System.Drawing.Point(24, 253)
        Me.Int_Year_1_U.Name = "Int_Year_1_U"
        Me.Int_Year_1_U.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Int_Year_1_U.Size = New System.Drawing.Size(250, 24)
        Me.Int_Year_1_U.TabIndex = 26
        '
        'Int_Year_2_L
        '
        Me.Int_Year_2_L.FormattingEnabled = True
        Me.Int_Year_2_L.Location = New System.Drawing.Point(289, 178)
        Me.Int_Year_2_L.Name = "Int_Year_2_L"
        Me.Int_Year_2_L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Int_Year_2_L.Size = New System.Drawing.Size(250, 24)
        Me.Int_Year_2_L.TabIndex = 25
        '
        'Int_Year_2_U
        '
        Me.Int_Year_2_U.FormattingEnabled = True
        Me.Int_Year_2_U.Location = New System.Drawing.Point(289, 253)
        Me.Int_Year_2_U.Name = "Int_Year_2_U"
        Me.Int_Year_2_U.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Int_Year_2_U.Size = New System.Drawing.Size(250, 24)
        Me.Int_Year_2_U.TabIndex = 24
        '
        'Int_Year_1
        '
        Me.Int_Year_1.FormattingEnabled = True
        Me.Int_Year_1.Location = New System.Drawing.Point(22, 103)
        Me.Int_Year_1.Name = "Int_Year_1"
        Me.Int_Year_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Int_Year_1.Size = New System.Drawing.Size(250, 24)
        Me.Int_Year_1.TabIndex = 22
        '
        'TB_2_12
        '
        Me.TB_2_12.BackColor = System.Drawing.Color.White
        Me.TB_2_12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_12.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_2_12.ForeColor = System.Drawing.Color.Red
        Me.TB_2_12.Location = New System.Drawing.Point(289, 8)
        Me.TB_2_12.Name = "TB_2_12"
        Me.TB_2_12.ReadOnly = True
        Me.TB_2_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_12.Size = New System.Drawing.Size(299, 30)
        Me.TB_2_12.TabIndex = 21
        Me.TB_2_12.Text = "Forecast Year Details"
        '
        'TB_2_11
        '
        Me.TB_2_11.BackColor = System.Drawing.Color.White
        Me.TB_2_11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_2_11.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_2_11.ForeColor = System.Drawing.Color.Red
        Me.TB_2_11.Location = New System.Drawing.Point(24, 8)
        Me.TB_2_11.Name = "TB_2_11"
        Me.TB_2_11.ReadOnly = True
        Me.TB_2_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_2_11.Size = New System.Drawing.Size(299, 30)
        Me.TB_2_11.TabIndex = 20
        Me.TB_2_11.Text = "Initial Year Details"
        '
        'Dataset2
        '
        Me.Dataset2.Enabled = False
        Me.Dataset2.Location = New System.Drawing.Point(54, 149)
        Me.Dataset2.Multiline = False
        Me.Dataset2.Name = "Dataset2"
        Me.Dataset2.ReadOnly = True
        Me.Dataset2.Size = New System.Drawing.Size(405, 27)
        Me.Dataset2.TabIndex = 3
        Me.Dataset2.Text = ""
        '
        'Dataset1
        '
        Me.Dataset1.Location = New System.Drawing.Point(54, 89)
        Me.Dataset1.Multiline = False
        Me.Dataset1.Name = "Dataset1"
        Me.Dataset1.ReadOnly = True
        Me.Dataset1.Size = New System.Drawing.Size(405, 27)
        Me.Dataset1.TabIndex = 2
        Me.Dataset1.Text = ""
        '
        'Clear_Datasets
        '
        Me.Clear_Datasets.Location = New System.Drawing.Point(588, 109)
        Me.Clear_Datasets.Name = "Clear_Datasets"
        Me.Clear_Datasets.Size = New System.Drawing.Size(105, 47)
        Me.Clear_Datasets.TabIndex = 14
        Me.Clear_Datasets.Text = "Clear Datasets"
        Me.Clear_Datasets.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(482, 149)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(86, 27)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "Browse"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(482, 89)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(86, 27)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Browse"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.TabPage1.Controls.Add(Me.TB_1_4)
        Me.TabPage1.Controls.Add(Me.CAROWN)
        Me.TabPage1.Controls.Add(Me.TB_1_3)
        Me.TabPage1.Controls.Add(Me.Planning)
        Me.TabPage1.Controls.Add(Me.TB_1_2)
        Me.TabPage1.Controls.Add(Me.TEnd_Car)
        Me.TabPage1.Controls.Add(Me.TB_1_1)
        Me.TabPage1.Controls.Add(Me.TEnd_Period)
        Me.TabPage1.Controls.Add(Me.Date_Display)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(784, 486)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Overview"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(473, 140)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(149, 84)
        Me.Button5.TabIndex = 26
        Me.Button5.Text = "Maximise"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'TB_1_4
        '
        Me.TB_1_4.BackColor = System.Drawing.Color.White
        Me.TB_1_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_1_4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_1_4.ForeColor = System.Drawing.Color.Red
        Me.TB_1_4.Location = New System.Drawing.Point(54, 124)
        Me.TB_1_4.Name = "TB_1_4"
        Me.TB_1_4.ReadOnly = True
        Me.TB_1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_1_4.Size = New System.Drawing.Size(411, 16)
        Me.TB_1_4.TabIndex = 25
        Me.TB_1_4.Text = "Select required output"
        '
        'CAROWN
        '
        Me.CAROWN.AutoSize = True
        Me.CAROWN.Location = New System.Drawing.Point(81, 198)
        Me.CAROWN.Name = "CAROWN"
        Me.CAROWN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CAROWN.Size = New System.Drawing.Size(121, 20)
        Me.CAROWN.TabIndex = 14
        Me.CAROWN.Text = "Car Ownership"
        Me.CAROWN.UseVisualStyleBackColor = True
        '
        'TB_1_3
        '
        Me.TB_1_3.BackColor = System.Drawing.Color.White
        Me.TB_1_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_1_3.ForeColor = System.Drawing.Color.Black
        Me.TB_1_3.Location = New System.Drawing.Point(54, 72)
        Me.TB_1_3.Name = "TB_1_3"
        Me.TB_1_3.ReadOnly = True
        Me.TB_1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_1_3.Size = New System.Drawing.Size(613, 16)
        Me.TB_1_3.TabIndex = 24
        Me.TB_1_3.Text = "Work through the tabs above to make your selections"
        '
        'Planning
        '
        Me.Planning.AutoSize = True
        Me.Planning.Location = New System.Drawing.Point(81, 224)
        Me.Planning.Name = "Planning"
        Me.Planning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Planning.Size = New System.Drawing.Size(116, 20)
        Me.Planning.TabIndex = 13
        Me.Planning.Text = "Planning Data"
        Me.Planning.UseVisualStyleBackColor = True
        '
        'TB_1_2
        '
        Me.TB_1_2.BackColor = System.Drawing.Color.White
        Me.TB_1_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_1_2.ForeColor = System.Drawing.Color.Black
        Me.TB_1_2.Location = New System.Drawing.Point(54, 35)
        Me.TB_1_2.Name = "TB_1_2"
        Me.TB_1_2.ReadOnly = True
        Me.TB_1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_1_2.Size = New System.Drawing.Size(613, 16)
        Me.TB_1_2.TabIndex = 23
        Me.TB_1_2.Text = "Please refer to the ""Help"" tab for detailed instructions on running STEP"
        '
        'TEnd_Car
        '
        Me.TEnd_Car.AutoSize = True
        Me.TEnd_Car.Location = New System.Drawing.Point(81, 172)
        Me.TEnd_Car.Name = "TEnd_Car"
        Me.TEnd_Car.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TEnd_Car.Size = New System.Drawing.Size(203, 20)
        Me.TEnd_Car.TabIndex = 12
        Me.TEnd_Car.Text = "Trip End by Car Availability"
        Me.TEnd_Car.UseVisualStyleBackColor = True
        '
        'TB_1_1
        '
        Me.TB_1_1.BackColor = System.Drawing.Color.White
        Me.TB_1_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_1_1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_1_1.ForeColor = System.Drawing.Color.Red
        Me.TB_1_1.Location = New System.Drawing.Point(54, 10)
        Me.TB_1_1.Name = "TB_1_1"
        Me.TB_1_1.ReadOnly = True
        Me.TB_1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_1_1.Size = New System.Drawing.Size(411, 16)
        Me.TB_1_1.TabIndex = 22
        Me.TB_1_1.Text = "Welcome to the Scottish Trip End Program"
        '
        'TEnd_Period
        '
        Me.TEnd_Period.AutoSize = True
        Me.TEnd_Period.Checked = True
        Me.TEnd_Period.Location = New System.Drawing.Point(81, 146)
        Me.TEnd_Period.Name = "TEnd_Period"
        Me.TEnd_Period.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TEnd_Period.Size = New System.Drawing.Size(182, 20)
        Me.TEnd_Period.TabIndex = 11
        Me.TEnd_Period.TabStop = True
        Me.TEnd_Period.Text = "Trip End by Time Period"
        Me.TEnd_Period.UseVisualStyleBackColor = True
        '
        'Date_Display
        '
        Me.Date_Display.AutoSize = True
        Me.Date_Display.BackColor = System.Drawing.Color.RoyalBlue
        Me.Date_Display.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date_Display.ForeColor = System.Drawing.Color.White
        Me.Date_Display.Location = New System.Drawing.Point(688, 10)
        Me.Date_Display.Name = "Date_Display"
        Me.Date_Display.Size = New System.Drawing.Size(90, 16)
        Me.Date_Display.TabIndex = 21
        Me.Date_Display.Text = "Date Display"
        Me.Date_Display.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.AllowDrop = True
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabControl1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(125, 20)
        Me.TabControl1.Location = New System.Drawing.Point(0, 87)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(792, 514)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 5
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabPage6.Controls.Add(Me.Please_Wait)
        Me.TabPage6.Controls.Add(Me.TB_6_3)
        Me.TabPage6.Controls.Add(Me.TB_6_5)
        Me.TabPage6.Controls.Add(Me.TB_6_6)
        Me.TabPage6.Controls.Add(Me.TB_6_2)
        Me.TabPage6.Controls.Add(Me.TB_6_1)
        Me.TabPage6.Controls.Add(Me.Savefile)
        Me.TabPage6.Controls.Add(Me.Load_Param)
        Me.TabPage6.Controls.Add(Me.Load_Param_Loc)
        Me.TabPage6.Controls.Add(Me.SaveParam_Loc)
        Me.TabPage6.Controls.Add(Me.Button3)
        Me.TabPage6.Controls.Add(Me.Save_Params)
        Me.TabPage6.Controls.Add(Me.TB_6_4)
        Me.TabPage6.Controls.Add(Me.Button2)
        Me.TabPage6.Location = New System.Drawing.Point(4, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(784, 486)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Run"
        '
        'Please_Wait
        '
        Me.Please_Wait.BackColor = System.Drawing.Color.White
        Me.Please_Wait.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Please_Wait.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Please_Wait.ForeColor = System.Drawing.Color.Red
        Me.Please_Wait.Location = New System.Drawing.Point(148, 371)
        Me.Please_Wait.Name = "Please_Wait"
        Me.Please_Wait.ReadOnly = True
        Me.Please_Wait.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Please_Wait.Size = New System.Drawing.Size(613, 16)
        Me.Please_Wait.TabIndex = 26
        Me.Please_Wait.Text = "Please wait while your request is processed"
        Me.Please_Wait.Visible = False
        '
        'TB_6_3
        '
        Me.TB_6_3.BackColor = System.Drawing.Color.White
        Me.TB_6_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_6_3.ForeColor = System.Drawing.Color.Black
        Me.TB_6_3.Location = New System.Drawing.Point(54, 138)
        Me.TB_6_3.Name = "TB_6_3"
        Me.TB_6_3.ReadOnly = True
        Me.TB_6_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_6_3.Size = New System.Drawing.Size(613, 16)
        Me.TB_6_3.TabIndex = 24
        Me.TB_6_3.Text = "Click Browse to Load/Save parameter files (optional)"
        '
        'TB_6_5
        '
        Me.TB_6_5.BackColor = System.Drawing.Color.White
        Me.TB_6_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_6_5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_6_5.ForeColor = System.Drawing.Color.Red
        Me.TB_6_5.Location = New System.Drawing.Point(54, 218)
        Me.TB_6_5.Name = "TB_6_5"
        Me.TB_6_5.ReadOnly = True
        Me.TB_6_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_6_5.Size = New System.Drawing.Size(437, 16)
        Me.TB_6_5.TabIndex = 17
        Me.TB_6_5.Text = "Load Parameter File"
        '
        'TB_6_6
        '
        Me.TB_6_6.BackColor = System.Drawing.Color.White
        Me.TB_6_6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_6_6.ForeColor = System.Drawing.Color.Black
        Me.TB_6_6.Location = New System.Drawing.Point(54, 319)
        Me.TB_6_6.Name = "TB_6_6"
        Me.TB_6_6.ReadOnly = True
        Me.TB_6_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_6_6.Size = New System.Drawing.Size(613, 16)
        Me.TB_6_6.TabIndex = 25
        Me.TB_6_6.Text = "Once selections have been made click the ""Go"" button below to run STEP"
        '
        'TB_6_2
        '
        Me.TB_6_2.BackColor = System.Drawing.Color.White
        Me.TB_6_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_6_2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_6_2.ForeColor = System.Drawing.Color.Red
        Me.TB_6_2.Location = New System.Drawing.Point(54, 53)
        Me.TB_6_2.Name = "TB_6_2"
        Me.TB_6_2.ReadOnly = True
        Me.TB_6_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_6_2.Size = New System.Drawing.Size(437, 16)
        Me.TB_6_2.TabIndex = 19
        Me.TB_6_2.Text = "Browse and Create Output File"
        '
        'TB_6_1
        '
        Me.TB_6_1.BackColor = System.Drawing.Color.White
        Me.TB_6_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_6_1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_6_1.ForeColor = System.Drawing.Color.Red
        Me.TB_6_1.Location = New System.Drawing.Point(54, 10)
        Me.TB_6_1.Name = "TB_6_1"
        Me.TB_6_1.ReadOnly = True
        Me.TB_6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_6_1.Size = New System.Drawing.Size(411, 16)
        Me.TB_6_1.TabIndex = 23
        Me.TB_6_1.Text = "Finalise Selections"
        '
        'Savefile
        '
        Me.Savefile.Location = New System.Drawing.Point(54, 84)
        Me.Savefile.Name = "Savefile"
        Me.Savefile.Size = New System.Drawing.Size(363, 23)
        Me.Savefile.TabIndex = 18
        '
        'Load_Param
        '
        Me.Load_Param.Location = New System.Drawing.Point(456, 240)
        Me.Load_Param.Name = "Load_Param"
        Me.Load_Param.Size = New System.Drawing.Size(88, 23)
        Me.Load_Param.TabIndex = 15
        Me.Load_Param.Text = "Browse"
        Me.Load_Param.UseVisualStyleBackColor = True
        '
        'Load_Param_Loc
        '
        Me.Load_Param_Loc.Location = New System.Drawing.Point(54, 240)
        Me.Load_Param_Loc.Name = "Load_Param_Loc"
        Me.Load_Param_Loc.ReadOnly = True
        Me.Load_Param_Loc.Size = New System.Drawing.Size(363, 23)
        Me.Load_Param_Loc.TabIndex = 16
        '
        'SaveParam_Loc
        '
        Me.SaveParam_Loc.Location = New System.Drawing.Point(54, 182)
        Me.SaveParam_Loc.Name = "SaveParam_Loc"
        Me.SaveParam_Loc.ReadOnly = True
        Me.SaveParam_Loc.Size = New System.Drawing.Size(363, 23)
        Me.SaveParam_Loc.TabIndex = 14
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(456, 84)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(88, 23)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "Browse"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Save_Params
        '
        Me.Save_Params.Location = New System.Drawing.Point(456, 182)
        Me.Save_Params.Name = "Save_Params"
        Me.Save_Params.Size = New System.Drawing.Size(88, 23)
        Me.Save_Params.TabIndex = 13
        Me.Save_Params.Text = "Browse"
        Me.Save_Params.UseVisualStyleBackColor = True
        '
        'TB_6_4
        '
        Me.TB_6_4.BackColor = System.Drawing.Color.White
        Me.TB_6_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_6_4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_6_4.ForeColor = System.Drawing.Color.Red
        Me.TB_6_4.Location = New System.Drawing.Point(54, 160)
        Me.TB_6_4.Name = "TB_6_4"
        Me.TB_6_4.ReadOnly = True
        Me.TB_6_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_6_4.Size = New System.Drawing.Size(437, 16)
        Me.TB_6_4.TabIndex = 12
        Me.TB_6_4.Text = "Save Parameter File"
        '
        'Button2
        '
        Me.Button2.AutoSize = True
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = My.Resources.Resources.Go_BLOCK_Small
        Me.Button2.Location = New System.Drawing.Point(54, 341)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(67, 68)
        Me.Button2.TabIndex = 17
        Me.Button2.UseVisualStyleBackColor = False
        '
        'RichTextBox9
        '
        Me.RichTextBox9.BackColor = System.Drawing.Color.White
        Me.RichTextBox9.Location = New System.Drawing.Point(-1, 0)
        Me.RichTextBox9.Name = "RichTextBox9"
        Me.RichTextBox9.Size = New System.Drawing.Size(997, 77)
        Me.RichTextBox9.TabIndex = 18
        Me.RichTextBox9.Text = ""
        '
        'TSLogo
        '
        Me.TSLogo.Image = My.Resources.Resources.TS_logo_NEW
        Me.TSLogo.Location = New System.Drawing.Point(742, 3)
        Me.TSLogo.Name = "TSLogo"
        Me.TSLogo.Size = New System.Drawing.Size(48, 63)
        Me.TSLogo.TabIndex = 19
        Me.TSLogo.TabStop = False
        '
        'STEPLogo
        '
        Me.STEPLogo.Image = My.Resources.Resources._STEP
        Me.STEPLogo.Location = New System.Drawing.Point(3, 3)
        Me.STEPLogo.Name = "STEPLogo"
        Me.STEPLogo.Size = New System.Drawing.Size(144, 60)
        Me.STEPLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.STEPLogo.TabIndex = 2
        Me.STEPLogo.TabStop = False
        '
        'STEP_V1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(792, 601)
        Me.Controls.Add(Me.TSLogo)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.STEPLogo)
        Me.Controls.Add(Me.Banner_Back)
        Me.Controls.Add(Me.RichTextBox9)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(800, 630)
        Me.Name = "STEP_V1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "STEP V1.0"
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.Scotland_Image, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SDPA_Image, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LA_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Year_Selection_Panel.ResumeLayout(False)
        Me.Year_Selection_Panel.PerformLayout()
        Me.Interpolation_Panel.ResumeLayout(False)
        Me.Interpolation_Panel.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.TSLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STEPLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
