' Partial declaration of the form FormBackground that holds its control fields, construction and
' disposal. Creating an instance runs the field initializers first, which read the global
' background colour channels, then decides whether this instance becomes the shared default
' instance, then builds the controls through InitializeComponent. The control arrays and the
' individually named WithEvents controls are declared side by side, and Dispose releases the
' component container when the form is disposed.
Partial Friend Class FormBackground
#Region "Ui Code"

    Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' Valeur de retour de fonction ignorée
    ''' <summary>
    ''' VB RGB packs red into the low byte, so this is 240 + 240*256 + 240*65536 = 15790320, a light
    ''' grey.
    ''' </summary>
    Dim ColorCommands As Integer = RGB(240, 240, 240)
    ''' <summary>
    ''' Upper bound 161 gives 162 slots, indices 0 to 161; the arrays start empty, holding Nothing
    ''' in every slot.
    ''' </summary>
    Dim Picture1(161) As System.Windows.Forms.PictureBox
    Dim Command1(12) As System.Windows.Forms.Button
    Dim Frame1(8) As System.Windows.Forms.Panel
    ''' <summary>
    ''' CByte rounds fractional values and throws OverflowException outside 0 to 255, so a bad
    ''' global value makes the form's construction fail; the value is captured once per instance,
    ''' and later changes to the global are not seen.
    ''' </summary>
    Dim RedBackground As Byte = CByte(Automorf1.RedGlobalBackground)
    Dim GreenBackground As Byte = CByte(Automorf1.GreenGlobalBackground)
    Dim BlueBackground As Byte = CByte(Automorf1.BlueGlobalBackground)

    Public Sub New()
        MyBase.New()

        ' Only the first qualifying instance becomes the default; later instances leave it
        ' untouched.
        If m_vb6FormDefInstance Is Nothing Then
            ' When the default instance is being created on purpose, this instance is taken as the
            ' default without any further check.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' An empty Catch swallows any failure here, such as a missing entry point, so the
                ' form is still built without becoming the default.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub
    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from finalization.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whatever the flag.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this control's events; the suffix mirrors an index
    ''' in the matching array.
    ''' </summary>
    Public WithEvents _Command1_12 As System.Windows.Forms.Button
    Public WithEvents _Picture1_161 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_160 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_159 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_158 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_157 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_156 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_155 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_154 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_153 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_152 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_151 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_150 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_149 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_148 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_147 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_146 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_145 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_144 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Frame panels are declared among the picture boxes, not in a separate group.
    ''' </summary>
    Public WithEvents _Frame1_8 As System.Windows.Forms.Panel
    Public WithEvents _Picture1_143 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_142 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_141 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_140 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_139 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_138 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_137 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_136 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_135 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_134 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_133 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_132 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_131 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_130 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_129 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_128 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_127 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_126 As System.Windows.Forms.PictureBox
    Public WithEvents _Frame1_7 As System.Windows.Forms.Panel
    Public WithEvents _Picture1_125 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_124 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_123 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_122 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_121 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_120 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_119 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_118 As System.Windows.Forms.PictureBox
#End Region
End Class
