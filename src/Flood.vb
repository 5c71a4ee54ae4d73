Option Strict On
Option Explicit On


Module Flood
    ' Perform the flood fill starting at (x, y)
    Public Sub MyFloodFill(ByVal bm As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal new_color As Color)
        ' The edge arrays are cleared on every call. Each run adds its Xmin and Xmax at indexes 1
        ' up to MaxPuntiBordoFlood, and index 0 is never written.
        ContatorePuntiBordoFloodFill = 0
        ReDim PuntoBordoXFill(MaxPuntiBordoFlood)
        ReDim PuntoBordoYFill(MaxPuntiBordoFlood)

        ' Get the old and new colors.
        ContatorePixelMyFloodFill = 0
        Dim old_r As Byte = bm.GetPixel(x, y).R
        Dim old_g As Byte = bm.GetPixel(x, y).G
        Dim old_b As Byte = bm.GetPixel(x, y).B
        Dim new_r As Byte = new_color.R
        Dim new_g As Byte = new_color.G
        Dim new_b As Byte = new_color.B

        ' Nothing to fill if the colors are the same.
        If old_r = new_r AndAlso old_g = new_g AndAlso old_b = new_b Then Exit Sub

        ' Make the initial run.
        Dim bm_bytes As New ARGB32(bm)
        bm_bytes.LockBitmap()
        Dim new_run As Fill = MakeRun(bm_bytes, bm.Width, bm.Height, x, y, old_r, old_g, old_b)
        new_run.SetColor(bm_bytes, new_r, new_g, new_b)

        ' Add the first run to the to do stack.
        Dim to_do As New System.Collections.Stack(1000)
        to_do.Push(new_run)

        ' Process the stack.
        Do While to_do.Count > 0
            ' Get a Run to process.
            Dim r As Fill = DirectCast(to_do.Pop(), Fill)

            ' Process the run above.
            y = r.Y
            If y > 0 Then
                ' See if there are any unprocessed points in this run.
                For x = r.Xmin To r.Xmax
                    ' A point still in the old colour has not been filled yet. This test ends the
                    ' search only because the old and new colours were checked to differ, since
                    ' every run is painted as soon as it is made.
                    If PointHasColor(bm_bytes, x, y - 1, old_r, old_g, old_b) Then
                        ' This point in unprocessed. Process it.
                        new_run = MakeRun(bm_bytes, bm.Width, bm.Height, x, y - 1, old_r, old_g, old_b)
                        new_run.SetColor(bm_bytes, new_r, new_g, new_b)
                        to_do.Push(new_run)

                        ' Go to the end of this run.
                        x = new_run.Xmax + 1
                    End If
                Next x
            End If

            ' Process the run below.
            If y < bm.Height - 1 Then
                ' See if there are any unprocessed points in this run.
                For x = r.Xmin To r.Xmax
                    If PointHasColor(bm_bytes, x, y + 1, old_r, old_g, old_b) Then
                        ' This point in unprocessed. Process it.
                        new_run = MakeRun(bm_bytes, bm.Width, bm.Height, x, y + 1, old_r, old_g, old_b)
                        new_run.SetColor(bm_bytes, new_r, new_g, new_b)
                        to_do.Push(new_run)

                        ' Go to the end of this run.
                        x = new_run.Xmax + 1
                    End If
                Next x
            End If
        Loop
        bm_bytes.UnlockBitmap()
    End Sub

    ' Build a run starting at (x, y).
    Private Function MakeRun(ByVal bm_bytes As ARGB32, ByVal wid As Integer, ByVal hgt As Integer, ByVal x As Integer, ByVal y As Integer, ByVal old_r As Byte, ByVal old_g As Byte, ByVal old_b As Byte) As Fill
        ' Find the ends of the run.
        Dim x_min As Integer
        Dim x_max As Integer
        ' When the loops finish, x_min is one left of the run (down to -1) and x_max is one right
        ' of it (up to wid). For example, a seed at 5 with matching pixels 3..7 ends at 2 and 8,
        ' giving Fill(3, 7).
        For x_min = x To 0 Step -1
            If Not PointHasColor(bm_bytes, x_min, y, old_r, old_g, old_b) Then Exit For
        Next x_min
        For x_max = x To wid - 1 Step 1
            If Not PointHasColor(bm_bytes, x_max, y, old_r, old_g, old_b) Then Exit For
        Next x_max

        ' Return the run.
        Return New Fill(x_min + 1, x_max - 1, y)
    End Function

    ' Return true if this point is the right color.
    Private Function PointHasColor(ByVal bm_bytes As ARGB32, ByVal x As Integer, ByVal y As Integer, ByVal target_r As Byte, ByVal target_g As Byte, ByVal target_b As Byte) As Boolean
        ' The bytes of each pixel are stored in the order B, G, R, A. Alpha at i + 3 is never
        ' compared, so only RGB decides a match.
        Dim i As Integer = y * bm_bytes.intSize + x * 4
        Dim azur As Byte = bm_bytes.bytImage(i)
        Dim green As Byte = bm_bytes.bytImage(i + 1)
        Dim red As Byte = bm_bytes.bytImage(i + 2)
        Return (red = target_r) AndAlso (green = target_g) AndAlso (azur = target_b)
    End Function
