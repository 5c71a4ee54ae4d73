' Declares the fields of a Windows Forms form: twenty-five picture boxes, two panels, a group box,
' two buttons and four labels, each held in a WithEvents field so handlers can attach through
' Handles clauses. Alongside them sit private per-instance arrays, text and color values, plus two
' Shared fields common to every instance. Option Strict Off allows implicit narrowing conversions
' and late binding in this file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System

Partial Friend Class FormBackground
	Inherits System.Windows.Forms.Form
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents _Picture1_24 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_23 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_22 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_21 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_20 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_19 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_18 As System.Windows.Forms.PictureBox
	Friend WithEvents _Frame1_1 As System.Windows.Forms.Panel
	Friend WithEvents _Picture1_17 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_16 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_15 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_14 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_13 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_12 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_11 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_10 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_9 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_8 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_7 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_6 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_5 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_4 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_3 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_2 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_1 As System.Windows.Forms.PictureBox
	Friend WithEvents _Picture1_0 As System.Windows.Forms.PictureBox
	Friend WithEvents _Frame1_0 As System.Windows.Forms.Panel
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
	Friend WithEvents _Command1_1 As System.Windows.Forms.Button
	Friend WithEvents _Command1_0 As System.Windows.Forms.Button
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents _Label1_2 As System.Windows.Forms.Label
	Friend WithEvents _Label1_1 As System.Windows.Forms.Label
	Friend WithEvents _Label1_0 As System.Windows.Forms.Label
	''' <summary>
	''' Shared, so one reference and one flag exist for the whole class, not one per open form.
	''' </summary>
	Private Shared m_vb6FormDefInstance As FormBackground
	Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Declared without bounds, these arrays are Nothing until assigned or ReDimmed; indexing them
    ''' earlier throws NullReferenceException.
    ''' </summary>
    Dim Cas1() As Integer
    Dim Incas() As Integer
    ''' <summary>
    ''' With Option Strict Off, assigning this String to the Integer ColorTextLabelFormLocal
    ''' compiles, but non-numeric text throws InvalidCastException at run time.
    ''' </summary>
    Dim ColorTextLabelForm As String
    ''' <summary>
    ''' A Color structure field starts as Color.Empty until assigned.
    ''' </summary>
    Dim ColorScreenBackground As System.Drawing.Color

    ''' <summary>
    ''' Byte elements span 0 to 255, one channel's range in Color.FromArgb; these arrays are also
    ''' Nothing until allocated.
    ''' </summary>
    Dim RedTable() As Byte
    Dim GreenTable() As Byte
    Dim BlueTable() As Byte
    Dim ColorTextLabelFormLocal As Integer
End Class
