Module Automorf2

    'ATTENZIONE: CAMBIANDO QUESTA PREFERENCIA, LA SI DEVE SINCRONIZZARE in modPreferenzaLocale.bas
    Public Function AssegnaStringaPreferenzaLocale() As String
        ' Always returns an empty string.
        AssegnaStringaPreferenzaLocale = ""
    End Function
    ''' <summary>
    ''' Always returns False; no preference is read.
    ''' </summary>
    Public Function OttieniPreferenzeLocali() As Boolean

        OttieniPreferenzeLocali = False

    End Function

End Module
