' A Windows Forms form that declares its controls, keeps a shared default instance and releases
' its component container on disposal. The constructor makes the new form the shared default
' instance only when none exists yet and either a default-instance creation is under way or this
' class declares the assembly's entry point. After that it always calls InitializeComponent.
Partial Friend Class FormProc
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni globali"

    Private TitoloFormProc As String ' Qual'e' il titolo scelto alla chiamata dell'esecuzione
    Private MyMultiSelectFlag As Boolean
    Private NumeroFileslstFileList1 As Integer
#End Region

    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents Button5 As System.Windows.Forms.Button
    Public WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents lstFileList1 As System.Windows.Forms.ListBox
    Friend WithEvents lstFileList0 As System.Windows.Forms.ListBox
    Public WithEvents Button7 As System.Windows.Forms.Button
    Public WithEvents TastoOK As System.Windows.Forms.Button
    Public WithEvents TastoTest As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents TastoCan As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents SelezioneGlobale As System.Windows.Forms.Button
    Public WithEvents DeselezioneGlobale As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Shared across all FormProc objects; once set, later constructions never replace it.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As FormProc
    ''' <summary>
    ''' When True, the next constructed form becomes the default instance without checking the entry
    ''' point.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing for an assembly without one, so the comparison can throw;
                ' the empty Catch lets construction go on.
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Child components are released only on an explicit Dispose, not when called from a
        ' finalizer.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
