Partial Friend Class FormBackground
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBackground))
        Me._Command1_12 = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Frame1_8 = New System.Windows.Forms.Panel()
        Me._Picture1_161 = New System.Windows.Forms.PictureBox()
        Me._Picture1_160 = New System.Windows.Forms.PictureBox()
        Me._Picture1_159 = New System.Windows.Forms.PictureBox()
        Me._Picture1_158 = New System.Windows.Forms.PictureBox()
        Me._Picture1_157 = New System.Windows.Forms.PictureBox()
        Me._Picture1_156 = New System.Windows.Forms.PictureBox()
        Me._Picture1_155 = New System.Windows.Forms.PictureBox()
        Me._Picture1_154 = New System.Windows.Forms.PictureBox()
        Me._Picture1_153 = New System.Windows.Forms.PictureBox()
        Me._Picture1_152 = New System.Windows.Forms.PictureBox()
        Me._Picture1_151 = New System.Windows.Forms.PictureBox()
        Me._Picture1_150 = New System.Windows.Forms.PictureBox()
        Me._Picture1_149 = New System.Windows.Forms.PictureBox()
        Me._Picture1_148 = New System.Windows.Forms.PictureBox()
        Me._Picture1_147 = New System.Windows.Forms.PictureBox()
        Me._Picture1_146 = New System.Windows.Forms.PictureBox()
        Me._Picture1_145 = New System.Windows.Forms.PictureBox()
        Me._Picture1_144 = New System.Windows.Forms.PictureBox()
        Me._Frame1_7 = New System.Windows.Forms.Panel()
        Me._Picture1_143 = New System.Windows.Forms.PictureBox()
        Me._Picture1_142 = New System.Windows.Forms.PictureBox()
        Me._Picture1_141 = New System.Windows.Forms.PictureBox()
        Me._Picture1_140 = New System.Windows.Forms.PictureBox()
        Me._Picture1_139 = New System.Windows.Forms.PictureBox()
        Me._Picture1_138 = New System.Windows.Forms.PictureBox()
        Me._Picture1_137 = New System.Windows.Forms.PictureBox()
        Me._Picture1_136 = New System.Windows.Forms.PictureBox()
        Me._Picture1_135 = New System.Windows.Forms.PictureBox()
        Me._Picture1_134 = New System.Windows.Forms.PictureBox()
        Me._Picture1_133 = New System.Windows.Forms.PictureBox()
        Me._Picture1_132 = New System.Windows.Forms.PictureBox()
        Me._Picture1_131 = New System.Windows.Forms.PictureBox()
        Me._Picture1_130 = New System.Windows.Forms.PictureBox()
        Me._Picture1_129 = New System.Windows.Forms.PictureBox()
        Me._Picture1_128 = New System.Windows.Forms.PictureBox()
        Me._Picture1_127 = New System.Windows.Forms.PictureBox()
        Me._Picture1_126 = New System.Windows.Forms.PictureBox()
        Me._Frame1_6 = New System.Windows.Forms.Panel()
        Me._Picture1_125 = New System.Windows.Forms.PictureBox()
        Me._Picture1_124 = New System.Windows.Forms.PictureBox()
        Me._Picture1_123 = New System.Windows.Forms.PictureBox()
        Me._Picture1_122 = New System.Windows.Forms.PictureBox()
        Me._Picture1_121 = New System.Windows.Forms.PictureBox()
        Me._Picture1_120 = New System.Windows.Forms.PictureBox()
        Me._Picture1_119 = New System.Windows.Forms.PictureBox()
        Me._Picture1_118 = New System.Windows.Forms.PictureBox()
        Me._Picture1_117 = New System.Windows.Forms.PictureBox()
        Me._Picture1_116 = New System.Windows.Forms.PictureBox()
        Me._Picture1_115 = New System.Windows.Forms.PictureBox()
        Me._Picture1_114 = New System.Windows.Forms.PictureBox()
        Me._Picture1_113 = New System.Windows.Forms.PictureBox()
        Me._Picture1_112 = New System.Windows.Forms.PictureBox()
        Me._Picture1_111 = New System.Windows.Forms.PictureBox()
        Me._Picture1_110 = New System.Windows.Forms.PictureBox()
        Me._Picture1_109 = New System.Windows.Forms.PictureBox()
        Me._Picture1_108 = New System.Windows.Forms.PictureBox()
        Me._Frame1_5 = New System.Windows.Forms.Panel()
        Me._Picture1_107 = New System.Windows.Forms.PictureBox()
        Me._Picture1_106 = New System.Windows.Forms.PictureBox()
        Me._Picture1_105 = New System.Windows.Forms.PictureBox()
        Me._Picture1_104 = New System.Windows.Forms.PictureBox()
        Me._Picture1_103 = New System.Windows.Forms.PictureBox()
        Me._Picture1_102 = New System.Windows.Forms.PictureBox()
        Me._Picture1_101 = New System.Windows.Forms.PictureBox()
        Me._Picture1_100 = New System.Windows.Forms.PictureBox()
        Me._Picture1_99 = New System.Windows.Forms.PictureBox()
        Me._Picture1_98 = New System.Windows.Forms.PictureBox()
        Me._Picture1_97 = New System.Windows.Forms.PictureBox()
        Me._Picture1_96 = New System.Windows.Forms.PictureBox()
        Me._Picture1_95 = New System.Windows.Forms.PictureBox()
        Me._Picture1_94 = New System.Windows.Forms.PictureBox()
        Me._Picture1_93 = New System.Windows.Forms.PictureBox()
        Me._Picture1_92 = New System.Windows.Forms.PictureBox()
        Me._Picture1_91 = New System.Windows.Forms.PictureBox()
        Me._Picture1_90 = New System.Windows.Forms.PictureBox()
        Me._Frame1_4 = New System.Windows.Forms.Panel()
        Me._Picture1_89 = New System.Windows.Forms.PictureBox()
        Me._Picture1_88 = New System.Windows.Forms.PictureBox()
        Me._Picture1_87 = New System.Windows.Forms.PictureBox()
        Me._Picture1_86 = New System.Windows.Forms.PictureBox()
        Me._Picture1_85 = New System.Windows.Forms.PictureBox()
        Me._Picture1_84 = New System.Windows.Forms.PictureBox()
        Me._Picture1_83 = New System.Windows.Forms.PictureBox()
        Me._Picture1_82 = New System.Windows.Forms.PictureBox()
        Me._Picture1_81 = New System.Windows.Forms.PictureBox()
        Me._Picture1_80 = New System.Windows.Forms.PictureBox()
        Me._Picture1_79 = New System.Windows.Forms.PictureBox()
        Me._Picture1_78 = New System.Windows.Forms.PictureBox()
        Me._Picture1_77 = New System.Windows.Forms.PictureBox()
        Me._Picture1_76 = New System.Windows.Forms.PictureBox()
        Me._Picture1_75 = New System.Windows.Forms.PictureBox()
        Me._Picture1_74 = New System.Windows.Forms.PictureBox()
        Me._Picture1_73 = New System.Windows.Forms.PictureBox()
        Me._Picture1_72 = New System.Windows.Forms.PictureBox()
        Me._Frame1_3 = New System.Windows.Forms.Panel()
        Me._Picture1_71 = New System.Windows.Forms.PictureBox()
        Me._Picture1_70 = New System.Windows.Forms.PictureBox()
        Me._Picture1_69 = New System.Windows.Forms.PictureBox()
        Me._Picture1_68 = New System.Windows.Forms.PictureBox()
        Me._Picture1_67 = New System.Windows.Forms.PictureBox()
        Me._Picture1_66 = New System.Windows.Forms.PictureBox()
        Me._Picture1_65 = New System.Windows.Forms.PictureBox()
        Me._Picture1_64 = New System.Windows.Forms.PictureBox()
        Me._Picture1_63 = New System.Windows.Forms.PictureBox()
        Me._Picture1_62 = New System.Windows.Forms.PictureBox()
        Me._Picture1_61 = New System.Windows.Forms.PictureBox()
        Me._Picture1_60 = New System.Windows.Forms.PictureBox()
        Me._Picture1_59 = New System.Windows.Forms.PictureBox()
        Me._Picture1_58 = New System.Windows.Forms.PictureBox()
        Me._Picture1_57 = New System.Windows.Forms.PictureBox()
        Me._Picture1_56 = New System.Windows.Forms.PictureBox()
        Me._Picture1_55 = New System.Windows.Forms.PictureBox()
        Me._Picture1_54 = New System.Windows.Forms.PictureBox()
        Me._Frame1_2 = New System.Windows.Forms.Panel()
        Me._Picture1_53 = New System.Windows.Forms.PictureBox()
        Me._Picture1_52 = New System.Windows.Forms.PictureBox()
        Me._Picture1_51 = New System.Windows.Forms.PictureBox()
        Me._Picture1_50 = New System.Windows.Forms.PictureBox()
        Me._Picture1_49 = New System.Windows.Forms.PictureBox()
        Me._Picture1_48 = New System.Windows.Forms.PictureBox()
        Me._Picture1_47 = New System.Windows.Forms.PictureBox()
        Me._Picture1_46 = New System.Windows.Forms.PictureBox()
        Me._Picture1_45 = New System.Windows.Forms.PictureBox()
        Me._Picture1_44 = New System.Windows.Forms.PictureBox()
        Me._Picture1_43 = New System.Windows.Forms.PictureBox()
        Me._Picture1_42 = New System.Windows.Forms.PictureBox()
        Me._Picture1_41 = New System.Windows.Forms.PictureBox()
        Me._Picture1_40 = New System.Windows.Forms.PictureBox()
        Me._Picture1_39 = New System.Windows.Forms.PictureBox()
        Me._Picture1_38 = New System.Windows.Forms.PictureBox()
        Me._Picture1_37 = New System.Windows.Forms.PictureBox()
        Me._Picture1_36 = New System.Windows.Forms.PictureBox()
        Me._Frame1_1 = New System.Windows.Forms.Panel()
        Me._Picture1_35 = New System.Windows.Forms.PictureBox()
        Me._Picture1_34 = New System.Windows.Forms.PictureBox()
        Me._Picture1_33 = New System.Windows.Forms.PictureBox()
        Me._Picture1_32 = New System.Windows.Forms.PictureBox()
        Me._Picture1_31 = New System.Windows.Forms.PictureBox()
        Me._Picture1_30 = New System.Windows.Forms.PictureBox()
        Me._Picture1_29 = New System.Windows.Forms.PictureBox()
        Me._Picture1_28 = New System.Windows.Forms.PictureBox()
        Me._Picture1_27 = New System.Windows.Forms.PictureBox()
        Me._Picture1_26 = New System.Windows.Forms.PictureBox()
        Me._Picture1_25 = New System.Windows.Forms.PictureBox()
        Me._Picture1_24 = New System.Windows.Forms.PictureBox()
        Me._Picture1_23 = New System.Windows.Forms.PictureBox()
        Me._Picture1_22 = New System.Windows.Forms.PictureBox()
        Me._Picture1_21 = New System.Windows.Forms.PictureBox()
        Me._Picture1_20 = New System.Windows.Forms.PictureBox()
        Me._Picture1_19 = New System.Windows.Forms.PictureBox()
        Me._Picture1_18 = New System.Windows.Forms.PictureBox()
        Me._Frame1_0 = New System.Windows.Forms.Panel()
        Me._Picture1_17 = New System.Windows.Forms.PictureBox()
        Me._Picture1_16 = New System.Windows.Forms.PictureBox()
        Me._Picture1_15 = New System.Windows.Forms.PictureBox()
        Me._Picture1_14 = New System.Windows.Forms.PictureBox()
        Me._Picture1_13 = New System.Windows.Forms.PictureBox()
        Me._Picture1_12 = New System.Windows.Forms.PictureBox()
        Me._Picture1_11 = New System.Windows.Forms.PictureBox()
        Me._Picture1_10 = New System.Windows.Forms.PictureBox()
        Me._Picture1_9 = New System.Windows.Forms.PictureBox()
        Me._Picture1_8 = New System.Windows.Forms.PictureBox()
        Me._Picture1_7 = New System.Windows.Forms.PictureBox()
        Me._Picture1_6 = New System.Windows.Forms.PictureBox()
        Me._Picture1_5 = New System.Windows.Forms.PictureBox()
        Me._Picture1_4 = New System.Windows.Forms.PictureBox()
        Me._Picture1_3 = New System.Windows.Forms.PictureBox()
        Me._Picture1_2 = New System.Windows.Forms.PictureBox()
        Me._Picture1_1 = New System.Windows.Forms.PictureBox()
        Me._Picture1_0 = New System.Windows.Forms.PictureBox()
        Me._HScroll1_2 = New System.Windows.Forms.HScrollBar()
        Me._HScroll1_1 = New System.Windows.Forms.HScrollBar()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me._HScroll1_0 = New System.Windows.Forms.HScrollBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me._Frame1_8.SuspendLayout()
        CType(Me._Picture1_161, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_160, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_159, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_158, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_157, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_156, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_155, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_154, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_153, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_152, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_151, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_150, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_149, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_148, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_147, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_146, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_145, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_144, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_7.SuspendLayout()
        CType(Me._Picture1_143, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_142, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_141, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_140, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_139, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_138, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_137, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_136, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_135, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_134, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_133, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_132, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_131, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_130, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_129, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_128, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_127, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_126, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_6.SuspendLayout()
        CType(Me._Picture1_125, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_124, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_123, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_122, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_121, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_120, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_119, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_118, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_117, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_116, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_115, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_114, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_113, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_112, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_111, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_110, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_109, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_108, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_5.SuspendLayout()
        CType(Me._Picture1_107, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_106, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_105, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_104, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_103, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_102, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_101, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_99, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_98, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_97, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_96, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_95, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_94, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_93, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_92, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_91, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_90, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_4.SuspendLayout()
        CType(Me._Picture1_89, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_88, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_87, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_86, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_85, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_83, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_82, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_81, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_80, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_79, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_78, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_77, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_76, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_75, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_74, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_72, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_3.SuspendLayout()
        CType(Me._Picture1_71, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_70, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_69, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_68, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_67, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_66, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_65, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_64, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_63, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_62, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_61, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_59, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_58, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_57, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_56, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_54, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_2.SuspendLayout()
        CType(Me._Picture1_53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_49, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_48, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_36, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_1.SuspendLayout()
        CType(Me._Picture1_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_18, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_0.SuspendLayout()
        CType(Me._Picture1_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Command1_12
        '
        Me._Command1_12.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_12.Location = New System.Drawing.Point(91, 431)
        Me._Command1_12.Name = "_Command1_12"
        Me._Command1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_12.Size = New System.Drawing.Size(730, 43)
        Me._Command1_12.TabIndex = 12
        Me._Command1_12.Text = "Change colors"
        Me._Command1_12.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Frame1_8)
        Me.Frame2.Controls.Add(Me._Frame1_7)
        Me.Frame2.Controls.Add(Me._Frame1_6)
        Me.Frame2.Controls.Add(Me._Frame1_5)
        Me.Frame2.Controls.Add(Me._Frame1_4)
        Me.Frame2.Controls.Add(Me._Frame1_3)
        Me.Frame2.Controls.Add(Me._Frame1_2)
        Me.Frame2.Controls.Add(Me._Frame1_1)
        Me.Frame2.Controls.Add(Me._Frame1_0)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(91, 61)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(732, 364)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Random presets"
        '
        '_Frame1_8
        '
        Me._Frame1_8.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_8.Controls.Add(Me._Picture1_161)
        Me._Frame1_8.Controls.Add(Me._Picture1_160)
        Me._Frame1_8.Controls.Add(Me._Picture1_159)
        Me._Frame1_8.Controls.Add(Me._Picture1_158)
        Me._Frame1_8.Controls.Add(Me._Picture1_157)
        Me._Frame1_8.Controls.Add(Me._Picture1_156)
        Me._Frame1_8.Controls.Add(Me._Picture1_155)
        Me._Frame1_8.Controls.Add(Me._Picture1_154)
        Me._Frame1_8.Controls.Add(Me._Picture1_153)
        Me._Frame1_8.Controls.Add(Me._Picture1_152)
        Me._Frame1_8.Controls.Add(Me._Picture1_151)
        Me._Frame1_8.Controls.Add(Me._Picture1_150)
        Me._Frame1_8.Controls.Add(Me._Picture1_149)
        Me._Frame1_8.Controls.Add(Me._Picture1_148)
        Me._Frame1_8.Controls.Add(Me._Picture1_147)
        Me._Frame1_8.Controls.Add(Me._Picture1_146)
        Me._Frame1_8.Controls.Add(Me._Picture1_145)
        Me._Frame1_8.Controls.Add(Me._Picture1_144)
        Me._Frame1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_8.Location = New System.Drawing.Point(19, 310)
        Me._Frame1_8.Name = "_Frame1_8"
        Me._Frame1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_8.Size = New System.Drawing.Size(694, 37)
        Me._Frame1_8.TabIndex = 173
        '
        '_Picture1_161
        '
        Me._Picture1_161.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_161.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_161.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_161.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_161.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_161.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_161.Name = "_Picture1_161"
        Me._Picture1_161.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_161.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_161.TabIndex = 191
        Me._Picture1_161.TabStop = False
        '
        '_Picture1_160
        '
        Me._Picture1_160.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_160.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_160.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_160.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_160.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_160.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_160.Name = "_Picture1_160"
        Me._Picture1_160.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_160.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_160.TabIndex = 190
        Me._Picture1_160.TabStop = False
        '
        '_Picture1_159
        '
        Me._Picture1_159.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_159.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_159.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_159.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_159.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_159.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_159.Name = "_Picture1_159"
        Me._Picture1_159.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_159.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_159.TabIndex = 189
        Me._Picture1_159.TabStop = False
        '
        '_Picture1_158
        '
        Me._Picture1_158.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_158.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_158.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_158.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_158.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_158.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_158.Name = "_Picture1_158"
        Me._Picture1_158.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_158.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_158.TabIndex = 188
        Me._Picture1_158.TabStop = False
        '
        '_Picture1_157
        '
        Me._Picture1_157.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_157.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_157.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_157.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_157.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_157.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_157.Name = "_Picture1_157"
        Me._Picture1_157.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_157.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_157.TabIndex = 187
        Me._Picture1_157.TabStop = False
        '
        '_Picture1_156
        '
        Me._Picture1_156.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_156.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_156.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_156.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_156.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_156.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_156.Name = "_Picture1_156"
        Me._Picture1_156.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_156.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_156.TabIndex = 186
        Me._Picture1_156.TabStop = False
        '
        '_Picture1_155
        '
        Me._Picture1_155.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_155.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_155.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_155.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_155.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_155.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_155.Name = "_Picture1_155"
        Me._Picture1_155.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_155.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_155.TabIndex = 185
        Me._Picture1_155.TabStop = False
        '
        '_Picture1_154
        '
        Me._Picture1_154.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_154.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_154.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_154.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_154.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_154.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_154.Name = "_Picture1_154"
        Me._Picture1_154.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_154.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_154.TabIndex = 184
        Me._Picture1_154.TabStop = False
        '
        '_Picture1_153
        '
        Me._Picture1_153.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_153.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_153.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_153.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_153.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_153.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_153.Name = "_Picture1_153"
        Me._Picture1_153.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_153.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_153.TabIndex = 183
        Me._Picture1_153.TabStop = False
        '
        '_Picture1_152
        '
        Me._Picture1_152.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_152.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_152.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_152.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_152.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_152.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_152.Name = "_Picture1_152"
        Me._Picture1_152.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_152.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_152.TabIndex = 182
        Me._Picture1_152.TabStop = False
        '
        '_Picture1_151
        '
        Me._Picture1_151.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_151.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_151.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_151.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_151.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_151.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_151.Name = "_Picture1_151"
        Me._Picture1_151.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_151.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_151.TabIndex = 181
        Me._Picture1_151.TabStop = False
        '
        '_Picture1_150
        '
        Me._Picture1_150.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_150.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_150.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_150.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_150.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_150.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_150.Name = "_Picture1_150"
        Me._Picture1_150.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_150.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_150.TabIndex = 180
        Me._Picture1_150.TabStop = False
        '
        '_Picture1_149
        '
        Me._Picture1_149.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_149.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_149.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_149.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_149.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_149.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_149.Name = "_Picture1_149"
        Me._Picture1_149.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_149.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_149.TabIndex = 179
        Me._Picture1_149.TabStop = False
        '
        '_Picture1_148
        '
        Me._Picture1_148.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_148.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_148.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_148.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_148.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_148.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_148.Name = "_Picture1_148"
        Me._Picture1_148.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_148.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_148.TabIndex = 178
        Me._Picture1_148.TabStop = False
        '
        '_Picture1_147
        '
        Me._Picture1_147.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_147.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_147.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_147.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_147.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_147.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_147.Name = "_Picture1_147"
        Me._Picture1_147.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_147.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_147.TabIndex = 177
        Me._Picture1_147.TabStop = False
        '
        '_Picture1_146
        '
        Me._Picture1_146.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_146.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_146.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_146.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_146.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_146.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_146.Name = "_Picture1_146"
        Me._Picture1_146.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_146.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_146.TabIndex = 176
        Me._Picture1_146.TabStop = False
        '
        '_Picture1_145
        '
        Me._Picture1_145.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_145.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_145.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_145.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_145.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_145.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_145.Name = "_Picture1_145"
        Me._Picture1_145.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_145.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_145.TabIndex = 175
        Me._Picture1_145.TabStop = False
        '
        '_Picture1_144
        '
        Me._Picture1_144.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_144.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_144.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_144.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_144.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_144.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_144.Name = "_Picture1_144"
        Me._Picture1_144.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_144.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_144.TabIndex = 174
        Me._Picture1_144.TabStop = False
        '
        '_Frame1_7
        '
        Me._Frame1_7.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_7.Controls.Add(Me._Picture1_143)
        Me._Frame1_7.Controls.Add(Me._Picture1_142)
        Me._Frame1_7.Controls.Add(Me._Picture1_141)
        Me._Frame1_7.Controls.Add(Me._Picture1_140)
        Me._Frame1_7.Controls.Add(Me._Picture1_139)
        Me._Frame1_7.Controls.Add(Me._Picture1_138)
        Me._Frame1_7.Controls.Add(Me._Picture1_137)
        Me._Frame1_7.Controls.Add(Me._Picture1_136)
        Me._Frame1_7.Controls.Add(Me._Picture1_135)
        Me._Frame1_7.Controls.Add(Me._Picture1_134)
        Me._Frame1_7.Controls.Add(Me._Picture1_133)
        Me._Frame1_7.Controls.Add(Me._Picture1_132)
        Me._Frame1_7.Controls.Add(Me._Picture1_131)
        Me._Frame1_7.Controls.Add(Me._Picture1_130)
        Me._Frame1_7.Controls.Add(Me._Picture1_129)
        Me._Frame1_7.Controls.Add(Me._Picture1_128)
        Me._Frame1_7.Controls.Add(Me._Picture1_127)
        Me._Frame1_7.Controls.Add(Me._Picture1_126)
        Me._Frame1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_7.Location = New System.Drawing.Point(19, 276)
        Me._Frame1_7.Name = "_Frame1_7"
        Me._Frame1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_7.Size = New System.Drawing.Size(694, 36)
        Me._Frame1_7.TabIndex = 154
        '
        '_Picture1_143
        '
        Me._Picture1_143.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_143.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_143.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_143.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_143.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_143.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_143.Name = "_Picture1_143"
        Me._Picture1_143.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_143.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_143.TabIndex = 172
        Me._Picture1_143.TabStop = False
        '
        '_Picture1_142
        '
        Me._Picture1_142.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_142.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_142.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_142.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_142.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_142.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_142.Name = "_Picture1_142"
        Me._Picture1_142.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_142.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_142.TabIndex = 171
        Me._Picture1_142.TabStop = False
        '
        '_Picture1_141
        '
        Me._Picture1_141.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_141.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_141.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_141.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_141.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_141.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_141.Name = "_Picture1_141"
        Me._Picture1_141.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_141.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_141.TabIndex = 170
        Me._Picture1_141.TabStop = False
        '
        '_Picture1_140
        '
        Me._Picture1_140.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_140.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_140.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_140.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_140.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_140.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_140.Name = "_Picture1_140"
        Me._Picture1_140.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_140.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_140.TabIndex = 169
        Me._Picture1_140.TabStop = False
        '
        '_Picture1_139
        '
        Me._Picture1_139.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_139.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_139.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_139.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_139.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_139.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_139.Name = "_Picture1_139"
        Me._Picture1_139.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_139.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_139.TabIndex = 168
        Me._Picture1_139.TabStop = False
        '
        '_Picture1_138
        '
        Me._Picture1_138.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_138.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_138.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_138.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_138.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_138.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_138.Name = "_Picture1_138"
        Me._Picture1_138.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_138.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_138.TabIndex = 167
        Me._Picture1_138.TabStop = False
        '
        '_Picture1_137
        '
        Me._Picture1_137.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_137.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_137.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_137.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_137.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_137.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_137.Name = "_Picture1_137"
        Me._Picture1_137.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_137.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_137.TabIndex = 166
        Me._Picture1_137.TabStop = False
        '
        '_Picture1_136
        '
        Me._Picture1_136.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_136.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_136.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_136.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_136.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_136.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_136.Name = "_Picture1_136"
        Me._Picture1_136.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_136.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_136.TabIndex = 165
        Me._Picture1_136.TabStop = False
        '
        '_Picture1_135
        '
        Me._Picture1_135.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_135.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_135.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_135.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_135.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_135.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_135.Name = "_Picture1_135"
        Me._Picture1_135.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_135.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_135.TabIndex = 164
        Me._Picture1_135.TabStop = False
        '
        '_Picture1_134
        '
        Me._Picture1_134.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_134.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_134.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_134.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_134.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_134.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_134.Name = "_Picture1_134"
        Me._Picture1_134.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_134.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_134.TabIndex = 163
        Me._Picture1_134.TabStop = False
        '
        '_Picture1_133
        '
        Me._Picture1_133.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_133.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_133.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_133.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_133.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_133.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_133.Name = "_Picture1_133"
        Me._Picture1_133.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_133.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_133.TabIndex = 162
        Me._Picture1_133.TabStop = False
        '
        '_Picture1_132
        '
        Me._Picture1_132.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_132.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_132.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_132.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_132.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_132.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_132.Name = "_Picture1_132"
        Me._Picture1_132.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_132.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_132.TabIndex = 161
        Me._Picture1_132.TabStop = False
        '
        '_Picture1_131
        '
        Me._Picture1_131.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_131.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_131.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_131.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_131.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_131.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_131.Name = "_Picture1_131"
        Me._Picture1_131.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_131.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_131.TabIndex = 160
        Me._Picture1_131.TabStop = False
        '
        '_Picture1_130
        '
        Me._Picture1_130.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_130.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_130.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_130.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_130.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_130.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_130.Name = "_Picture1_130"
        Me._Picture1_130.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_130.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_130.TabIndex = 159
        Me._Picture1_130.TabStop = False
        '
        '_Picture1_129
        '
        Me._Picture1_129.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_129.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_129.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_129.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_129.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_129.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_129.Name = "_Picture1_129"
        Me._Picture1_129.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_129.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_129.TabIndex = 158
        Me._Picture1_129.TabStop = False
        '
        '_Picture1_128
        '
        Me._Picture1_128.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_128.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_128.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_128.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_128.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_128.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_128.Name = "_Picture1_128"
        Me._Picture1_128.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_128.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_128.TabIndex = 157
        Me._Picture1_128.TabStop = False
        '
        '_Picture1_127
        '
        Me._Picture1_127.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_127.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_127.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_127.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_127.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_127.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_127.Name = "_Picture1_127"
        Me._Picture1_127.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_127.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_127.TabIndex = 156
        Me._Picture1_127.TabStop = False
        '
        '_Picture1_126
        '
        Me._Picture1_126.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_126.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_126.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_126.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_126.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_126.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_126.Name = "_Picture1_126"
        Me._Picture1_126.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_126.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_126.TabIndex = 155
        Me._Picture1_126.TabStop = False
        '
        '_Frame1_6
        '
        Me._Frame1_6.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_6.Controls.Add(Me._Picture1_125)
        Me._Frame1_6.Controls.Add(Me._Picture1_124)
        Me._Frame1_6.Controls.Add(Me._Picture1_123)
        Me._Frame1_6.Controls.Add(Me._Picture1_122)
        Me._Frame1_6.Controls.Add(Me._Picture1_121)
        Me._Frame1_6.Controls.Add(Me._Picture1_120)
        Me._Frame1_6.Controls.Add(Me._Picture1_119)
        Me._Frame1_6.Controls.Add(Me._Picture1_118)
        Me._Frame1_6.Controls.Add(Me._Picture1_117)
        Me._Frame1_6.Controls.Add(Me._Picture1_116)
        Me._Frame1_6.Controls.Add(Me._Picture1_115)
        Me._Frame1_6.Controls.Add(Me._Picture1_114)
        Me._Frame1_6.Controls.Add(Me._Picture1_113)
        Me._Frame1_6.Controls.Add(Me._Picture1_112)
        Me._Frame1_6.Controls.Add(Me._Picture1_111)
        Me._Frame1_6.Controls.Add(Me._Picture1_110)
        Me._Frame1_6.Controls.Add(Me._Picture1_109)
        Me._Frame1_6.Controls.Add(Me._Picture1_108)
        Me._Frame1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_6.Location = New System.Drawing.Point(19, 241)
        Me._Frame1_6.Name = "_Frame1_6"
        Me._Frame1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_6.Size = New System.Drawing.Size(694, 37)
        Me._Frame1_6.TabIndex = 135
        '
        '_Picture1_125
        '
        Me._Picture1_125.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_125.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_125.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_125.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_125.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_125.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_125.Name = "_Picture1_125"
        Me._Picture1_125.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_125.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_125.TabIndex = 153
        Me._Picture1_125.TabStop = False
        '
        '_Picture1_124
        '
        Me._Picture1_124.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_124.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_124.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_124.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_124.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_124.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_124.Name = "_Picture1_124"
        Me._Picture1_124.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_124.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_124.TabIndex = 152
        Me._Picture1_124.TabStop = False
        '
        '_Picture1_123
        '
        Me._Picture1_123.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_123.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_123.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_123.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_123.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_123.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_123.Name = "_Picture1_123"
        Me._Picture1_123.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_123.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_123.TabIndex = 151
        Me._Picture1_123.TabStop = False
        '
        '_Picture1_122
        '
        Me._Picture1_122.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_122.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_122.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_122.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_122.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_122.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_122.Name = "_Picture1_122"
        Me._Picture1_122.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_122.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_122.TabIndex = 150
        Me._Picture1_122.TabStop = False
        '
        '_Picture1_121
        '
        Me._Picture1_121.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_121.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_121.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_121.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_121.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_121.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_121.Name = "_Picture1_121"
        Me._Picture1_121.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_121.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_121.TabIndex = 149
        Me._Picture1_121.TabStop = False
        '
        '_Picture1_120
        '
        Me._Picture1_120.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_120.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_120.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_120.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_120.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_120.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_120.Name = "_Picture1_120"
        Me._Picture1_120.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_120.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_120.TabIndex = 148
        Me._Picture1_120.TabStop = False
        '
        '_Picture1_119
        '
        Me._Picture1_119.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_119.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_119.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_119.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_119.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_119.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_119.Name = "_Picture1_119"
        Me._Picture1_119.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_119.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_119.TabIndex = 147
        Me._Picture1_119.TabStop = False
        '
        '_Picture1_118
        '
        Me._Picture1_118.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_118.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_118.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_118.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_118.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_118.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_118.Name = "_Picture1_118"
        Me._Picture1_118.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_118.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_118.TabIndex = 146
        Me._Picture1_118.TabStop = False
        '
        '_Picture1_117
        '
        Me._Picture1_117.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_117.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_117.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_117.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_117.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_117.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_117.Name = "_Picture1_117"
        Me._Picture1_117.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_117.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_117.TabIndex = 145
        Me._Picture1_117.TabStop = False
        '
        '_Picture1_116
        '
        Me._Picture1_116.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_116.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_116.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_116.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_116.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_116.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_116.Name = "_Picture1_116"
        Me._Picture1_116.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_116.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_116.TabIndex = 144
        Me._Picture1_116.TabStop = False
        '
        '_Picture1_115
        '
        Me._Picture1_115.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_115.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_115.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_115.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_115.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_115.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_115.Name = "_Picture1_115"
        Me._Picture1_115.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_115.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_115.TabIndex = 143
        Me._Picture1_115.TabStop = False
        '
        '_Picture1_114
        '
        Me._Picture1_114.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_114.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_114.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_114.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_114.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_114.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_114.Name = "_Picture1_114"
        Me._Picture1_114.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_114.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_114.TabIndex = 142
        Me._Picture1_114.TabStop = False
        '
        '_Picture1_113
        '
        Me._Picture1_113.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_113.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_113.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_113.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_113.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_113.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_113.Name = "_Picture1_113"
        Me._Picture1_113.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_113.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_113.TabIndex = 141
        Me._Picture1_113.TabStop = False
        '
        '_Picture1_112
        '
        Me._Picture1_112.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_112.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_112.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_112.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_112.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_112.Name = "_Picture1_112"
        Me._Picture1_112.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_112.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_112.TabIndex = 140
        Me._Picture1_112.TabStop = False
        '
        '_Picture1_111
        '
        Me._Picture1_111.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_111.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_111.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_111.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_111.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_111.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_111.Name = "_Picture1_111"
        Me._Picture1_111.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_111.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_111.TabIndex = 139
        Me._Picture1_111.TabStop = False
        '
        '_Picture1_110
        '
        Me._Picture1_110.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_110.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_110.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_110.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_110.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_110.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_110.Name = "_Picture1_110"
        Me._Picture1_110.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_110.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_110.TabIndex = 138
        Me._Picture1_110.TabStop = False
        '
        '_Picture1_109
        '
        Me._Picture1_109.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_109.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_109.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_109.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_109.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_109.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_109.Name = "_Picture1_109"
        Me._Picture1_109.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_109.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_109.TabIndex = 137
        Me._Picture1_109.TabStop = False
        '
        '_Picture1_108
        '
        Me._Picture1_108.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_108.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_108.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_108.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_108.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_108.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_108.Name = "_Picture1_108"
        Me._Picture1_108.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_108.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_108.TabIndex = 136
        Me._Picture1_108.TabStop = False
        '
        '_Frame1_5
        '
        Me._Frame1_5.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_5.Controls.Add(Me._Picture1_107)
        Me._Frame1_5.Controls.Add(Me._Picture1_106)
        Me._Frame1_5.Controls.Add(Me._Picture1_105)
        Me._Frame1_5.Controls.Add(Me._Picture1_104)
        Me._Frame1_5.Controls.Add(Me._Picture1_103)
        Me._Frame1_5.Controls.Add(Me._Picture1_102)
        Me._Frame1_5.Controls.Add(Me._Picture1_101)
        Me._Frame1_5.Controls.Add(Me._Picture1_100)
        Me._Frame1_5.Controls.Add(Me._Picture1_99)
        Me._Frame1_5.Controls.Add(Me._Picture1_98)
        Me._Frame1_5.Controls.Add(Me._Picture1_97)
        Me._Frame1_5.Controls.Add(Me._Picture1_96)
        Me._Frame1_5.Controls.Add(Me._Picture1_95)
        Me._Frame1_5.Controls.Add(Me._Picture1_94)
        Me._Frame1_5.Controls.Add(Me._Picture1_93)
        Me._Frame1_5.Controls.Add(Me._Picture1_92)
        Me._Frame1_5.Controls.Add(Me._Picture1_91)
        Me._Frame1_5.Controls.Add(Me._Picture1_90)
        Me._Frame1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_5.Location = New System.Drawing.Point(19, 207)
        Me._Frame1_5.Name = "_Frame1_5"
        Me._Frame1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_5.Size = New System.Drawing.Size(694, 36)
        Me._Frame1_5.TabIndex = 116
        '
        '_Picture1_107
        '
        Me._Picture1_107.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_107.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_107.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_107.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_107.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_107.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_107.Name = "_Picture1_107"
        Me._Picture1_107.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_107.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_107.TabIndex = 134
        Me._Picture1_107.TabStop = False
        '
        '_Picture1_106
        '
        Me._Picture1_106.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_106.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_106.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_106.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_106.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_106.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_106.Name = "_Picture1_106"
        Me._Picture1_106.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_106.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_106.TabIndex = 133
        Me._Picture1_106.TabStop = False
        '
        '_Picture1_105
        '
        Me._Picture1_105.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_105.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_105.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_105.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_105.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_105.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_105.Name = "_Picture1_105"
        Me._Picture1_105.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_105.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_105.TabIndex = 132
        Me._Picture1_105.TabStop = False
        '
        '_Picture1_104
        '
        Me._Picture1_104.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_104.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_104.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_104.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_104.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_104.Name = "_Picture1_104"
        Me._Picture1_104.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_104.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_104.TabIndex = 131
        Me._Picture1_104.TabStop = False
        '
        '_Picture1_103
        '
        Me._Picture1_103.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_103.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_103.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_103.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_103.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_103.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_103.Name = "_Picture1_103"
        Me._Picture1_103.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_103.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_103.TabIndex = 130
        Me._Picture1_103.TabStop = False
        '
        '_Picture1_102
        '
        Me._Picture1_102.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_102.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_102.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_102.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_102.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_102.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_102.Name = "_Picture1_102"
        Me._Picture1_102.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_102.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_102.TabIndex = 129
        Me._Picture1_102.TabStop = False
        '
        '_Picture1_101
        '
        Me._Picture1_101.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_101.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_101.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_101.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_101.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_101.Name = "_Picture1_101"
        Me._Picture1_101.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_101.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_101.TabIndex = 128
        Me._Picture1_101.TabStop = False
        '
        '_Picture1_100
        '
        Me._Picture1_100.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_100.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_100.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_100.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_100.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_100.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_100.Name = "_Picture1_100"
        Me._Picture1_100.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_100.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_100.TabIndex = 127
        Me._Picture1_100.TabStop = False
        '
        '_Picture1_99
        '
        Me._Picture1_99.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_99.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_99.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_99.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_99.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_99.Name = "_Picture1_99"
        Me._Picture1_99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_99.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_99.TabIndex = 126
        Me._Picture1_99.TabStop = False
        '
        '_Picture1_98
        '
        Me._Picture1_98.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_98.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_98.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_98.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_98.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_98.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_98.Name = "_Picture1_98"
        Me._Picture1_98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_98.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_98.TabIndex = 125
        Me._Picture1_98.TabStop = False
        '
        '_Picture1_97
        '
        Me._Picture1_97.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_97.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_97.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_97.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_97.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_97.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_97.Name = "_Picture1_97"
        Me._Picture1_97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_97.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_97.TabIndex = 124
        Me._Picture1_97.TabStop = False
        '
        '_Picture1_96
        '
        Me._Picture1_96.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_96.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_96.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_96.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_96.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_96.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_96.Name = "_Picture1_96"
        Me._Picture1_96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_96.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_96.TabIndex = 123
        Me._Picture1_96.TabStop = False
        '
        '_Picture1_95
        '
        Me._Picture1_95.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_95.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_95.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_95.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_95.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_95.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_95.Name = "_Picture1_95"
        Me._Picture1_95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_95.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_95.TabIndex = 122
        Me._Picture1_95.TabStop = False
        '
        '_Picture1_94
        '
        Me._Picture1_94.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_94.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_94.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_94.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_94.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_94.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_94.Name = "_Picture1_94"
        Me._Picture1_94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_94.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_94.TabIndex = 121
        Me._Picture1_94.TabStop = False
        '
        '_Picture1_93
        '
        Me._Picture1_93.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_93.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_93.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_93.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_93.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_93.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_93.Name = "_Picture1_93"
        Me._Picture1_93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_93.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_93.TabIndex = 120
        Me._Picture1_93.TabStop = False
        '
        '_Picture1_92
        '
        Me._Picture1_92.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_92.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_92.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_92.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_92.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_92.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_92.Name = "_Picture1_92"
        Me._Picture1_92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_92.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_92.TabIndex = 119
        Me._Picture1_92.TabStop = False
        '
        '_Picture1_91
        '
        Me._Picture1_91.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_91.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_91.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_91.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_91.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_91.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_91.Name = "_Picture1_91"
        Me._Picture1_91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_91.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_91.TabIndex = 118
        Me._Picture1_91.TabStop = False
        '
        '_Picture1_90
        '
        Me._Picture1_90.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_90.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_90.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_90.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_90.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_90.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_90.Name = "_Picture1_90"
        Me._Picture1_90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_90.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_90.TabIndex = 117
        Me._Picture1_90.TabStop = False
        '
        '_Frame1_4
        '
        Me._Frame1_4.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_4.Controls.Add(Me._Picture1_89)
        Me._Frame1_4.Controls.Add(Me._Picture1_88)
        Me._Frame1_4.Controls.Add(Me._Picture1_87)
        Me._Frame1_4.Controls.Add(Me._Picture1_86)
        Me._Frame1_4.Controls.Add(Me._Picture1_85)
        Me._Frame1_4.Controls.Add(Me._Picture1_84)
        Me._Frame1_4.Controls.Add(Me._Picture1_83)
        Me._Frame1_4.Controls.Add(Me._Picture1_82)
        Me._Frame1_4.Controls.Add(Me._Picture1_81)
        Me._Frame1_4.Controls.Add(Me._Picture1_80)
        Me._Frame1_4.Controls.Add(Me._Picture1_79)
        Me._Frame1_4.Controls.Add(Me._Picture1_78)
        Me._Frame1_4.Controls.Add(Me._Picture1_77)
        Me._Frame1_4.Controls.Add(Me._Picture1_76)
        Me._Frame1_4.Controls.Add(Me._Picture1_75)
        Me._Frame1_4.Controls.Add(Me._Picture1_74)
        Me._Frame1_4.Controls.Add(Me._Picture1_73)
        Me._Frame1_4.Controls.Add(Me._Picture1_72)
        Me._Frame1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_4.Location = New System.Drawing.Point(19, 172)
        Me._Frame1_4.Name = "_Frame1_4"
        Me._Frame1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_4.Size = New System.Drawing.Size(694, 37)
        Me._Frame1_4.TabIndex = 97
        '
        '_Picture1_89
        '
        Me._Picture1_89.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_89.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_89.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_89.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_89.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_89.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_89.Name = "_Picture1_89"
        Me._Picture1_89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_89.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_89.TabIndex = 115
        Me._Picture1_89.TabStop = False
        '
        '_Picture1_88
        '
        Me._Picture1_88.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_88.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_88.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_88.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_88.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_88.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_88.Name = "_Picture1_88"
        Me._Picture1_88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_88.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_88.TabIndex = 114
        Me._Picture1_88.TabStop = False
        '
        '_Picture1_87
        '
        Me._Picture1_87.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_87.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_87.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_87.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_87.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_87.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_87.Name = "_Picture1_87"
        Me._Picture1_87.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_87.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_87.TabIndex = 113
        Me._Picture1_87.TabStop = False
        '
        '_Picture1_86
        '
        Me._Picture1_86.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_86.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_86.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_86.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_86.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_86.Name = "_Picture1_86"
        Me._Picture1_86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_86.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_86.TabIndex = 112
        Me._Picture1_86.TabStop = False
        '
        '_Picture1_85
        '
        Me._Picture1_85.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_85.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_85.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_85.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_85.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_85.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_85.Name = "_Picture1_85"
        Me._Picture1_85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_85.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_85.TabIndex = 111
        Me._Picture1_85.TabStop = False
        '
        '_Picture1_84
        '
        Me._Picture1_84.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_84.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_84.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_84.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_84.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_84.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_84.Name = "_Picture1_84"
        Me._Picture1_84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_84.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_84.TabIndex = 110
        Me._Picture1_84.TabStop = False
        '
        '_Picture1_83
        '
        Me._Picture1_83.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_83.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_83.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_83.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_83.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_83.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_83.Name = "_Picture1_83"
        Me._Picture1_83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_83.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_83.TabIndex = 109
        Me._Picture1_83.TabStop = False
        '
        '_Picture1_82
        '
        Me._Picture1_82.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_82.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_82.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_82.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_82.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_82.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_82.Name = "_Picture1_82"
        Me._Picture1_82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_82.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_82.TabIndex = 108
        Me._Picture1_82.TabStop = False
        '
        '_Picture1_81
        '
        Me._Picture1_81.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_81.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_81.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_81.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_81.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_81.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_81.Name = "_Picture1_81"
        Me._Picture1_81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_81.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_81.TabIndex = 107
        Me._Picture1_81.TabStop = False
        '
        '_Picture1_80
        '
        Me._Picture1_80.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_80.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_80.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_80.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_80.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_80.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_80.Name = "_Picture1_80"
        Me._Picture1_80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_80.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_80.TabIndex = 106
        Me._Picture1_80.TabStop = False
        '
        '_Picture1_79
        '
        Me._Picture1_79.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_79.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_79.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_79.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_79.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_79.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_79.Name = "_Picture1_79"
        Me._Picture1_79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_79.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_79.TabIndex = 105
        Me._Picture1_79.TabStop = False
        '
        '_Picture1_78
        '
        Me._Picture1_78.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_78.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_78.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_78.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_78.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_78.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_78.Name = "_Picture1_78"
        Me._Picture1_78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_78.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_78.TabIndex = 104
        Me._Picture1_78.TabStop = False
        '
        '_Picture1_77
        '
        Me._Picture1_77.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_77.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_77.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_77.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_77.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_77.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_77.Name = "_Picture1_77"
        Me._Picture1_77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_77.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_77.TabIndex = 103
        Me._Picture1_77.TabStop = False
        '
        '_Picture1_76
        '
        Me._Picture1_76.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_76.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_76.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_76.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_76.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_76.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_76.Name = "_Picture1_76"
        Me._Picture1_76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_76.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_76.TabIndex = 102
        Me._Picture1_76.TabStop = False
        '
        '_Picture1_75
        '
        Me._Picture1_75.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_75.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_75.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_75.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_75.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_75.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_75.Name = "_Picture1_75"
        Me._Picture1_75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_75.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_75.TabIndex = 101
        Me._Picture1_75.TabStop = False
        '
        '_Picture1_74
        '
        Me._Picture1_74.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_74.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_74.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_74.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_74.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_74.Name = "_Picture1_74"
        Me._Picture1_74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_74.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_74.TabIndex = 100
        Me._Picture1_74.TabStop = False
        '
        '_Picture1_73
        '
        Me._Picture1_73.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_73.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_73.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_73.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_73.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_73.Name = "_Picture1_73"
        Me._Picture1_73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_73.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_73.TabIndex = 99
        Me._Picture1_73.TabStop = False
        '
        '_Picture1_72
        '
        Me._Picture1_72.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_72.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_72.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_72.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_72.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_72.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_72.Name = "_Picture1_72"
        Me._Picture1_72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_72.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_72.TabIndex = 98
        Me._Picture1_72.TabStop = False
        '
        '_Frame1_3
        '
        Me._Frame1_3.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_3.Controls.Add(Me._Picture1_71)
        Me._Frame1_3.Controls.Add(Me._Picture1_70)
        Me._Frame1_3.Controls.Add(Me._Picture1_69)
        Me._Frame1_3.Controls.Add(Me._Picture1_68)
        Me._Frame1_3.Controls.Add(Me._Picture1_67)
        Me._Frame1_3.Controls.Add(Me._Picture1_66)
        Me._Frame1_3.Controls.Add(Me._Picture1_65)
        Me._Frame1_3.Controls.Add(Me._Picture1_64)
        Me._Frame1_3.Controls.Add(Me._Picture1_63)
        Me._Frame1_3.Controls.Add(Me._Picture1_62)
        Me._Frame1_3.Controls.Add(Me._Picture1_61)
        Me._Frame1_3.Controls.Add(Me._Picture1_60)
        Me._Frame1_3.Controls.Add(Me._Picture1_59)
        Me._Frame1_3.Controls.Add(Me._Picture1_58)
        Me._Frame1_3.Controls.Add(Me._Picture1_57)
        Me._Frame1_3.Controls.Add(Me._Picture1_56)
        Me._Frame1_3.Controls.Add(Me._Picture1_55)
        Me._Frame1_3.Controls.Add(Me._Picture1_54)
        Me._Frame1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_3.Location = New System.Drawing.Point(19, 138)
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_3.Size = New System.Drawing.Size(694, 36)
        Me._Frame1_3.TabIndex = 78
        '
        '_Picture1_71
        '
        Me._Picture1_71.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_71.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_71.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_71.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_71.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_71.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_71.Name = "_Picture1_71"
        Me._Picture1_71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_71.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_71.TabIndex = 96
        Me._Picture1_71.TabStop = False
        '
        '_Picture1_70
        '
        Me._Picture1_70.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_70.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_70.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_70.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_70.Name = "_Picture1_70"
        Me._Picture1_70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_70.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_70.TabIndex = 95
        Me._Picture1_70.TabStop = False
        '
        '_Picture1_69
        '
        Me._Picture1_69.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_69.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_69.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_69.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_69.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_69.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_69.Name = "_Picture1_69"
        Me._Picture1_69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_69.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_69.TabIndex = 94
        Me._Picture1_69.TabStop = False
        '
        '_Picture1_68
        '
        Me._Picture1_68.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_68.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_68.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_68.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_68.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_68.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_68.Name = "_Picture1_68"
        Me._Picture1_68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_68.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_68.TabIndex = 93
        Me._Picture1_68.TabStop = False
        '
        '_Picture1_67
        '
        Me._Picture1_67.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_67.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_67.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_67.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_67.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_67.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_67.Name = "_Picture1_67"
        Me._Picture1_67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_67.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_67.TabIndex = 92
        Me._Picture1_67.TabStop = False
        '
        '_Picture1_66
        '
        Me._Picture1_66.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_66.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_66.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_66.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_66.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_66.Name = "_Picture1_66"
        Me._Picture1_66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_66.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_66.TabIndex = 91
        Me._Picture1_66.TabStop = False
        '
        '_Picture1_65
        '
        Me._Picture1_65.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_65.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_65.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_65.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_65.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_65.Name = "_Picture1_65"
        Me._Picture1_65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_65.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_65.TabIndex = 90
        Me._Picture1_65.TabStop = False
        '
        '_Picture1_64
        '
        Me._Picture1_64.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_64.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_64.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_64.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_64.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_64.Name = "_Picture1_64"
        Me._Picture1_64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_64.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_64.TabIndex = 89
        Me._Picture1_64.TabStop = False
        '
        '_Picture1_63
        '
        Me._Picture1_63.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_63.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_63.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_63.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_63.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_63.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_63.Name = "_Picture1_63"
        Me._Picture1_63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_63.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_63.TabIndex = 88
        Me._Picture1_63.TabStop = False
        '
        '_Picture1_62
        '
        Me._Picture1_62.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_62.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_62.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_62.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_62.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_62.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_62.Name = "_Picture1_62"
        Me._Picture1_62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_62.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_62.TabIndex = 87
        Me._Picture1_62.TabStop = False
        '
        '_Picture1_61
        '
        Me._Picture1_61.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_61.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_61.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_61.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_61.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_61.Name = "_Picture1_61"
        Me._Picture1_61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_61.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_61.TabIndex = 86
        Me._Picture1_61.TabStop = False
        '
        '_Picture1_60
        '
        Me._Picture1_60.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_60.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_60.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_60.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_60.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_60.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_60.Name = "_Picture1_60"
        Me._Picture1_60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_60.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_60.TabIndex = 85
        Me._Picture1_60.TabStop = False
        '
        '_Picture1_59
        '
        Me._Picture1_59.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_59.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_59.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_59.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_59.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_59.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_59.Name = "_Picture1_59"
        Me._Picture1_59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_59.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_59.TabIndex = 84
        Me._Picture1_59.TabStop = False
        '
        '_Picture1_58
        '
        Me._Picture1_58.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_58.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_58.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_58.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_58.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_58.Name = "_Picture1_58"
        Me._Picture1_58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_58.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_58.TabIndex = 83
        Me._Picture1_58.TabStop = False
        '
        '_Picture1_57
        '
        Me._Picture1_57.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_57.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_57.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_57.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_57.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_57.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_57.Name = "_Picture1_57"
        Me._Picture1_57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_57.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_57.TabIndex = 82
        Me._Picture1_57.TabStop = False
        '
        '_Picture1_56
        '
        Me._Picture1_56.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_56.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_56.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_56.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_56.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_56.Name = "_Picture1_56"
        Me._Picture1_56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_56.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_56.TabIndex = 81
        Me._Picture1_56.TabStop = False
        '
        '_Picture1_55
        '
        Me._Picture1_55.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_55.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_55.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_55.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_55.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_55.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_55.Name = "_Picture1_55"
        Me._Picture1_55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_55.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_55.TabIndex = 80
        Me._Picture1_55.TabStop = False
        '
        '_Picture1_54
        '
        Me._Picture1_54.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_54.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_54.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_54.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_54.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_54.Name = "_Picture1_54"
        Me._Picture1_54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_54.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_54.TabIndex = 79
        Me._Picture1_54.TabStop = False
        '
        '_Frame1_2
        '
        Me._Frame1_2.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_2.Controls.Add(Me._Picture1_53)
        Me._Frame1_2.Controls.Add(Me._Picture1_52)
        Me._Frame1_2.Controls.Add(Me._Picture1_51)
        Me._Frame1_2.Controls.Add(Me._Picture1_50)
        Me._Frame1_2.Controls.Add(Me._Picture1_49)
        Me._Frame1_2.Controls.Add(Me._Picture1_48)
        Me._Frame1_2.Controls.Add(Me._Picture1_47)
        Me._Frame1_2.Controls.Add(Me._Picture1_46)
        Me._Frame1_2.Controls.Add(Me._Picture1_45)
        Me._Frame1_2.Controls.Add(Me._Picture1_44)
        Me._Frame1_2.Controls.Add(Me._Picture1_43)
        Me._Frame1_2.Controls.Add(Me._Picture1_42)
        Me._Frame1_2.Controls.Add(Me._Picture1_41)
        Me._Frame1_2.Controls.Add(Me._Picture1_40)
        Me._Frame1_2.Controls.Add(Me._Picture1_39)
        Me._Frame1_2.Controls.Add(Me._Picture1_38)
        Me._Frame1_2.Controls.Add(Me._Picture1_37)
        Me._Frame1_2.Controls.Add(Me._Picture1_36)
        Me._Frame1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_2.Location = New System.Drawing.Point(19, 103)
        Me._Frame1_2.Name = "_Frame1_2"
        Me._Frame1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_2.Size = New System.Drawing.Size(694, 37)
        Me._Frame1_2.TabIndex = 59
        '
        '_Picture1_53
        '
        Me._Picture1_53.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_53.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_53.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_53.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_53.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_53.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_53.Name = "_Picture1_53"
        Me._Picture1_53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_53.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_53.TabIndex = 77
        Me._Picture1_53.TabStop = False
        '
        '_Picture1_52
        '
        Me._Picture1_52.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_52.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_52.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_52.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_52.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_52.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_52.Name = "_Picture1_52"
        Me._Picture1_52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_52.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_52.TabIndex = 76
        Me._Picture1_52.TabStop = False
        '
        '_Picture1_51
        '
        Me._Picture1_51.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_51.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_51.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_51.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_51.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_51.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_51.Name = "_Picture1_51"
        Me._Picture1_51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_51.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_51.TabIndex = 75
        Me._Picture1_51.TabStop = False
        '
        '_Picture1_50
        '
        Me._Picture1_50.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_50.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_50.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_50.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_50.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_50.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_50.Name = "_Picture1_50"
        Me._Picture1_50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_50.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_50.TabIndex = 74
        Me._Picture1_50.TabStop = False
        '
        '_Picture1_49
        '
        Me._Picture1_49.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_49.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_49.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_49.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_49.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_49.Name = "_Picture1_49"
        Me._Picture1_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_49.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_49.TabIndex = 73
        Me._Picture1_49.TabStop = False
        '
        '_Picture1_48
        '
        Me._Picture1_48.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_48.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_48.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_48.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_48.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_48.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_48.Name = "_Picture1_48"
        Me._Picture1_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_48.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_48.TabIndex = 72
        Me._Picture1_48.TabStop = False
        '
        '_Picture1_47
        '
        Me._Picture1_47.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_47.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_47.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_47.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_47.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_47.Name = "_Picture1_47"
        Me._Picture1_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_47.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_47.TabIndex = 71
        Me._Picture1_47.TabStop = False
        '
        '_Picture1_46
        '
        Me._Picture1_46.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_46.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_46.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_46.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_46.Name = "_Picture1_46"
        Me._Picture1_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_46.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_46.TabIndex = 70
        Me._Picture1_46.TabStop = False
        '
        '_Picture1_45
        '
        Me._Picture1_45.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_45.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_45.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_45.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_45.Name = "_Picture1_45"
        Me._Picture1_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_45.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_45.TabIndex = 69
        Me._Picture1_45.TabStop = False
        '
        '_Picture1_44
        '
        Me._Picture1_44.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_44.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_44.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_44.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_44.Name = "_Picture1_44"
        Me._Picture1_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_44.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_44.TabIndex = 68
        Me._Picture1_44.TabStop = False
        '
        '_Picture1_43
        '
        Me._Picture1_43.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_43.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_43.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_43.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_43.Name = "_Picture1_43"
        Me._Picture1_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_43.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_43.TabIndex = 67
        Me._Picture1_43.TabStop = False
        '
        '_Picture1_42
        '
        Me._Picture1_42.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_42.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_42.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_42.Name = "_Picture1_42"
        Me._Picture1_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_42.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_42.TabIndex = 66
        Me._Picture1_42.TabStop = False
        '
        '_Picture1_41
        '
        Me._Picture1_41.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_41.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_41.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_41.Name = "_Picture1_41"
        Me._Picture1_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_41.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_41.TabIndex = 65
        Me._Picture1_41.TabStop = False
        '
        '_Picture1_40
        '
        Me._Picture1_40.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_40.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_40.Name = "_Picture1_40"
        Me._Picture1_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_40.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_40.TabIndex = 64
        Me._Picture1_40.TabStop = False
        '
        '_Picture1_39
        '
        Me._Picture1_39.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_39.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_39.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_39.Name = "_Picture1_39"
        Me._Picture1_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_39.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_39.TabIndex = 63
        Me._Picture1_39.TabStop = False
        '
        '_Picture1_38
        '
        Me._Picture1_38.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_38.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_38.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_38.Name = "_Picture1_38"
        Me._Picture1_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_38.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_38.TabIndex = 62
        Me._Picture1_38.TabStop = False
        '
        '_Picture1_37
        '
        Me._Picture1_37.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_37.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_37.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_37.Name = "_Picture1_37"
        Me._Picture1_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_37.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_37.TabIndex = 61
        Me._Picture1_37.TabStop = False
        '
        '_Picture1_36
        '
        Me._Picture1_36.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_36.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_36.Name = "_Picture1_36"
        Me._Picture1_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_36.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_36.TabIndex = 60
        Me._Picture1_36.TabStop = False
        '
        '_Frame1_1
        '
        Me._Frame1_1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_1.Controls.Add(Me._Picture1_35)
        Me._Frame1_1.Controls.Add(Me._Picture1_34)
        Me._Frame1_1.Controls.Add(Me._Picture1_33)
        Me._Frame1_1.Controls.Add(Me._Picture1_32)
        Me._Frame1_1.Controls.Add(Me._Picture1_31)
        Me._Frame1_1.Controls.Add(Me._Picture1_30)
        Me._Frame1_1.Controls.Add(Me._Picture1_29)
        Me._Frame1_1.Controls.Add(Me._Picture1_28)
        Me._Frame1_1.Controls.Add(Me._Picture1_27)
        Me._Frame1_1.Controls.Add(Me._Picture1_26)
        Me._Frame1_1.Controls.Add(Me._Picture1_25)
        Me._Frame1_1.Controls.Add(Me._Picture1_24)
        Me._Frame1_1.Controls.Add(Me._Picture1_23)
        Me._Frame1_1.Controls.Add(Me._Picture1_22)
        Me._Frame1_1.Controls.Add(Me._Picture1_21)
        Me._Frame1_1.Controls.Add(Me._Picture1_20)
        Me._Frame1_1.Controls.Add(Me._Picture1_19)
        Me._Frame1_1.Controls.Add(Me._Picture1_18)
        Me._Frame1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_1.Location = New System.Drawing.Point(19, 69)
        Me._Frame1_1.Name = "_Frame1_1"
        Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_1.Size = New System.Drawing.Size(694, 37)
        Me._Frame1_1.TabIndex = 40
        '
        '_Picture1_35
        '
        Me._Picture1_35.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_35.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_35.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_35.Name = "_Picture1_35"
        Me._Picture1_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_35.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_35.TabIndex = 58
        Me._Picture1_35.TabStop = False
        '
        '_Picture1_34
        '
        Me._Picture1_34.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_34.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_34.Name = "_Picture1_34"
        Me._Picture1_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_34.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_34.TabIndex = 57
        Me._Picture1_34.TabStop = False
        '
        '_Picture1_33
        '
        Me._Picture1_33.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_33.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_33.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_33.Name = "_Picture1_33"
        Me._Picture1_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_33.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_33.TabIndex = 56
        Me._Picture1_33.TabStop = False
        '
        '_Picture1_32
        '
        Me._Picture1_32.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_32.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_32.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_32.Name = "_Picture1_32"
        Me._Picture1_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_32.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_32.TabIndex = 55
        Me._Picture1_32.TabStop = False
        '
        '_Picture1_31
        '
        Me._Picture1_31.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_31.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_31.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_31.Name = "_Picture1_31"
        Me._Picture1_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_31.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_31.TabIndex = 54
        Me._Picture1_31.TabStop = False
        '
        '_Picture1_30
        '
        Me._Picture1_30.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_30.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_30.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_30.Name = "_Picture1_30"
        Me._Picture1_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_30.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_30.TabIndex = 53
        Me._Picture1_30.TabStop = False
        '
        '_Picture1_29
        '
        Me._Picture1_29.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_29.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_29.Name = "_Picture1_29"
        Me._Picture1_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_29.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_29.TabIndex = 52
        Me._Picture1_29.TabStop = False
        '
        '_Picture1_28
        '
        Me._Picture1_28.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_28.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_28.Name = "_Picture1_28"
        Me._Picture1_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_28.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_28.TabIndex = 51
        Me._Picture1_28.TabStop = False
        '
        '_Picture1_27
        '
        Me._Picture1_27.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_27.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_27.Name = "_Picture1_27"
        Me._Picture1_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_27.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_27.TabIndex = 50
        Me._Picture1_27.TabStop = False
        '
        '_Picture1_26
        '
        Me._Picture1_26.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_26.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_26.Name = "_Picture1_26"
        Me._Picture1_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_26.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_26.TabIndex = 49
        Me._Picture1_26.TabStop = False
        '
        '_Picture1_25
        '
        Me._Picture1_25.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_25.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_25.Name = "_Picture1_25"
        Me._Picture1_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_25.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_25.TabIndex = 48
        Me._Picture1_25.TabStop = False
        '
        '_Picture1_24
        '
        Me._Picture1_24.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_24.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_24.Name = "_Picture1_24"
        Me._Picture1_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_24.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_24.TabIndex = 47
        Me._Picture1_24.TabStop = False
        '
        '_Picture1_23
        '
        Me._Picture1_23.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_23.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_23.Name = "_Picture1_23"
        Me._Picture1_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_23.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_23.TabIndex = 46
        Me._Picture1_23.TabStop = False
        '
        '_Picture1_22
        '
        Me._Picture1_22.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_22.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_22.Name = "_Picture1_22"
        Me._Picture1_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_22.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_22.TabIndex = 45
        Me._Picture1_22.TabStop = False
        '
        '_Picture1_21
        '
        Me._Picture1_21.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_21.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_21.Name = "_Picture1_21"
        Me._Picture1_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_21.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_21.TabIndex = 44
        Me._Picture1_21.TabStop = False
        '
        '_Picture1_20
        '
        Me._Picture1_20.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_20.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_20.Name = "_Picture1_20"
        Me._Picture1_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_20.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_20.TabIndex = 43
        Me._Picture1_20.TabStop = False
        '
        '_Picture1_19
        '
        Me._Picture1_19.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_19.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_19.Name = "_Picture1_19"
        Me._Picture1_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_19.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_19.TabIndex = 42
        Me._Picture1_19.TabStop = False
        '
        '_Picture1_18
        '
        Me._Picture1_18.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_18.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_18.Name = "_Picture1_18"
        Me._Picture1_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_18.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_18.TabIndex = 41
        Me._Picture1_18.TabStop = False
        '
        '_Frame1_0
        '
        Me._Frame1_0.BackColor = System.Drawing.SystemColors.ScrollBar
        Me._Frame1_0.Controls.Add(Me._Picture1_17)
        Me._Frame1_0.Controls.Add(Me._Picture1_16)
        Me._Frame1_0.Controls.Add(Me._Picture1_15)
        Me._Frame1_0.Controls.Add(Me._Picture1_14)
        Me._Frame1_0.Controls.Add(Me._Picture1_13)
        Me._Frame1_0.Controls.Add(Me._Picture1_12)
        Me._Frame1_0.Controls.Add(Me._Picture1_11)
        Me._Frame1_0.Controls.Add(Me._Picture1_10)
        Me._Frame1_0.Controls.Add(Me._Picture1_9)
        Me._Frame1_0.Controls.Add(Me._Picture1_8)
        Me._Frame1_0.Controls.Add(Me._Picture1_7)
        Me._Frame1_0.Controls.Add(Me._Picture1_6)
        Me._Frame1_0.Controls.Add(Me._Picture1_5)
        Me._Frame1_0.Controls.Add(Me._Picture1_4)
        Me._Frame1_0.Controls.Add(Me._Picture1_3)
        Me._Frame1_0.Controls.Add(Me._Picture1_2)
        Me._Frame1_0.Controls.Add(Me._Picture1_1)
        Me._Frame1_0.Controls.Add(Me._Picture1_0)
        Me._Frame1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Frame1_0.Location = New System.Drawing.Point(19, 34)
        Me._Frame1_0.Name = "_Frame1_0"
        Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_0.Size = New System.Drawing.Size(694, 37)
        Me._Frame1_0.TabIndex = 19
        '
        '_Picture1_17
        '
        Me._Picture1_17.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_17.Location = New System.Drawing.Point(653, 0)
        Me._Picture1_17.Name = "_Picture1_17"
        Me._Picture1_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_17.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_17.TabIndex = 37
        Me._Picture1_17.TabStop = False
        '
        '_Picture1_16
        '
        Me._Picture1_16.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_16.Location = New System.Drawing.Point(614, 0)
        Me._Picture1_16.Name = "_Picture1_16"
        Me._Picture1_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_16.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_16.TabIndex = 36
        Me._Picture1_16.TabStop = False
        '
        '_Picture1_15
        '
        Me._Picture1_15.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_15.Location = New System.Drawing.Point(576, 0)
        Me._Picture1_15.Name = "_Picture1_15"
        Me._Picture1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_15.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_15.TabIndex = 35
        Me._Picture1_15.TabStop = False
        '
        '_Picture1_14
        '
        Me._Picture1_14.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_14.Location = New System.Drawing.Point(538, 0)
        Me._Picture1_14.Name = "_Picture1_14"
        Me._Picture1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_14.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_14.TabIndex = 34
        Me._Picture1_14.TabStop = False
        '
        '_Picture1_13
        '
        Me._Picture1_13.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_13.Location = New System.Drawing.Point(499, 0)
        Me._Picture1_13.Name = "_Picture1_13"
        Me._Picture1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_13.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_13.TabIndex = 33
        Me._Picture1_13.TabStop = False
        '
        '_Picture1_12
        '
        Me._Picture1_12.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_12.Location = New System.Drawing.Point(461, 0)
        Me._Picture1_12.Name = "_Picture1_12"
        Me._Picture1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_12.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_12.TabIndex = 32
        Me._Picture1_12.TabStop = False
        '
        '_Picture1_11
        '
        Me._Picture1_11.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_11.Location = New System.Drawing.Point(422, 0)
        Me._Picture1_11.Name = "_Picture1_11"
        Me._Picture1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_11.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_11.TabIndex = 31
        Me._Picture1_11.TabStop = False
        '
        '_Picture1_10
        '
        Me._Picture1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_10.Location = New System.Drawing.Point(384, 0)
        Me._Picture1_10.Name = "_Picture1_10"
        Me._Picture1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_10.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_10.TabIndex = 30
        Me._Picture1_10.TabStop = False
        '
        '_Picture1_9
        '
        Me._Picture1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_9.Location = New System.Drawing.Point(346, 0)
        Me._Picture1_9.Name = "_Picture1_9"
        Me._Picture1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_9.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_9.TabIndex = 29
        Me._Picture1_9.TabStop = False
        '
        '_Picture1_8
        '
        Me._Picture1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_8.Location = New System.Drawing.Point(307, 0)
        Me._Picture1_8.Name = "_Picture1_8"
        Me._Picture1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_8.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_8.TabIndex = 28
        Me._Picture1_8.TabStop = False
        '
        '_Picture1_7
        '
        Me._Picture1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_7.Location = New System.Drawing.Point(269, 0)
        Me._Picture1_7.Name = "_Picture1_7"
        Me._Picture1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_7.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_7.TabIndex = 27
        Me._Picture1_7.TabStop = False
        '
        '_Picture1_6
        '
        Me._Picture1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_6.Location = New System.Drawing.Point(230, 0)
        Me._Picture1_6.Name = "_Picture1_6"
        Me._Picture1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_6.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_6.TabIndex = 26
        Me._Picture1_6.TabStop = False
        '
        '_Picture1_5
        '
        Me._Picture1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_5.Location = New System.Drawing.Point(192, 0)
        Me._Picture1_5.Name = "_Picture1_5"
        Me._Picture1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_5.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_5.TabIndex = 25
        Me._Picture1_5.TabStop = False
        '
        '_Picture1_4
        '
        Me._Picture1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_4.Location = New System.Drawing.Point(154, 0)
        Me._Picture1_4.Name = "_Picture1_4"
        Me._Picture1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_4.Size = New System.Drawing.Size(40, 37)
        Me._Picture1_4.TabIndex = 24
        Me._Picture1_4.TabStop = False
        '
        '_Picture1_3
        '
        Me._Picture1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_3.Location = New System.Drawing.Point(115, 0)
        Me._Picture1_3.Name = "_Picture1_3"
        Me._Picture1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_3.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_3.TabIndex = 23
        Me._Picture1_3.TabStop = False
        '
        '_Picture1_2
        '
        Me._Picture1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_2.Location = New System.Drawing.Point(77, 0)
        Me._Picture1_2.Name = "_Picture1_2"
        Me._Picture1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_2.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_2.TabIndex = 22
        Me._Picture1_2.TabStop = False
        '
        '_Picture1_1
        '
        Me._Picture1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_1.Location = New System.Drawing.Point(38, 0)
        Me._Picture1_1.Name = "_Picture1_1"
        Me._Picture1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_1.Size = New System.Drawing.Size(41, 37)
        Me._Picture1_1.TabIndex = 21
        Me._Picture1_1.TabStop = False
        '
        '_Picture1_0
        '
        Me._Picture1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Picture1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_0.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_0.Name = "_Picture1_0"
        Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_0.Size = New System.Drawing.Size(34, 30)
        Me._Picture1_0.TabIndex = 20
        Me._Picture1_0.TabStop = False
        '
        '_HScroll1_2
        '
        Me._HScroll1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._HScroll1_2.Location = New System.Drawing.Point(291, 638)
        Me._HScroll1_2.Maximum = 255
        Me._HScroll1_2.Name = "_HScroll1_2"
        Me._HScroll1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HScroll1_2.Size = New System.Drawing.Size(500, 36)
        Me._HScroll1_2.TabIndex = 18
        '
        '_HScroll1_1
        '
        Me._HScroll1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._HScroll1_1.Location = New System.Drawing.Point(291, 586)
        Me._HScroll1_1.Maximum = 255
        Me._HScroll1_1.Name = "_HScroll1_1"
        Me._HScroll1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HScroll1_1.Size = New System.Drawing.Size(500, 36)
        Me._HScroll1_1.TabIndex = 17
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(67, 750)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(175, 86)
        Me._Command1_1.TabIndex = 0
        Me._Command1_1.Text = "OK"
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(676, 750)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(176, 86)
        Me._Command1_0.TabIndex = 11
        Me._Command1_0.Text = "Cancel"
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        '_HScroll1_0
        '
        Me._HScroll1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._HScroll1_0.Location = New System.Drawing.Point(289, 534)
        Me._HScroll1_0.Maximum = 255
        Me._HScroll1_0.Name = "_HScroll1_0"
        Me._HScroll1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HScroll1_0.Size = New System.Drawing.Size(502, 37)
        Me._HScroll1_0.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(67, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(785, 437)
        Me.Label3.TabIndex = 39
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(138, 638)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(128, 36)
        Me._Label1_2.TabIndex = 15
        Me._Label1_2.Text = "Blue: 255"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(138, 586)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(128, 36)
        Me._Label1_1.TabIndex = 14
        Me._Label1_1.Text = "Green: 255"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(138, 534)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(128, 52)
        Me._Label1_0.TabIndex = 13
        Me._Label1_0.Text = "Red: 255"
        '
        'FormBackground
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(12, 28)
        Me.ClientSize = New System.Drawing.Size(952, 924)
        Me.ControlBox = False
        Me.Controls.Add(Me._Command1_12)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me._HScroll1_2)
        Me.Controls.Add(Me._HScroll1_1)
        Me.Controls.Add(Me._Command1_1)
        Me.Controls.Add(Me._Command1_0)
        Me.Controls.Add(Me._HScroll1_0)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me._Label1_2)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBackground"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form backcolor"
        Me.Frame2.ResumeLayout(False)
        Me._Frame1_8.ResumeLayout(False)
        CType(Me._Picture1_161, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_160, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_159, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_158, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_157, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_156, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_155, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_154, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_153, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_152, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_151, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_150, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_149, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_148, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_147, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_146, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_145, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_144, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_7.ResumeLayout(False)
        CType(Me._Picture1_143, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_142, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_141, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_140, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_139, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_138, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_137, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_136, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_135, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_134, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_133, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_132, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_131, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_130, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_129, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_128, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_127, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_126, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_6.ResumeLayout(False)
        CType(Me._Picture1_125, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_124, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_123, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_122, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_121, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_120, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_119, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_118, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_117, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_116, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_115, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_114, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_113, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_112, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_111, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_110, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_109, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_108, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_5.ResumeLayout(False)
        CType(Me._Picture1_107, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_106, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_105, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_104, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_103, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_102, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_101, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_99, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_98, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_97, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_96, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_95, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_94, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_93, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_92, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_91, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_90, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_4.ResumeLayout(False)
        CType(Me._Picture1_89, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_88, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_87, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_86, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_85, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_84, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_83, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_82, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_81, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_80, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_79, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_78, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_77, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_76, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_75, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_74, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_72, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_3.ResumeLayout(False)
        CType(Me._Picture1_71, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_70, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_69, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_68, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_67, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_66, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_65, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_64, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_63, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_62, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_61, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_60, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_59, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_58, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_57, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_56, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_54, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_2.ResumeLayout(False)
        CType(Me._Picture1_53, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_49, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_48, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_36, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_1.ResumeLayout(False)
        CType(Me._Picture1_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_18, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_0.ResumeLayout(False)
        CType(Me._Picture1_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
