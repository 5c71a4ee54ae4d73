' SKELETON: to be written (issue 4).
Partial Friend Class FormCalibration
    Dim FormCalibrationWidth, FormCalibrationHeight As Integer
    Dim ValoreMinimoVScroll, ValoreMassimoVScroll As Short
    Private Sub SetMenuFlags()
    End Sub
    Private Sub RipristinaMenuCalibrazione(ByVal IndiceLoc As Integer)
    End Sub
    Private Sub DisabilitaMenuCambia()
    End Sub
    Private Function ConfermaSceltaTaratura(ByVal IndiceLoc As Integer, ByVal DirezioneLinea As Byte) As Byte
        Return 0
    End Function
    Private Sub ResetPosizioneWindowFormCalibrazione()
    End Sub
    Private Sub SettaColoriFormCalibration()
    End Sub
    Private Sub ImpostaAttivazioneMenu()
    End Sub
    Private Function ImpostaAsseX(ByVal LineaPixel As Double) As Double
        Return 0
    End Function
    Private Function ImpostaAsseY(ByVal LineaPixel As Double) As Double
        Return 0
    End Function
End Class
