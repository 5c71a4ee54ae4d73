' Shows OriginalBitmap in a borderless-sized window centred on the screen, scaled down to fit the
' screen while keeping its aspect ratio. A click or keypress on the picture closes it. Certain
' keys, as mapped by CommonKeyManagement, ask whether to save the image to the captured-images
' folder. The file extension comes from ActiveFileExt, and only BMP, JPG and TIF are written.
Option Compare Text
Option Explicit On

Imports System.Windows.Forms.Application
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing        'x Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.IO.MemoryStream
Imports System.Security.Permissions
Imports System.Runtime.Serialization.Formatters.Binary

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ApplicationServices
Imports VB = Microsoft.VisualBasic

Public Class FormTestImageFileSimpleDisplay

#Region "Menu"
#End Region

#Region "Subroutine"

#End Region

    Private Sub FormTestImageFileSimpleDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim RenderW As Integer
        Dim RenderH As Integer

        Dim LoadW As Integer
        Dim LoadH As Integer

        Dim LoadRatio As Double
        Dim ScaleW As Boolean
        Dim ScaleH As Boolean  'ALLA FINE SIGNIFICA CHE SCALO L'ALTEZZA

        LoadW = OriginalBitmap.Width
        LoadH = OriginalBitmap.Height
        ' The width-to-height ratio is kept so that scaling one side fixes the other.
        LoadRatio = LoadW / LoadH
        ScaleW = False
        ScaleH = False

        If LoadW > LarghezzaSchermoGlobale Then ScaleW = True
        If LoadH > AltezzaSchermoGlobale Then ScaleH = True

        ' When both sides are too large, the image is fitted to whichever screen side is more
        ' limiting. For example, 4000x3000 on 1920x1080 has ratio 1.33, which is at most 1.78, so
        ' the height becomes 1080 and the width 1440.
        If ScaleW And ScaleH Then
            If LoadRatio <= LarghezzaSchermoGlobale / AltezzaSchermoGlobale Then
                LoadH = AltezzaSchermoGlobale
                ' The Double results are converted to Integer on assignment, so sizes are rounded
                ' to whole pixels.
                LoadW = LoadH * LoadRatio
            Else
                LoadW = LarghezzaSchermoGlobale
                LoadH = LoadW / LoadRatio
            End If

        End If

        If ScaleW And Not ScaleH Then
            LoadW = LarghezzaSchermoGlobale
            LoadH = LoadW / LoadRatio
        End If

        If Not ScaleW And ScaleH Then
            LoadH = AltezzaSchermoGlobale
            LoadW = LoadH * LoadRatio
        End If

        ' 18/06/2015   : ridotte le misure della PictureBox1

        PictureBox1.Top = 1
        PictureBox1.Left = 1
        ' The picture box is one pixel smaller than the form and offset by one pixel.
        PictureBox1.Width = LoadW - 1
        PictureBox1.Height = LoadH - 1

        PictureBox1.Image = OriginalBitmap

        Me.Width = LoadW
        Me.Height = LoadH
        RenderW = LarghezzaSchermoGlobale
        RenderH = AltezzaSchermoGlobale
        ' The form is centred on the global screen size, not on the working area.
        Me.Left = CInt(RenderW / 2) - CInt(Me.Width / 2)
        Me.Top = CInt(RenderH / 2) - CInt(Me.Height / 2)

    End Sub
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub
    Private Sub PictureBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PictureBox1.KeyPress
        Me.Close()
    End Sub

    Private Sub FormTestImageFileSimpleDisplay_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim LocalCode As Short

        LocalCode = CommonKeyManagement(e.KeyCode)

        Select Case LocalCode

            ' Every code listed here, and 28, opens the same save prompt, and any other key is
            ' ignored.
            Case 5, 6, 25, 27, 30, 31, 33, 34, 50, 51, 52, 53  'TASTIERINO
                SaveCurrentImage()

            Case 28
                SaveCurrentImage()

        End Select

    End Sub

    Private Sub SaveCurrentImage()

        Dim ObjectFileName As String
        Dim BaseFileName As String
        Dim CurExtension As String

        CurExtension = ActiveFileExt

        ' The extension is normalised to start with a dot, so the Select Case below can match
        ' ".BMP", ".JPG" or ".TIF".
        If Strings.Left(CurExtension, 1) <> "." Then CurExtension = "." & CurExtension

        MsgFormMessage = "DO YOU WANT TO SAVE THE CURRENT TEST IMAGE?"
        ButtonsFormMessage = 8 + 2 + 1
        ApriFormMessage(1)

        ' Saving continues only when the message form returns response 1.
        If ResponseFormMessage = 1 Then

            MIBLabel = "Name of file to save to <Captured images> directory"
            MIBDefValue = ""
            Dim FormA As New MyInputBox
            FormA.ShowDialog()
            BaseFileName = Trim(MIBOutputValue)
            ' An empty name cancels without a message, and a name shorter than five characters is
            ' refused with a warning.
            If BaseFileName = "" Then Exit Sub
            If Len(BaseFileName) < 5 Then
                MsgFormMessage = "WARNING: FILE NAME IS TOO SHORT (Min. 5 characters)"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If

            Select Case UCase$(CurExtension)

                Case ".BMP"
                    ' The extension is appended unless the name already ends with it, and the test
                    ' ignores case.
                    If UCase$(MyRight(BaseFileName, 4)) = ".BMP" Then
                        ObjectFileName = PathImmaginiAcquisite & "\" & BaseFileName
                    Else
                        ObjectFileName = PathImmaginiAcquisite & "\" & BaseFileName & ".BMP"
                    End If
                    OriginalBitmap.Save(IO.Path.GetFullPath(ObjectFileName), ImageFormat.Bmp)

                Case ".JPG"
                    If UCase$(MyRight(BaseFileName, 4)) = ".JPG" Then
                        ObjectFileName = PathImmaginiAcquisite & "\" & BaseFileName
                    Else
                        ObjectFileName = PathImmaginiAcquisite & "\" & BaseFileName & ".JPG"
                    End If
                    OriginalBitmap.Save(IO.Path.GetFullPath(ObjectFileName), ImageFormat.Jpeg)

                Case ".TIF"
                    If UCase$(MyRight(BaseFileName, 4)) = ".TIF" Then
                        ObjectFileName = PathImmaginiAcquisite & "\" & BaseFileName
                    Else
                        ObjectFileName = PathImmaginiAcquisite & "\" & BaseFileName & ".TIF"
                    End If
                    OriginalBitmap.Save(IO.Path.GetFullPath(ObjectFileName), ImageFormat.Tiff)

                Case Else
                    ' Any other extension leaves without saving and without the confirmation
                    ' message.
                    Exit Sub

            End Select

            MsgFormMessage = "OK: FILE HAS BEEN SAVED!"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

        End If

    End Sub

End Class
