' Declares public button and label fields for the partial FormAutoCount form; nothing here creates
' them, so each field is Nothing until assigned.
Imports System.IO.Ports
Imports System.Drawing.Imaging
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.ComponentModel.Com2Interop.ActiveX
Imports System.Threading.Thread
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As WithEvents fields, any Handles clause naming one is wired to whatever control it holds,
    ''' and assigning a new control moves those handlers with it.
    ''' </summary>
    Public WithEvents ComandoFrecciaSu As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents CommandBack As System.Windows.Forms.Button
    Public WithEvents CommandFordward As System.Windows.Forms.Button
    Public WithEvents ButtonLoadManualMask As System.Windows.Forms.Button
    Public WithEvents Button11 As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' The four LabelRetText/LabelRet pairs are separate fields rather than an array, so code
    ''' choosing one by number must map it to the field by hand.
    ''' </summary>
    Public WithEvents LabelRetText4 As System.Windows.Forms.Label
    Public WithEvents LabelRet4 As System.Windows.Forms.Label
    Public WithEvents LabelRetText3 As System.Windows.Forms.Label
    Public WithEvents LabelRet3 As System.Windows.Forms.Label
    Public WithEvents LabelRetText2 As System.Windows.Forms.Label
    Public WithEvents LabelRet2 As System.Windows.Forms.Label
    Public WithEvents LabelRetText1 As System.Windows.Forms.Label
    Public WithEvents LabelRet1 As System.Windows.Forms.Label
    Public WithEvents ButtonAreaWindows As System.Windows.Forms.Button

End Class
