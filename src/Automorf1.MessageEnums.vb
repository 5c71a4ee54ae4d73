Partial Public Module Automorf1

    ' Values of ButtonsFormMessage, ApriFormMessage's ShowType and ResponseFormMessage
    ' (FormMessageNew: 1 OK, 11 Yes/No, 255 the help layout; the answer 1 Yes, 2 No).
    Public Enum eMsgButtons As Short
        ok = 1
        YesNo = 11
        SolidOkMeter = 255
    End Enum

    Public Enum eMsgType As Byte
        NotBlockingOpen = 1
    End Enum

    Public Enum eMsgResponse As Short
        Yes = 1
        No = 2
    End Enum

    Public Enum Rispondi As Short
        Si = 1
    End Enum

    ' FlagColorMask: 1 blue, 2 green, 3 red (CaricaSetup's menu mapping).
    Public Enum eSetColorMask As Byte
        Blue = 1
        Green = 2
        Red = 3
    End Enum

    ' FlagFitToScreen: 1 MenuItem216, 2 MenuItem217 (CaricaSetup's menu mapping).
    Public Enum eCooseFitToScreen As Byte
        FitReducedImages = 1
        FitOriginalImages = 2
    End Enum

    ' SetColorTextLabel's result: 0 white text, 1 black text.
    Public Enum SetColoreCaratteriLabel As Integer
        BianchiForzato = 0
        NeriForzato = 1
    End Enum

    ' Critical values of Student's t read from TABERRE.DAT by SignificativitaErre.
    Public t0, t1, t2 As Single
    Public tp05, tp01, tp001 As Single

    ''' <summary>
    ''' Reports an error code returned to a routine, then lets the caller go on.
    ''' </summary>
    Public Sub MsgErrore(ByVal CodiceErrore As Integer, ByVal Dettaglio As Integer, ByVal Routine As String)
        Beep()
        MsgFormMessage = "ERROR " & Trim(Str(CodiceErrore)) & IIf(Dettaglio <> 0, "." & Trim(Str(Dettaglio)), "") & " (" & Routine & ")"
        ButtonsFormMessage = eMsgButtons.ok
        ApriFormMessage(eMsgType.NotBlockingOpen)
    End Sub

End Module
