Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        Me.Label158 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.TabPage36 = New System.Windows.Forms.TabPage()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TabPage37 = New System.Windows.Forms.TabPage()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.TabPage38 = New System.Windows.Forms.TabPage()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TabPage40 = New System.Windows.Forms.TabPage()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.TabPage23 = New System.Windows.Forms.TabPage()
        Me.TabControl13 = New System.Windows.Forms.TabControl()
        Me.TabPage65 = New System.Windows.Forms.TabPage()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.TabPage66 = New System.Windows.Forms.TabPage()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.TabPage67 = New System.Windows.Forms.TabPage()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.TabPage68 = New System.Windows.Forms.TabPage()
        Me.TabControl14 = New System.Windows.Forms.TabControl()
        Me.TabPage69 = New System.Windows.Forms.TabPage()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.TabPage70 = New System.Windows.Forms.TabPage()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Label210 = New System.Windows.Forms.Label()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.TabPage71 = New System.Windows.Forms.TabPage()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Label211 = New System.Windows.Forms.Label()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.TabPage72 = New System.Windows.Forms.TabPage()
        Me.TabControl15 = New System.Windows.Forms.TabControl()
        Me.TabPage73 = New System.Windows.Forms.TabPage()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.TabPage74 = New System.Windows.Forms.TabPage()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.Label212 = New System.Windows.Forms.Label()
        Me.CheckBox28 = New System.Windows.Forms.CheckBox()
        Me.CheckBox29 = New System.Windows.Forms.CheckBox()
        Me.CheckBox30 = New System.Windows.Forms.CheckBox()
        Me.CheckBox31 = New System.Windows.Forms.CheckBox()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.CheckBox32 = New System.Windows.Forms.CheckBox()
        Me.TabPage75 = New System.Windows.Forms.TabPage()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Label213 = New System.Windows.Forms.Label()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.TabPage76 = New System.Windows.Forms.TabPage()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.DataGridView7 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Label214 = New System.Windows.Forms.Label()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.TabPage77 = New System.Windows.Forms.TabPage()
        Me.TabControl16 = New System.Windows.Forms.TabControl()
        Me.TabPage78 = New System.Windows.Forms.TabPage()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.CheckBox34 = New System.Windows.Forms.CheckBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.TabPage79 = New System.Windows.Forms.TabPage()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.DataGridView8 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.TabPage80 = New System.Windows.Forms.TabPage()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.DataGridView9 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Label216 = New System.Windows.Forms.Label()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.TabPage81 = New System.Windows.Forms.TabPage()
        Me.CheckBox36 = New System.Windows.Forms.CheckBox()
        Me.TabPage82 = New System.Windows.Forms.TabPage()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.CheckBox37 = New System.Windows.Forms.CheckBox()
        Me.Save_Btn = New System.Windows.Forms.Button()
        Me.Why_OK_Not_Enabled = New System.Windows.Forms.PictureBox()
        Me.Config_List = New System.Windows.Forms.ComboBox()
        Me.Dflt_Config_Lbl = New System.Windows.Forms.Label()
        Me.Video_Reporting = New System.Windows.Forms.PictureBox()
        Me.TabPage11.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox24.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox27.SuspendLayout()
        Me.TabPage17.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        CType(Me.Video_MAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl3.SuspendLayout()
        Me.TabPage25.SuspendLayout()
        Me.GroupBox37.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.QM_MAR_Intake_times_Empty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox41.SuspendLayout()
        Me.TabPage97.SuspendLayout()
        Me.GroupBox45.SuspendLayout()
        CType(Me.QM_MAR_Treating_Doctor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Pharm_Adress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Patient_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Facility_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAr_PAtient_Adress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Patient_birth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Patient_Photo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage98.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        CType(Me.QM_MAR_Repeat_Date_Block, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_MEd_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Brand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Start_END_Dates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Prescriber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Side_Effects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Nb_USed_Boxes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Instr_ASIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Drug_Desc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Text_Unused_Box, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_Empty_Sections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MAR_All_Meds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage96.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.Tab_MAR_Grouping.SuspendLayout()
        Me.MAR_PRN_Grouping_Tab.SuspendLayout()
        Me.TabPage24.SuspendLayout()
        Me.NB_Grouping.SuspendLayout()
        CType(Me.MAR_Seq_Oth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAR_Seq_Trt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAR_Seq_PRN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAR_Seq_Meds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage20.SuspendLayout()
        CType(Me.MAR_Top2_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAR_Top_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage21.SuspendLayout()
        CType(Me.MAR_Sig_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage22.SuspendLayout()
        CType(Me.QM_MAR_Allergies_Usage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MAR_Tabpage.SuspendLayout()
        CType(Me.MAR_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage41.SuspendLayout()
        CType(Me.MAR_Final_ImageHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Final_Txt_Cnt3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Final_Txt_Cnt2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Final_Txt_Cnt1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage31.SuspendLayout()
        CType(Me.Video_CDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CDR_Box_Height, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CDR_Nb_Box, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage39.SuspendLayout()
        Me.TabControl8.SuspendLayout()
        Me.TabPage50.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage94.SuspendLayout()
        Me.GroupBox53.SuspendLayout()
        CType(Me.QM_MOR_Treating_Doctor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Pharmacy_Adress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Facility, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_PAtient_Birth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Patient_Photo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage95.SuspendLayout()
        Me.GroupBox54.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.MOR_Med_Date_Block_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MOR_Int_Time_Date_Block_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Start_END_Dates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Prescriber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Side_Effects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Instr_ASIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_Drug_Desc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_MOR_ALL_Meds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage92.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Tab_MOR_Grouping.SuspendLayout()
        Me.MOR_PRN_Grouping_Tab.SuspendLayout()
        Me.TabPage44.SuspendLayout()
        Me.MOR_Nb_Grouping.SuspendLayout()
        Me.TabPage49.SuspendLayout()
        CType(Me.MOR_Top2_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MOR_Top_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage51.SuspendLayout()
        CType(Me.MOR_Sig_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage64.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage83.SuspendLayout()
        CType(Me.MOR_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage88.SuspendLayout()
        CType(Me.MOR_Final_ImageHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MOR_Final_Cnt3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MOR_Final_Cnt2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MOR_Final_Cnt1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.TabControl11.SuspendLayout()
        Me.TabPage61.SuspendLayout()
        CType(Me.MDC_In_Fields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MDC_Avail_Fields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage62.SuspendLayout()
        CType(Me.MDC_Top_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage63.SuspendLayout()
        CType(Me.MDC_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage54.SuspendLayout()
        CType(Me.QM_MVR_ALL_Meds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage52.SuspendLayout()
        CType(Me.MVR_TOP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage53.SuspendLayout()
        CType(Me.MVR_BOT_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage28.SuspendLayout()
        Me.TabControl6.SuspendLayout()
        Me.TabPage43.SuspendLayout()
        CType(Me.POS_Top, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage47.SuspendLayout()
        CType(Me.Pos_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage93.SuspendLayout()
        CType(Me.QM_POS_Allergies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Patient_Photo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Facility, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Birth_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Patient_Adress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.QM_POS_Split_Presc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Instr_ASIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Refills, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Rx_TYpe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox51.SuspendLayout()
        CType(Me.QM_POS_Presc_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Disp_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_NDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_All_Meds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_POS_Side_Effects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage27.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage30.SuspendLayout()
        CType(Me.POC_Top, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage42.SuspendLayout()
        CType(Me.POC_Bot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage48.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage99.SuspendLayout()
        CType(Me.QM_Poc_Split_Presc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.TabControl12.SuspendLayout()
        Me.TabPage84.SuspendLayout()
        Me.TabPage85.SuspendLayout()
        CType(Me.PRN_Med_Sheet_Top_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage86.SuspendLayout()
        CType(Me.PRN_Med_Sheet_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage87.SuspendLayout()
        CType(Me.PRN_Med_Sheet_Cols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabControl9.SuspendLayout()
        Me.TabPage55.SuspendLayout()
        CType(Me.QM_Profile_Grouping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage19.SuspendLayout()
        Me.TabPage56.SuspendLayout()
        CType(Me.Profile_Top_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage57.SuspendLayout()
        CType(Me.Profile_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.Video_RxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl10.SuspendLayout()
        Me.TabPage58.SuspendLayout()
        CType(Me.QM_RxList_Grouping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_RXlist_Pharm_Adress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_Rxlist_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_Rxlist_Facility, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_Rxlist_Patient_Adress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_Rxlist_Birth_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_RXList_Patient_Photo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage26.SuspendLayout()
        CType(Me.RxList_In_Fields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RxList_Avail_Fields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage59.SuspendLayout()
        CType(Me.RXList_Top_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu_MetaData.SuspendLayout()
        Me.TabPage60.SuspendLayout()
        CType(Me.RxList_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage18.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabControl17.SuspendLayout()
        Me.TabPage89.SuspendLayout()
        Me.TabPage90.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.HDR2_Top_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage91.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.HDR2_Bot_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage34.SuspendLayout()
        Me.TabPage29.SuspendLayout()
        Me.TabPage32.SuspendLayout()
        Me.TabPage33.SuspendLayout()
        Me.TabPage35.SuspendLayout()
        Me.TabPage36.SuspendLayout()
        Me.TabPage37.SuspendLayout()
        Me.TabPage38.SuspendLayout()
        Me.TabPage40.SuspendLayout()
        Me.TabPage23.SuspendLayout()
        Me.TabControl13.SuspendLayout()
        Me.TabPage65.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage66.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage67.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage68.SuspendLayout()
        Me.TabControl14.SuspendLayout()
        Me.TabPage69.SuspendLayout()
        Me.TabPage70.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage71.SuspendLayout()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage72.SuspendLayout()
        Me.TabControl15.SuspendLayout()
        Me.TabPage73.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage74.SuspendLayout()
        Me.TabPage75.SuspendLayout()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage76.SuspendLayout()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage77.SuspendLayout()
        Me.TabControl16.SuspendLayout()
        Me.TabPage78.SuspendLayout()
        Me.TabPage79.SuspendLayout()
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage80.SuspendLayout()
        CType(Me.DataGridView9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage81.SuspendLayout()
        Me.TabPage82.SuspendLayout()
        CType(Me.Why_OK_Not_Enabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Video_Reporting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.Location = New System.Drawing.Point(1033, 514)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 30)
        Me.OK_Button.TabIndex = 9
        Me.OK_Button.Text = "Save && E&xit !"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.Location = New System.Drawing.Point(950, 514)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 30)
        Me.Cancel_Button.TabIndex = 10
        Me.Cancel_Button.Text = "&Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage11.Controls.Add(Me.GroupBox15)
        Me.TabPage11.Controls.Add(Me.GroupBox16)
        Me.TabPage11.Controls.Add(Me.GroupBox17)
        Me.TabPage11.Controls.Add(Me.GroupBox18)
        Me.TabPage11.Controls.Add(Me.GroupBox19)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(414, 308)
        Me.TabPage11.TabIndex = 0
        Me.TabPage11.Text = "Dosette"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.RadioButton1)
        Me.GroupBox15.Controls.Add(Me.Label55)
        Me.GroupBox15.Controls.Add(Me.RadioButton2)
        Me.GroupBox15.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(372, 47)
        Me.GroupBox15.TabIndex = 25
        Me.GroupBox15.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(119, 17)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(68, 17)
        Me.RadioButton1.TabIndex = 11
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Standard"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(6, 21)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(60, 13)
        Me.Label55.TabIndex = 10
        Me.Label55.Text = "Label Type"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(197, 17)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton2.TabIndex = 10
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Class B ( Alum. Foil )"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.RadioButton3)
        Me.GroupBox16.Controls.Add(Me.RadioButton4)
        Me.GroupBox16.Controls.Add(Me.Label56)
        Me.GroupBox16.Controls.Add(Me.RadioButton5)
        Me.GroupBox16.Location = New System.Drawing.Point(8, 138)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(372, 47)
        Me.GroupBox16.TabIndex = 24
        Me.GroupBox16.TabStop = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(94, 17)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(114, 17)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Optimize for Space"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(223, 17)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton4.TabIndex = 11
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "1 line"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 21)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(77, 13)
        Me.Label56.TabIndex = 10
        Me.Label56.Text = "Header Format"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(290, 17)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(55, 17)
        Me.RadioButton5.TabIndex = 10
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "2 lines"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.CheckBox1)
        Me.GroupBox17.Location = New System.Drawing.Point(7, 251)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(372, 43)
        Me.GroupBox17.TabIndex = 23
        Me.GroupBox17.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(9, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(325, 17)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Print Brand Name in Description if Generic is used ( if available )"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.ComboBox1)
        Me.GroupBox18.Controls.Add(Me.Label57)
        Me.GroupBox18.Location = New System.Drawing.Point(8, 196)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(372, 43)
        Me.GroupBox18.TabIndex = 22
        Me.GroupBox18.TabStop = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"None (Default)", "Jalrifen", "#3 - Silver", "#4 - Titanium", "User Defined #1"})
        Me.ComboBox1.Location = New System.Drawing.Point(132, 15)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(151, 21)
        Me.ComboBox1.TabIndex = 4
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(6, 18)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(120, 13)
        Me.Label57.TabIndex = 7
        Me.Label57.Text = "Print customization Set :"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.CheckBox2)
        Me.GroupBox19.Controls.Add(Me.Label58)
        Me.GroupBox19.Controls.Add(Me.RadioButton6)
        Me.GroupBox19.Controls.Add(Me.RadioButton7)
        Me.GroupBox19.Location = New System.Drawing.Point(8, 63)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(372, 64)
        Me.GroupBox19.TabIndex = 3
        Me.GroupBox19.TabStop = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(9, 37)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(108, 17)
        Me.CheckBox2.TabIndex = 9
        Me.CheckBox2.Text = "Print Compressed"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(6, 16)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(79, 13)
        Me.Label58.TabIndex = 7
        Me.Label58.Text = "Dosette Format"
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(119, 14)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(68, 17)
        Me.RadioButton6.TabIndex = 4
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Standard"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(197, 14)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton7.TabIndex = 5
        Me.RadioButton7.Text = "With Medication"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage12.Controls.Add(Me.GroupBox20)
        Me.TabPage12.Controls.Add(Me.GroupBox21)
        Me.TabPage12.Controls.Add(Me.GroupBox23)
        Me.TabPage12.Controls.Add(Me.GroupBox24)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(414, 308)
        Me.TabPage12.TabIndex = 4
        Me.TabPage12.Text = "Blisters"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox20.Controls.Add(Me.RadioButton8)
        Me.GroupBox20.Controls.Add(Me.RadioButton9)
        Me.GroupBox20.Controls.Add(Me.RadioButton10)
        Me.GroupBox20.Controls.Add(Me.Label59)
        Me.GroupBox20.Location = New System.Drawing.Point(11, 213)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(372, 43)
        Me.GroupBox20.TabIndex = 22
        Me.GroupBox20.TabStop = False
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(299, 12)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(62, 17)
        Me.RadioButton8.TabIndex = 8
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Nothing"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(128, 12)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(41, 17)
        Me.RadioButton9.TabIndex = 6
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Qty"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(216, 12)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(44, 17)
        Me.RadioButton10.TabIndex = 7
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Tag"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(6, 16)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(94, 13)
        Me.Label59.TabIndex = 7
        Me.Label59.Text = "Medication Prefix :"
        '
        'GroupBox21
        '
        Me.GroupBox21.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox21.Controls.Add(Me.GroupBox22)
        Me.GroupBox21.Controls.Add(Me.RadioButton13)
        Me.GroupBox21.Controls.Add(Me.RadioButton14)
        Me.GroupBox21.Controls.Add(Me.RadioButton15)
        Me.GroupBox21.Controls.Add(Me.Label60)
        Me.GroupBox21.Location = New System.Drawing.Point(8, 17)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(372, 71)
        Me.GroupBox21.TabIndex = 4
        Me.GroupBox21.TabStop = False
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.RadioButton11)
        Me.GroupBox22.Controls.Add(Me.RadioButton12)
        Me.GroupBox22.Location = New System.Drawing.Point(119, 27)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(126, 38)
        Me.GroupBox22.TabIndex = 20
        Me.GroupBox22.TabStop = False
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(68, 14)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton11.TabIndex = 7
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "Right"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(10, 14)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton12.TabIndex = 6
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Text = "Center"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(237, 12)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(62, 17)
        Me.RadioButton13.TabIndex = 8
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "Nothing"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(129, 12)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(49, 17)
        Me.RadioButton14.TabIndex = 6
        Me.RadioButton14.TabStop = True
        Me.RadioButton14.Text = "Logo"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(184, 12)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(46, 17)
        Me.RadioButton15.TabIndex = 7
        Me.RadioButton15.TabStop = True
        Me.RadioButton15.Text = "Text"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(6, 16)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(117, 13)
        Me.Label60.TabIndex = 7
        Me.Label60.Text = "Pharmacy Info in Cells :"
        '
        'GroupBox23
        '
        Me.GroupBox23.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox23.Controls.Add(Me.CheckBox3)
        Me.GroupBox23.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox23.Controls.Add(Me.Label61)
        Me.GroupBox23.Location = New System.Drawing.Point(11, 94)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(369, 64)
        Me.GroupBox23.TabIndex = 8
        Me.GroupBox23.TabStop = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(9, 40)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(159, 17)
        Me.CheckBox3.TabIndex = 10
        Me.CheckBox3.Text = "Print Expriy Date within Cells"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(132, 14)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown1.TabIndex = 28
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(6, 16)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(113, 13)
        Me.Label61.TabIndex = 7
        Me.Label61.Text = "Expiry Period ( Days ) :"
        '
        'GroupBox24
        '
        Me.GroupBox24.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox24.Controls.Add(Me.RadioButton16)
        Me.GroupBox24.Controls.Add(Me.RadioButton17)
        Me.GroupBox24.Controls.Add(Me.RadioButton18)
        Me.GroupBox24.Controls.Add(Me.Label62)
        Me.GroupBox24.Location = New System.Drawing.Point(11, 164)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(372, 43)
        Me.GroupBox24.TabIndex = 21
        Me.GroupBox24.TabStop = False
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(299, 12)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(62, 17)
        Me.RadioButton16.TabIndex = 8
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Text = "Nothing"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(128, 12)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(73, 17)
        Me.RadioButton17.TabIndex = 6
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "Date+Day"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(216, 12)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton18.TabIndex = 7
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Text = "Day only"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(6, 16)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(107, 13)
        Me.Label62.TabIndex = 7
        Me.Label62.Text = "Date Format in Cells :"
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.GroupBox25)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(414, 308)
        Me.TabPage13.TabIndex = 6
        Me.TabPage13.Text = "MAR"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox25.Controls.Add(Me.TextBox1)
        Me.GroupBox25.Controls.Add(Me.Label63)
        Me.GroupBox25.Controls.Add(Me.Label64)
        Me.GroupBox25.Controls.Add(Me.Label65)
        Me.GroupBox25.Controls.Add(Me.Label66)
        Me.GroupBox25.Controls.Add(Me.TextBox2)
        Me.GroupBox25.Controls.Add(Me.Label67)
        Me.GroupBox25.Controls.Add(Me.TextBox3)
        Me.GroupBox25.Controls.Add(Me.TextBox4)
        Me.GroupBox25.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(256, 180)
        Me.GroupBox25.TabIndex = 51
        Me.GroupBox25.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(73, 146)
        Me.TextBox1.MaxLength = 15
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(144, 20)
        Me.TextBox1.TabIndex = 55
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(6, 148)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(50, 16)
        Me.Label63.TabIndex = 54
        Me.Label63.Text = "BedTime"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(6, 113)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(47, 16)
        Me.Label64.TabIndex = 53
        Me.Label64.Text = "Evening"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(6, 79)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(34, 16)
        Me.Label65.TabIndex = 52
        Me.Label65.Text = "Noon"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(6, 48)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(47, 16)
        Me.Label66.TabIndex = 51
        Me.Label66.Text = "Morning"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(73, 44)
        Me.TextBox2.MaxLength = 15
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(144, 20)
        Me.TextBox2.TabIndex = 47
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(6, 16)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(144, 16)
        Me.Label67.TabIndex = 48
        Me.Label67.Text = "Intake Times Descriptions"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(73, 78)
        Me.TextBox3.MaxLength = 15
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(144, 20)
        Me.TextBox3.TabIndex = 49
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(73, 112)
        Me.TextBox4.MaxLength = 15
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(144, 20)
        Me.TextBox4.TabIndex = 50
        '
        'TabPage14
        '
        Me.TabPage14.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage14.Controls.Add(Me.Label68)
        Me.TabPage14.Controls.Add(Me.Label69)
        Me.TabPage14.Controls.Add(Me.Label70)
        Me.TabPage14.Controls.Add(Me.Label71)
        Me.TabPage14.Controls.Add(Me.Label72)
        Me.TabPage14.Controls.Add(Me.Label73)
        Me.TabPage14.Controls.Add(Me.TextBox5)
        Me.TabPage14.Controls.Add(Me.TextBox6)
        Me.TabPage14.Controls.Add(Me.TextBox7)
        Me.TabPage14.Controls.Add(Me.TextBox8)
        Me.TabPage14.Controls.Add(Me.TextBox9)
        Me.TabPage14.Controls.Add(Me.TextBox10)
        Me.TabPage14.Controls.Add(Me.TextBox11)
        Me.TabPage14.Controls.Add(Me.Label74)
        Me.TabPage14.Controls.Add(Me.Label75)
        Me.TabPage14.Controls.Add(Me.Label76)
        Me.TabPage14.Controls.Add(Me.Label77)
        Me.TabPage14.Controls.Add(Me.Label78)
        Me.TabPage14.Controls.Add(Me.Label79)
        Me.TabPage14.Controls.Add(Me.Label80)
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(414, 308)
        Me.TabPage14.TabIndex = 2
        Me.TabPage14.Text = "Pharmacy"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(14, 262)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(98, 13)
        Me.Label68.TabIndex = 41
        Me.Label68.Text = "* = Mandatory Field"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(294, 38)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(11, 13)
        Me.Label69.TabIndex = 40
        Me.Label69.Text = "*"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(294, 150)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(11, 13)
        Me.Label70.TabIndex = 39
        Me.Label70.Text = "*"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(294, 121)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(11, 13)
        Me.Label71.TabIndex = 38
        Me.Label71.Text = "*"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(294, 92)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(11, 13)
        Me.Label72.TabIndex = 37
        Me.Label72.Text = "*"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(294, 11)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(11, 13)
        Me.Label73.TabIndex = 36
        Me.Label73.Text = "*"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(120, 180)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(168, 20)
        Me.TextBox5.TabIndex = 35
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(120, 150)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(168, 20)
        Me.TextBox6.TabIndex = 33
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(120, 121)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(168, 20)
        Me.TextBox7.TabIndex = 32
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(120, 92)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(168, 20)
        Me.TextBox8.TabIndex = 31
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(120, 66)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(168, 20)
        Me.TextBox9.TabIndex = 30
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(120, 38)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(168, 20)
        Me.TextBox10.TabIndex = 29
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(120, 11)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(168, 20)
        Me.TextBox11.TabIndex = 23
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(14, 187)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(75, 13)
        Me.Label74.TabIndex = 34
        Me.Label74.Text = "Telephone No"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(16, 157)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(49, 13)
        Me.Label75.TabIndex = 28
        Me.Label75.Text = "Zip code"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(16, 128)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(32, 13)
        Me.Label76.TabIndex = 27
        Me.Label76.Text = "State"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(16, 99)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(24, 13)
        Me.Label77.TabIndex = 26
        Me.Label77.Text = "City"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(16, 73)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(61, 13)
        Me.Label78.TabIndex = 25
        Me.Label78.Text = "Address #2"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(16, 45)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(61, 13)
        Me.Label79.TabIndex = 24
        Me.Label79.Text = "Address #1"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(16, 18)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(85, 13)
        Me.Label80.TabIndex = 23
        Me.Label80.Text = "Pharmacy Name"
        '
        'TabPage15
        '
        Me.TabPage15.Controls.Add(Me.Button2)
        Me.TabPage15.Controls.Add(Me.Button3)
        Me.TabPage15.Controls.Add(Me.TextBox12)
        Me.TabPage15.Controls.Add(Me.Label81)
        Me.TabPage15.Controls.Add(Me.ComboBox2)
        Me.TabPage15.Controls.Add(Me.TextBox13)
        Me.TabPage15.Controls.Add(Me.TextBox14)
        Me.TabPage15.Controls.Add(Me.TextBox15)
        Me.TabPage15.Controls.Add(Me.TextBox16)
        Me.TabPage15.Controls.Add(Me.TextBox17)
        Me.TabPage15.Controls.Add(Me.TextBox18)
        Me.TabPage15.Controls.Add(Me.Label82)
        Me.TabPage15.Controls.Add(Me.Label83)
        Me.TabPage15.Controls.Add(Me.Label84)
        Me.TabPage15.Controls.Add(Me.Label85)
        Me.TabPage15.Controls.Add(Me.Label86)
        Me.TabPage15.Controls.Add(Me.Label87)
        Me.TabPage15.Controls.Add(Me.Label88)
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(414, 308)
        Me.TabPage15.TabIndex = 5
        Me.TabPage15.Text = "Facilities"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(316, 43)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 53
        Me.Button2.TabStop = False
        Me.Button2.Text = "Remove"

    End Sub

End Class
