Partial Friend Class FormBackground
    Inherits System.Windows.Forms.Form
#Disable Warning IDE1006
    Public WithEvents _Picture1_117 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_116 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_115 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_114 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_113 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_112 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_111 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_110 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_109 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_108 As System.Windows.Forms.PictureBox
    Public WithEvents _Frame1_6 As System.Windows.Forms.Panel
    Public WithEvents _Picture1_107 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_106 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_105 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_104 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_103 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_102 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_101 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_100 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_99 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_98 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_97 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_96 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_95 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_94 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_93 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_92 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_91 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_90 As System.Windows.Forms.PictureBox
    Public WithEvents _Frame1_5 As System.Windows.Forms.Panel
    Public WithEvents _Picture1_89 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_88 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_87 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_86 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_85 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_84 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_83 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_82 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_81 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_80 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_79 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_78 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_77 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_76 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_75 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_74 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_73 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_72 As System.Windows.Forms.PictureBox
    Public WithEvents _Frame1_4 As System.Windows.Forms.Panel
#Enable Warning IDE1006
End Class