End Module

' Represent a run of the flood fill.
Public Class Fill
    ' The line's run from (x_min, y) to (x_max, y).
    Public Xmin As Integer
    Public Xmax As Integer
    Public Y As Integer

    ' Constructor
    Public Sub New(ByVal intXMin As Integer, ByVal intXMax As Integer, ByVal intY As Integer)
        Xmin = intXMin
        Xmax = intXMax
        Y = intY
        ' The counter is increased before writing, so the last usable index is MaxPuntiBordoFlood.
        ' Once it is full, further runs are not recorded.
        If ContatorePuntiBordoFloodFill < MaxPuntiBordoFlood Then
            ContatorePuntiBordoFloodFill += 1
            PuntoBordoXFill(ContatorePuntiBordoFloodFill) = Xmin
            PuntoBordoYFill(ContatorePuntiBordoFloodFill) = Y
        End If

        If ContatorePuntiBordoFloodFill < MaxPuntiBordoFlood Then
            ContatorePuntiBordoFloodFill += 1
            PuntoBordoXFill(ContatorePuntiBordoFloodFill) = Xmax
            PuntoBordoYFill(ContatorePuntiBordoFloodFill) = Y
        End If
    End Sub

    Public Sub SetColor(ByVal rgbBytes As ARGB32, ByVal bytR As Byte, ByVal bytG As Byte, ByVal bytB As Byte)
        ' Alpha is left unchanged. A run from 3 to 7 adds 5 to ContatorePixelMyFloodFill.
        Dim i As Integer = Y * rgbBytes.intSize + Xmin * 4
        Dim intXminDeclared As Integer
        For intXminDeclared = Xmin To Xmax
            ContatorePixelMyFloodFill += 1
            rgbBytes.bytImage(i) = bytB
            rgbBytes.bytImage(i + 1) = bytG
            rgbBytes.bytImage(i + 2) = bytR
            i += 4
        Next intXminDeclared
    End Sub
End Class

Public Class ARGB32
    Public bytImage() As Byte
    Public intSize As Integer
    Public Const bytPixel As Integer = 4
    Public Const intPixel As Integer = 32

    ' The Bitmap.
    Private bmpBitmap As Bitmap

    ' Bitmap data.
    Private bmddBitmapData As System.Drawing.Imaging.BitmapData

    ' Make the object to manipulate a Bitmap.
    Public Sub New(ByVal bm As Bitmap)
        bmpBitmap = bm
    End Sub

    ' Lock the Bitmap's data.
    Public Sub LockBitmap()
        Dim bounds As New Rectangle(0, 0, bmpBitmap.Width, bmpBitmap.Height)
        ' Locking as Format32bppArgb gives 4 bytes per pixel whatever the bitmap's own format.
        bmddBitmapData = bmpBitmap.LockBits(bounds, System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        intSize = bmddBitmapData.Stride
        Dim img_size As Integer = bmddBitmapData.Stride * bmddBitmapData.Height

        ' Allocate room for the data.
        ReDim bytImage(img_size)

        ' Copy the data into the byte array.
        System.Runtime.InteropServices.Marshal.Copy(bmddBitmapData.Scan0, bytImage, 0, img_size)
    End Sub

    ' Copy the data back to the Bitmap and unlock it.
    Public Sub UnlockBitmap(Optional ByVal blnSave As Boolean = True)
        ' Copy the data back into the Bitmap.
        If blnSave Then
            Dim img_size As Integer = bmddBitmapData.Stride * bmddBitmapData.Height
            System.Runtime.InteropServices.Marshal.Copy(bytImage, 0, bmddBitmapData.Scan0, img_size)
        End If

        ' Unlock the Bitmap.
        bmpBitmap.UnlockBits(bmddBitmapData)

        ' Free resources.
        bytImage = Nothing
        ' After this, LockBitmap must be called again before the bytes are used.
        bmddBitmapData = Nothing
    End Sub
End Class
