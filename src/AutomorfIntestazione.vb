''' <summary>
''' Sets the program-wide naming globals in one call, building later strings from earlier ones, so
''' the name and version must be assigned before the titles and archive extension that embed them.
''' </summary>
Module AutomorfIntestazione

    Public Sub AssegnazioneGeneraleNomiProgramma()

        NumeroBitsProgrammaTxt = "64-bit"
        ProgramGlobalString = "DRABEMEX"
        AcronimoGlobalString = ProgramGlobalString
        TitoloSinteticoProgramma = "Onco-Immuno-Quantifier"
        TitoloEstesoProgramma = TitoloSinteticoProgramma & " (" & AcronimoGlobalString & ")"
        CurrentProgramVersion = "06.01"
        NumeroBuild = 0
        ' Str puts a leading space before a non-negative number and Trim removes it, so a build
        ' number of 0 gives "Build 0".
        BuildString = "Build " & Trim(Str(NumeroBuild))
        DataPubblicazioneProgramma = "(July 21, 2021)"
        StringaAutoreProgramma = ""
        StringaSiteGlobal = "www.sample-lab.example/download"
        StringaEmailGlobal = "info@sample-lab.example"
        TitoloFormMyProgramGlobal = ProgramGlobalString & " Ver. " & CurrentProgramVersion & ":  "

        Ext1GlobalString = "LMA"
        Ext2GlobalString = "ARE"
        ' Built from the program name, this becomes ".ARC.DRABEMEX".
        ExtFilesArchivi = ".ARC." & ProgramGlobalString

    End Sub

End Module
