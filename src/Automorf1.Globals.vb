' Holds the state that every form of the program shares: image matrices and bitmaps, colour and
' threshold bounds, file names and folder paths, and per-image result arrays. It also holds
' constant sets for message-box flags, window placement, clipboard formats and Excel automation,
' plus a few Windows API declarations. There are no method bodies, so forms exchange data by
' writing a field here and letting another form read it later. The only ordering the code needs is
' that a writer runs before its reader and that each array is ReDim'd before its first use. Option
' Strict Off is what allows the Object-typed Excel references to be called late-bound. It also
' lets wider numbers be stored into the many Byte, Short and UShort fields, with the range checked
' only at run time.
Option Strict Off
Option Explicit On

Partial Public Module Automorf1

    ''' <summary>
    ''' Every member of this module is shared by the whole program and can be named without
    ''' qualification inside DRABEMEX. A value set by one form stays visible to all the others until
    ''' something overwrites it. A form held in a variable like this one is disposed once it is
    ''' closed after a non-modal Show. The variable still refers to it, and touching it then throws
    ''' ObjectDisposedException.
    ''' </summary>
    Public GlobalWaitForm As Form

    '---------------------------------------
    ' Modifica Settembre 2015
    ' Variabili per comunicare tra le forms "SelezionaVersione" e "WaitForm"
    '---------------------------------------
    Public FlagEnableApplyImageAdjustments As Boolean
    Public FlagReturnFromAdjustment As Boolean
    ''' <summary>
    ''' These Byte fields hold only 0 to 255. Under Option Strict Off, an Integer expression
    ''' assigned here compiles without a cast. With the default overflow checking, a value such as
    ''' 128 + 200 = 328 then throws OverflowException at run time, so clamp a computed value into
    ''' 0..255 before storing it.
    ''' </summary>
    Public BrightnessTransform As Byte
    Public ContrastTransform As Byte
    Public GammaTransform As Byte
    Public RedTransform As Byte
    Public GreenTransform As Byte
    Public BlueTransform As Byte
    '---------------------------------------
    ' Fine modifica Settembre 2015
    '---------------------------------------

    '*********************************************************************************************************************************************************
    ' DICHIARAZIONE DI COSTANTI RIFERITE ALL'AUTOMAZIONE IN EXCEL
    '*********************************************************************************************************************************************************
    Public Const xlAutomatic = -4105
    ''' <summary>
    ''' The Excel objects are held as Object, so no Excel enumeration types exist at compile time.
    ''' Each late-bound call receives only the bare number, which is why these values must equal
    ''' Excel's own constants exactly. -4105 appears twice, as xlAutomatic and
    ''' xlColorIndexAutomatic, so either name yields the same argument.
    ''' </summary>
    Public Const xlBottom = -4107
    Public Const xlColorIndexAutomatic = -4105
    ''' <summary>
    ''' xlColorIndexNone and xlNone further down are both -4142, so they are interchangeable
    ''' wherever a late-bound call expects that number.
    ''' </summary>
    Public Const xlColorIndexNone = -4142
    Public Const xlDiagonalDown = 5
    Public Const xlDiagonalUp = 6
    Public Const xlDouble = -4119
    ''' <summary>
    ''' The values 5 to 9 in this group are the index positions Excel uses to select one border of a
    ''' cell range: diagonals 5 and 6, then left, top and bottom edges 7, 8 and 9.
    ''' </summary>
    Public Const xlEdgeBottom = 9
    Public Const xlEdgeLeft = 7
    Public Const xlEdgeTop = 8
    ''' <summary>
    ''' The border weights are not ordered by thickness: hairline is 1, thin is 2, thick is 4 and
    ''' medium is -4138. Compare a weight only for equality, never with &lt; or &gt; to pick a
    ''' heavier line.
    ''' </summary>
    Public Const xlHairline = 1
    ''' <summary>
    ''' The horizontal alignment values are unrelated negatives (-4131 left, -4152 right, -4130
    ''' justify), so they cannot be computed from one another.
    ''' </summary>
    Public Const xlLeft = -4131
    Public Const xlMedium = -4138
    Public Const xlNone = -4142
    Public Const xlRight = -4152
    Public Const xlThick = 4
    Public Const xlThin = 2
    Public Const xlJustify = -4130
    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************

    '******************************************************************************************
    ' VARIABILI AGGIUNTE IL 29 SETTEMBRE 2011 PER RICONOSCIMENTO TIPO DI ANTICORPO NELLA 
    ' COSTRUZIONE DEGLI ARRAY ContaGlobaleCellulePositiveAutocount (Sono Globali)
    '******************************************************************************************
    Public ContatoreTilesElaborati As Integer
    Public NumeroTiles As Integer
    ''' <summary>
    ''' NumeroTilesSort is a Byte while NumeroTiles is an Integer. Copying a tile count above 255
    ''' into it throws OverflowException at run time instead of failing to compile.
    ''' </summary>
    Public NumeroTilesSort As Byte
    Public IndiceTipoBackgroundTile As Integer
    ''' <summary>
    ''' Two-dimensional arrays declared without bounds stay Nothing until a ReDim gives them a size,
    ''' and reading one before that throws NullReferenceException. ReDim Preserve may change only
    ''' the last dimension. Growing the first dimension needs a fresh array and an explicit copy.
    ''' </summary>
    Public DensitàCellulePositiveTile(,) As Single
    ''' <summary>
    ''' VB upper bounds are inclusive: ReDim NumeroTilesLocali(n) creates n + 1 elements, indexed 0
    ''' to n. A loop that runs from 1 to n leaves element 0 unused rather than missing the last one.
    ''' </summary>
    Public NumeroTilesLocali() As Integer
    '******************************************************************************************
    ' FINE VARIABILI AGGIUNTE IL 29 SETTEMBRE 2011 PER VARIANTE ANALISI 
    '******************************************************************************************
    Public RossoScuro As Color
    '***************************************************************
    ' Variabili per Flooding di colore Marrone 
    '***************************************************************
    Public BROWN1HueMinGlobal As Integer
    ''' <summary>
    ''' Each colour set here has seven separate Integer bounds: minimum and maximum for three
    ''' components plus one RGB maximum. Nothing in this module ties a Min field to its Max partner
    ''' or limits either to a channel range, so any ordering between them depends on the code that
    ''' assigns them.
    ''' </summary>
    Public BROWN1HueMaxGlobal As Integer
    Public BROWN1SatMinGlobal As Integer
    Public BROWN1SatMaxGlobal As Integer
    Public BROWN1LitMinGlobal As Integer
    Public BROWN1LitMaxGlobal As Integer
    Public BROWN1RGBMaxGlobal As Integer
    ''' <summary>
    ''' The second brown set repeats the first set's seven fields name for name. Code that copies or
    ''' restores one set into the other must therefore move all seven assignments one by one,
    ''' because there is no array to copy in a single step.
    ''' </summary>
    Public BROWN2HueMinGlobal As Integer
    Public BROWN2HueMaxGlobal As Integer
    Public BROWN2SatMinGlobal As Integer
    Public BROWN2SatMaxGlobal As Integer
    Public BROWN2LitMinGlobal As Integer
    Public BROWN2LitMaxGlobal As Integer
    Public BROWN2RGBMaxGlobal As Integer

    '***************************************************************
    ' Variabili per Flooding di colore Rosso
    '***************************************************************
    Public REDHueMinGlobal As Integer
    ''' <summary>
    ''' The red set has the same seven-field shape as the brown sets. Because the sets are separate
    ''' fields rather than rows of an array, choosing a set from a number takes explicit branches.
    ''' </summary>
    Public REDHueMaxGlobal As Integer
    Public REDSatMinGlobal As Integer
    Public REDSatMaxGlobal As Integer
    Public REDLitMinGlobal As Integer
    Public REDLitMaxGlobal As Integer
    Public REDRGBMaxGlobal As Integer

    ''' <summary>
    ''' A Color field starts as Color.Empty, whose ARGB value is 0. Equality on Color also compares
    ''' its known-colour identity: Color.FromArgb(255, 0, 0, 0) = Color.Black is False although both
    ''' are opaque black. Compare ToArgb() values when only the channels matter.
    ''' </summary>
    Public ColoreSfondoForm As Color

    ''' <summary>
    ''' These background channels are Integer, not Byte, so they accept values outside 0..255.
    ''' Color.FromArgb throws ArgumentException if any of them is negative or above 255 when a
    ''' colour is built from them.
    ''' </summary>
    Public RedGlobalBackground As Integer
    Public GreenGlobalBackground As Integer
    Public BlueGlobalBackground As Integer

    Public RenameFilesFormType As Integer

    '*********************************************************************************************************************************************************
    ' FUNZIONI WINDOWS API PER GESTIONE AREA MENU FORM TRASPARENTE 23 OTTOBRE 2006
    '*********************************************************************************************************************************************************
    Public Const HWND_TOP As Short = 0
    ''' <summary>
    ''' These are the special insert-after values that Windows window placement accepts for z-order.
    ''' Stored as Short, -1 and -2 widen with their sign kept when passed to a wider handle
    ''' parameter, so HWND_TOPMOST still reaches the API as -1.
    ''' </summary>
    Public Const HWND_BOTTOM As Short = 1
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NOTOPMOST As Short = -2

    Public Const SW_HIDE As Short = 0
    ''' <summary>
    ''' Several show-window values are aliases: SW_NORMAL equals SW_SHOWNORMAL (1), SW_MAXIMIZE
    ''' equals SW_SHOWMAXIMIZED (3), and SW_MAX equals SW_SHOWDEFAULT (10), marking the top of the
    ''' range. Any of them can be passed as a WinExec show mode, where the Short widens to the
    ''' Integer parameter.
    ''' </summary>
    Public Const SW_SHOWNORMAL As Short = 1
    Public Const SW_NORMAL As Short = 1
    Public Const SW_SHOWMINIMIZED As Short = 2
    Public Const SW_SHOWMAXIMIZED As Short = 3
    Public Const SW_MAXIMIZE As Short = 3
    Public Const SW_SHOWNOACTIVATE As Short = 4
    Public Const SW_SHOW As Short = 5
    Public Const SW_MINIMIZE As Short = 6
    Public Const SW_SHOWMINNOACTIVE As Short = 7
    Public Const SW_SHOWNA As Short = 8
    Public Const SW_RESTORE As Short = 9
    Public Const SW_SHOWDEFAULT As Short = 10
    Public Const SW_MAX As Short = 10

    ''' <summary>
    ''' Each SWP flag is a single bit, so flags are combined with Or. For example, SWP_NOSIZE Or
    ''' SWP_NOMOVE Or SWP_NOACTIVATE = 1 + 2 + 16 = 19 (&amp;H13), which keeps a window's size,
    ''' position and activation and changes only its z-order.
    ''' </summary>
    Public Const SWP_NOSIZE As Short = &H1S
    Public Const SWP_NOMOVE As Short = &H2S
    Public Const SWP_NOZORDER As Short = &H4S
    Public Const SWP_NOREDRAW As Short = &H8S
    Public Const SWP_NOACTIVATE As Short = &H10S
    Public Const SWP_FRAMECHANGED As Short = &H20S
    Public Const SWP_SHOWWINDOW As Short = &H40S
    Public Const SWP_HIDEWINDOW As Short = &H80S
    Public Const SWP_NOCOPYBITS As Short = &H100S
    Public Const SWP_NOOWNERZORDER As Short = &H200S
    ''' <summary>
    ''' Message-box flags are built by Or-ing one value from each group: buttons, icon, default
    ''' button and modality. For example, MB_YESNO Or MB_ICONQUESTION Or MB_DEFBUTTON2 = &amp;H4 +
    ''' &amp;H20 + &amp;H100 = &amp;H124 (292). MB_OK is 0, so Or-ing it in changes nothing.
    ''' </summary>
    Public Const MB_OK As Integer = &H0
    Public Const MB_OKCANCEL As Integer = &H1
    Public Const MB_ABORTRETRYIGNORE As Integer = &H2
    Public Const MB_YESNOCANCEL As Integer = &H3
    Public Const MB_YESNO As Integer = &H4
    Public Const MB_RETRYCANCEL As Integer = &H5
    Public Const MB_ICONHAND As Integer = &H10
    Public Const MB_ICONQUESTION As Integer = &H20
    Public Const MB_ICONEXCLAMATION As Integer = &H30
    Public Const MB_ICONASTERISK As Integer = &H40
    ''' <summary>
    ''' These two names are aliases, not new values: information is the asterisk icon (&amp;H40) and
    ''' stop is the hand icon (&amp;H10).
    ''' </summary>
    Public Const MB_ICONINFORMATION As Integer = MB_ICONASTERISK
    Public Const MB_ICONSTOP As Integer = MB_ICONHAND
    Public Const MB_DEFBUTTON1 As Integer = &H0
    Public Const MB_DEFBUTTON2 As Integer = &H100
    Public Const MB_DEFBUTTON3 As Integer = &H200
    ''' <summary>
    ''' The three modality values sit inside MB_MODEMASK (&amp;H3000). At most one should be
    ''' present; application-modal is 0 and is what results when neither of the other two bits is
    ''' set.
    ''' </summary>
    Public Const MB_APPLMODAL As Integer = &H0
    Public Const MB_SYSTEMMODAL As Integer = &H1000
    Public Const MB_TASKMODAL As Integer = &H2000
    ''' <summary>
    ''' Written as &amp;H8000 without a suffix, this literal is the positive Integer 32768. With the
    ''' S suffix used on the SWP constants, &amp;H8000S would instead be the Short -32768.
    ''' </summary>
    Public Const MB_NOFOCUS As Integer = &H8000
    Public Const MB_SETFOREGROUND As Integer = &H10000
    Public Const MB_DEFAULT_DESKTOP_ONLY As Integer = &H20000

    ''' <summary>
    ''' The icon values overlap in their bits: MB_ICONEXCLAMATION (&amp;H30) And MB_ICONHAND
    ''' (&amp;H10) gives &amp;H10, so a bit test for the hand icon would also match exclamation.
    ''' Extract a group with its mask and compare with =, for example (&amp;H124 And MB_ICONMASK) =
    ''' &amp;H20 identifies MB_ICONQUESTION.
    ''' </summary>
    Public Const MB_TYPEMASK As Integer = &HF
    Public Const MB_ICONMASK As Integer = &HF0
    Public Const MB_DEFMASK As Integer = &HF00
    Public Const MB_MODEMASK As Integer = &H3000
    ''' <summary>
    ''' MB_MISCMASK (&amp;HC000) covers MB_NOFOCUS (&amp;H8000) and the bit just below it.
    ''' MB_SETFOREGROUND (&amp;H10000) and MB_DEFAULT_DESKTOP_ONLY (&amp;H20000) lie above all five
    ''' masks, so none of the masks extracts them.
    ''' </summary>
    Public Const MB_MISCMASK As Integer = &HC000

    ''' <summary>
    ''' With MF_BYPOSITION set, a menu item is identified by its zero-based position. Without it,
    ''' the same number is read as a command identifier, so the two flags must match how the item
    ''' number was obtained.
    ''' </summary>
    Public Const MF_BYPOSITION As Integer = &H400
    Public Const MF_REMOVE As Integer = &H1000

    ''' <summary>
    ''' The three ByRef Long arguments receive 64-bit byte counts, and a nonzero return means
    ''' success. A Nothing path marshals as a null pointer, which selects the disk of the current
    ''' directory. The first count can be smaller than the third when disk quotas apply to the
    ''' caller.
    ''' </summary>
    Public Declare Function GetDiskFreeSpaceEx Lib "Kernel32.dll" Alias "GetDiskFreeSpaceExA" (ByVal lpRootPathName As String, ByRef lpFreeBytesAvailableToCaller As Long, ByRef lpTotalNumberOfBytes As Long, ByRef lpTotalNumberOfFreeBytes As Long) As Integer
    ''' <summary>
    ''' A bRevert of 0 returns the window's own copy of the system menu for editing. A nonzero value
    ''' restores the default menu instead.
    ''' </summary>
    ''' <summary>
    ''' Menu changes do not show until the window's menu bar is redrawn, so call this after removing
    ''' items.
    ''' </summary>
    ''' <summary>
    ''' The structure's size field must hold its byte size before the call, or the call fails. On
    ''' Windows 8.1 and later, a process without a compatibility manifest is told it runs version
    ''' 6.2.
    ''' </summary>
    Public Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef LpVersionInformation As OSVERSIONINFO) As Integer
    ''' <summary>
    ''' lpBuffer must be pre-filled to its full length, for example Space(16), with nSize set to
    ''' that length. On success, nSize holds the name length without the terminating null, so the
    ''' name is Left(buffer, nSize). A buffer that is too small makes the call fail.
    ''' </summary>
    ''' <summary>
    ''' A return value above 31 means success; 31 or less is an error code. Being Private, this can
    ''' be called only from code in Automorf1.
    ''' </summary>
    Private Declare Function WinExec Lib "kernel32" (ByVal lpCmdLine As String, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' This returns -1 when the path cannot be read, otherwise a set of attribute bits. Check for
    ''' -1 before testing a flag with And, because -1 has every bit set and would match any flag.
    ''' </summary>
    ''' <summary>
    ''' This returns 0 on failure. The value replaces the whole attribute set, so to change one
    ''' flag, read the current set first and adjust that bit.
    ''' </summary>
    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************

    '*********************************************************************************************************************************************************
    ' FUNZIONI WINDOWS API PER LA CONNESSIONE AI BITMAPS DEGLI APPUNTI
    '*********************************************************************************************************************************************************
    Public Const CF_TEXT As Short = 1
    ''' <summary>
    ''' These are the standard Windows clipboard format numbers. CF_BITMAP (2) carries a
    ''' device-dependent bitmap handle, while CF_DIB (8) carries a memory block that starts with a
    ''' bitmap header. Windows converts between the two on request, so a reader can ask for either
    ''' after a writer supplied one.
    ''' </summary>
    Public Const CF_BITMAP As Short = 2
    Public Const CF_METAFILEPICT As Short = 3
    Public Const CF_SYLK As Short = 4
    Public Const CF_DIF As Short = 5
    Public Const CF_TIFF As Short = 6
    Public Const CF_OEMTEXT As Short = 7
    Public Const CF_DIB As Short = 8
    Public Const CF_PALETTE As Short = 9

    Public RadiceNomeCaso As String
    Public StringaNumeroFileAttivo As String 'AL MOMENTO NON E' USATA.

    Public MaxImage As Short
    Public NumImmagine As Short
    ''' <summary>
    ''' The count array is Short, so it holds at most 32767 per element. Names and indexes are
    ''' two-dimensional, so the Preserve rule on the last dimension applies whenever either one
    ''' grows.
    ''' </summary>
    Public NumeroFileTrovati() As Short
    Public FileTrovato(,) As String
    Public IndiceFileTrovato(,) As Integer
    Public TipoFormProc As Short
    Public PixelAsseYImmagine As Integer
    Public PixelAsseXImmagine As Integer
    Public Ax As Integer
    Public Ay As Integer
    ''' <summary>
    ''' The positive and negative counters are Short. Incrementing one that already holds 32767
    ''' throws OverflowException rather than wrapping around to a negative number.
    ''' </summary>
    Public ContaPositivi() As Short
    Public AccumulaXPositivi(,) As Integer
    Public AccumulaYPositivi(,) As Integer
    Public ContaNegativi() As Short
    Public AccumulaXNegativi(,) As Integer
    Public AccumulaYNegativi(,) As Integer
    ''' <summary>
    ''' No range is enforced on this Integer percentage. Values below 0 or above 100 are stored as
    ''' given, and any blending that uses it has to clamp it itself.
    ''' </summary>
    Public PercentageBlender As Integer
    Public ColoreSfondoBlender As Color
    Public ColoreSfondoBlenderBrown As Color
    Public ColoreSfondoBlenderRed As Color
    Public ColoreLinfocitiSogliatiImmagineTestBrown As Color
    Public ColoreLinfocitiSogliatiImmagineTestRed As Color
    Public ColoreLinfocitiInModificaImmagineTest As Color
    Public ColoreLinfocitiInModificaImmagineTestBrown As Color
    Public ColoreLinfocitiInModificaImmagineTestRed As Color
    Public ColorPositivi As Color
    Public ColorNegativi As Color
    Public TrattoMarker As Short
    Public FlagSbloccoOperazioni As Short
    ''' <summary>
    ''' AltezzaForm is Integer, but the reference position and size fields after it are Short.
    ''' Copying a form coordinate beyond ±32767 into them throws, while negative positions of
    ''' windows on a left-hand monitor fit normally.
    ''' </summary>
    Public AltezzaForm As Integer
    Public RiferimentoTop As Short
    Public RiferimentoLeft As Short
    Public RiferimentoHeight As Short
    Public RiferimentoWidth As Short
    Public ContaFileCaso As Short
    Public NumMaxImage As Short
    Public MaxCountPerImage As Short
    Public VarSettKey As Short
    Public VarSettColMarkPos As Short
    Public VarSettColMarkNeg As Short
    Public VarSettDimMark As Short
    Public VarSettMouseButtons As Short
    Public VarSettPuntatore As Short
    Public VarSettZoomIn As Short
    Public VarSettZoomOut As Short
    Public IndiceImmagineAttiva As Short
    Public TitoloPassTime As String
    ''' <summary>
    ''' These drawing parameters are Short. GDI+ drawing calls take Integer or Single arguments, so
    ''' passing a Short widens it without loss, but storing a computed Single back into one of them
    ''' rounds it and can overflow.
    ''' </summary>
    Public PercentualePassTime As Short
    Public RangePassTime As Short
    Public FreqLabelAsseXPassTime As Short
    Public TopPassTime As Short
    Public LeftPassTime As Short
    Public OldPassTimeX As Short
    Public OldPassTimeY As Short
    Public GrandezzaDiamantePassTime As Short
    Public InizioXPassTime As Short
    Public AsseYPassTime As Short
    Public AltezzaSegnoPassTime As Short
    Public MatriceTrueColor(,) As Short
    Public MatricePalette(,) As Short
    Public NumeroMassimoConteggi As Short
    Public CaptionFormPrincipale As String
    Public FlagNascondiPositivi As Boolean
    Public FlagNascondiNegativi As Boolean
    Public ITop As Integer
    Public ILeft As Integer
    Public IHeight As Integer
    Public IWidth As Integer
    ''' <summary>
    ''' These path Strings start as Nothing. The &amp; operator joins a Nothing String without
    ''' error, but Path.Combine throws ArgumentNullException if given one, so they must be assigned
    ''' before any path is built with it.
    ''' </summary>
    Public Drive As String
    Public PathFileOutput As String
    Public MainProgramPath As String
    Public TempFolder As String
    Public MinRed As Byte
    Public MinGreen As Byte
    Public MinBlue As Byte
    ''' <summary>
    ''' Arithmetic on two Byte operands is done in Byte. MaxRed - MinRed with 200 and 50 gives 150,
    ''' but MinRed - MaxRed, or 200 + 100, throws OverflowException. Convert with CInt first when a
    ''' difference or a sum may leave 0..255.
    ''' </summary>
    Public MaxRed As Byte
    Public MaxGreen As Byte
    Public MaxBlue As Byte
    Public MnRed As Single
    Public MnGreen As Single
    Public MnBlue As Single
    Public ArrayHistoryImageFile() As String
    ''' <summary>
    ''' Byte flags like this one can carry up to 256 distinct codes, unlike the Boolean flags nearby
    ''' that hold only True or False. Every Byte flag starts at 0 when the program loads.
    ''' </summary>
    Public FlagUscitaFormSceltaModificaColoriMini As Byte
    Public InitialWidth As Integer
    Public InitialHeight As Integer
    Public FlagBlankRectangle As Boolean
    Public StringaNumeroImmagineSequenza() As String
    Public FlagTipoFormChooseNew As Byte
    Public FlagReturnFormChooseNew As Byte
    Public NumeroAOIAzzeranti As Short
    ''' <summary>
    ''' PosizioneAOIAzzerante is sized independently of NumeroAOIAzzeranti. Nothing keeps the count
    ''' within the array's upper bound, so an index taken from the count must be checked against
    ''' UBound before use.
    ''' </summary>
    Public PosizioneAOIAzzerante() As Short

    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************
    ' DICHIARAZIONI PER LA FUNZIONE DI PRESENZA SPAZIO LIBERO SUL DISCO
    '*********************************************************************************************************************************************************

    Public FreeSpaceString As String
    '*********************************************************************************************************************************************************
    ' Fine Dichiarazioni funzione spazio disponibile sul disco
    '*********************************************************************************************************************************************************

    ' Dichiarazione della funzione API GetCursorPos
    Public Declare Function GetCursorPos Lib "user32" Alias "GetCursorPos" (ByRef lpPoint As POINTAPI) As Integer


    Public MemoriaAutomaticDetectionAlgorithm As Byte

    '*********************************************************************************************************************************************************
    ' MODIFICA DEL 29 SETTEMBRE 2011 PER VARIABILI DI ELABORAZIONE AUTOMATICA COMPOSITA
    '*********************************************************************************************************************************************************
    Public DefaultCutOffDensitàMassimaElabComposita As Short
    ''' <summary>
    ''' Default and working values here are separate Short fields. Because Short is a value type,
    ''' assigning the default to the working field copies it, and later changes to the working value
    ''' leave the default untouched.
    ''' </summary>
    Public DefaultPercentageElabComposita As Short
    Public DefaultStartRangeSelezionePositivaElabComposita As Short
    Public CutOffDensitàMassimaElabComposita As Short
    Public PercentageElabComposita As Short
    Public StartRangeSelezionePositivaElabComposita As Short
    '*********************************************************************************************************************************************************
    ' FINE MODIFICA DEL 29 SETTEMBRE 2011 PER VARIABILI DI ELABORAZIONE AUTOMATICA COMPOSITA
    '*********************************************************************************************************************************************************

    '*********************************************************************************************************************************************************
    ' VARIABILI RIFERITE A FORMSLIDER
    '*********************************************************************************************************************************************************
    Public OutputFlagFormSlider As Byte
    ''' <summary>
    ''' The slider inputs are plain Integers. Nothing here enforces ValMinFormSlider ≤
    ''' ValueFormSlider ≤ ValMaxFormSlider, or that ResetValueFormSlider lies between the two
    ''' limits.
    ''' </summary>
    Public TitoloFormSlider As String
    Public ValMinFormSlider As Integer
    Public ValMaxFormSlider As Integer
    Public ValueFormSlider As Integer
    Public ResetValueFormSlider As Integer
    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************


    Public HistoryNumeroFilesRinominati As Integer
    ''' <summary>
    ''' The five History arrays are ReDim'd by separate statements, so nothing gives them one common
    ''' length. An index that is valid in one array is not guaranteed to be valid in another.
    ''' </summary>
    Public HistoryNomeFile() As String
    Public HistoryAb() As String
    Public HistorySite() As String
    Public HistoryMagnification() As String
    Public HistoryNumber() As String
    Public GestPixBrown_CutOffRedEscludiMarroncino As Integer
    Public GestPixBrown_HueMin As Integer
    Public GestPixBrown_CutOffRGBSumBasso As Integer
    Public CutOffLarghezzaRidimensionamento As Integer
    Public PercentualeDownsizeGlobal As Single
    Public ContaNumeroLettureFileImageData As Integer
    Public FlagSiTrattaDelPrimoPassaggio As Boolean
    Public NumeroRigheFormDisplayer As Integer
    Public FormDisplayerText() As String
    Public ExtFilesArchivi As String
    Public NomeFileArchivi() As String
    Public ContaFileArchivi As Integer
    Public FlagIsolaRegioniType As Byte
    Public ValoreAttivazioneForzata As Single
    Public FlagAutomaticAnalysisSpeed As Byte
    Public FlagEnabledFileCheck As Byte
    '***************************************************************************************************************
    ' VARIABILI PER PROTEZIONE DOPPIONE FILES WIZARD (GESTIONE DEGLI ARRAYS DEI NOMI FILES NEI FILES NOME FILES 
    ' ATTIVAZIONE FILES *.INI E ATTIVAZIONE.DAT
    '***************************************************************************************************************
    Public NumeroAnnoWizard As String
    ''' <summary>
    ''' The year and exam numbers are held as Strings, so comparing two of them with &lt; uses text
    ''' order: "9" sorts after "10". Convert with CInt first when a numeric comparison is meant.
    ''' </summary>
    Public FlagCasoWizard As String
    Public NumeroEsameWizard As String
    Public AnticorpoWizard As String
    Public NumeroAnticorpoSceltoWizard As Integer
    Public NumeroImmaginiSito1Wizard As Integer
    Public NumeroImmaginiSito2Wizard As Integer
    Public NumeroImmaginiSito3Wizard As Integer
    Public NumeroImmaginiSito4Wizard As Integer
    ''' <summary>
    ''' The per-site counts and offsets are four separate fields rather than arrays. A loop over the
    ''' sites has to name each field or branch with Select Case to reach the right one.
    ''' </summary>
    Public OffsetNumeroImmaginiSito1Wizard As Integer
    Public OffsetNumeroImmaginiSito2Wizard As Integer
    Public OffsetNumeroImmaginiSito3Wizard As Integer
    Public OffsetNumeroImmaginiSito4Wizard As Integer

    '*********************************************************************************************************************************************************
    ' VARIABILI PER CHECK SE IL FILE E' GIA' STATO CREATO PER SOVRASCRIVERE FILES PRECEDENTI (VARIANTE SEPTEMBER 2007)
    '*********************************************************************************************************************************************************
    Public NumeroFilesMyProgramTrovatiWizard As Integer
    Public NomeFileMyProgramTrovatoWizard() As String
    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************
    Public StepDopoWizard As Byte

    '*********************************************************************************************************************************************************
    ' VARIABILI PER NUMERO MINIMO FILES IN CONTEGGIO STATISTICO (aggiunta Dicembre 2007)
    '*********************************************************************************************************************************************************
    Public NumeroMinimoFilesStat As Integer
    Public AreaDefaultCelluleAutocount As Single
    ''' <summary>
    ''' Byte masks cost one byte per element, and ReDim bounds are inclusive. ReDim Mask(3999, 2999)
    ''' therefore takes 12,000,000 bytes, and the same size as Short would take twice that.
    ''' </summary>
    Public ArrayMaskElaborazioneAutoCount(,) As Byte
    Public FlagIdOutputFile As Byte
    Public FlagStats As Boolean
    Public FlagPresenzaInstallazioneExcel As Boolean
    Public OutputDatiAlternativo(,) As String
    Public UltimaColonnaInserita As Integer
    Public UltimaRigaInserita As Integer
    Public NumeroRigheContaRegioniGlob As Integer
    Public ContatoreModificaArraysContaRegioni As Integer
    Public NumeroLoopLightnessMaxGlob As Integer
    Public IndexLightMaxGlob() As Integer
    Public NumeroLoopHueSaturationMaxGlob As Integer
    Public IndexHueSaturation1MaxGlob() As Integer
    Public IndexHueSaturation2MaxGlob() As Integer
    Public IndexHueSaturation3MaxGlob() As Integer
    Public ArrayNumRegLoc() As Integer
    Public RGBSumGlob() As Integer
    Public FormIconLocal As Form
    Public TitoloCasoGlob() As String
    Public StringaAnalisiBatchGlob() As String
    Public ContatoreTipologieAnalisiBatchGlob As Integer
    Public NomeFileExcelElaborazioneBatchAutocount() As String
    Public NumeroTotaleFilesAnalisiBatchGlob As Integer
    Public PrefissoDataOraFileGlobal As String
    Public SogliaSegnalazioneColorataAreaOttimaleAuto As Single
    ''' <summary>
    ''' UShort arithmetic stays in UShort. If CutOffDensitàMinimaCelluleTrovate is 100 and
    ''' CutOffDensitàMassimaCelluleTrovate is 200, then minimum minus maximum throws
    ''' OverflowException instead of giving -100. Assigning any negative value to these fields fails
    ''' the same way.
    ''' </summary>
    Public DefaultCutOffDensitàMassimaCellule As UShort
    Public CutOffDensitàMinimaCelluleTrovate As UShort
    Public CutOffDensitàMassimaCelluleTrovate As UShort
    Public CutOffNumMinRegioniTrovateLightness As Integer
    Public ContaRigheFileLog As Integer
    Public PercentualeProgressioneGlobale As Integer
    Public AreaAutoFixedRange As Single
    Public AmpliamentoRangeGlobal As Single
    Public FlagAutoOutOfRangeLocal As Byte
    Public FlagAutoOutOfRangeGlobal As Byte
    Public FlagAnalysisType As Integer
    Public NumeroVersioneCommonHeader As Byte
    Public RangeRedBase As Integer
    Public RangeGreenBase As Integer
    Public RangeBlueBase As Integer
    Public DefaultRangeSelezionePositivaRed As Integer
    Public DefaultRangeSelezionePositivaGreen As Integer
    Public DefaultRangeSelezionePositivaBlue As Integer
    ''' <summary>
    ''' The AA values are UShort and cannot go below zero, while the BB values are Short and can.
    ''' This split repeats across every AA/BB pair in the module. Copying an AA value above 32767
    ''' into a Short throws.
    ''' </summary>
    Public FineTuningAABase As UShort
    Public FineTuningBBBase As Short
    Public DefaultColorFineTuningAA As UShort
    Public DefaultColorFineTuningBB As Short
    ''' <summary>
    ''' The Mem fields are snapshots that can be restored by assigning them back to the working
    ''' fields. Since all of them are value types, restoring one field has no effect on the others.
    ''' </summary>
    Public MemRangeSelezionePositivaRed As Integer
    Public MemRangeSelezionePositivaGreen As Integer
    Public MemRangeSelezionePositivaBlue As Integer
    Public MemColorFineTuningAA As UShort
    Public MemColorFineTuningBB As Short
    ''' <summary>
    ''' The seven preset arrays are separate objects. A ReDim on one does not resize the others, so
    ''' a preset index must stay within every array it is used with.
    ''' </summary>
    Public HueMinPreset() As Integer
    Public HueMaxPreset() As Integer
    Public SatMinPreset() As Integer
    Public SatMaxPreset() As Integer
    Public LitMinPreset() As Integer
    Public LitMaxPreset() As Integer
    Public RGBSumPreset() As Integer
    ''' <summary>
    ''' Each of the three A-suffixed sets, this one and the two below, is seven loose Integer
    ''' fields. Selecting one of them by a numeric code needs explicit branching, because there is
    ''' no indexed array to pick from.
    ''' </summary>
    Public HueMinBrownDefaultA As Integer
    Public HueMaxBrownDefaultA As Integer
    Public SatMinBrownDefaultA As Integer
    Public SatMaxBrownDefaultA As Integer
    Public LitMinBrownDefaultA As Integer
    Public LitMaxBrownDefaultA As Integer
    Public RGBSumBrownDefaultA As Integer
    Public HueMinRedA As Integer
    Public HueMaxRedA As Integer
    Public SatMinRedA As Integer
    Public SatMaxRedA As Integer
    Public LitMinRedA As Integer
    Public LitMaxRedA As Integer
    Public RGBSumRedA As Integer
    Public HueMinBrownNewA As Integer
    Public HueMaxBrownNewA As Integer
    Public SatMinBrownNewA As Integer
    Public SatMaxBrownNewA As Integer
    Public LitMinBrownNewA As Integer
    Public LitMaxBrownNewA As Integer
    Public RGBSumBrownNewA As Integer
    ''' <summary>
    ''' The Setup fields and their Mem copies below have the same six names. Saving and restoring
    ''' means six assignments in each direction, and any field left out keeps its current value.
    ''' </summary>
    Public HueMinSetup As Integer
    Public HueMaxSetup As Integer
    Public SatMinSetup As Integer
    Public SatMaxSetup As Integer
    Public LitMinSetup As Integer
    Public LitMaxSetup As Integer
    Public MemHueMinSetup As Integer
    Public MemHueMaxSetup As Integer
    Public MemSatMinSetup As Integer
    Public MemSatMaxSetup As Integer
    Public MemLitMinSetup As Integer
    Public MemLitMaxSetup As Integer
    Public FlagCromogeno As Integer
    ''' <summary>
    ''' A sum of three 0–255 channels ranges from 0 to 765 (255 × 3), which is why these RGB sums
    ''' are Integer. Adding three Byte channels directly overflows as soon as the total passes 255,
    ''' for example 200 + 100, so widen each channel first.
    ''' </summary>
    Public RGBSumBasic As Integer
    Public MemRGBSumBasic As Integer
    Public HueMinBasic As Integer
    Public HueMaxBasic As Integer
    Public SaturationMinBasic As Integer
    Public SaturationMaxBasic As Integer
    Public LightnessMinBasic As Integer
    Public LightnessMaxBasic As Integer
    Public DefaultCutOffRGBSum As Integer
    Public CutOffRGBSum As Integer
    Public MemoryLitMaxSetup As Integer
    Public MemoryCutOffRGBSum As Integer
    Public DefaultSourceAreaSide As Integer
    Public DefaultFinalAreaSide As Integer
    Public FlagLayerMaskCleaning As Byte
    Public FlagMessaggioProcessingInCorso As Boolean
    Public ValoreAssolutoIngrandimento As Single
    ''' <summary>
    ''' MaxPuntiBordoFlood is a plain Integer. Writing past UBound of PuntoBordoXFill or
    ''' PuntoBordoYFill throws IndexOutOfRangeException, so any counter used as an index must stay
    ''' below the arrays' sizes.
    ''' </summary>
    Public MaxPuntiBordoFlood As Integer
    ''' <summary>
    ''' Totals are Double and counts are Integer, so dividing a total by its count is a
    ''' floating-point division. With a count of 0 it gives NaN for a total of 0, or Infinity for a
    ''' positive total, rather than raising an exception.
    ''' </summary>
    Public AreaLinfocitariaTotaleVideataAttiva As Double
    Public NumeroLinfocitiMisuratiVideataAttiva As Integer
    Public AreaLinfocitariaTotaleGlobaleAuto As Double
    Public NumeroLinfocitiMisuratiGlobaliAuto As Integer
    Public AreaLinfocitariaTotaleGlobaleManual As Double
    Public NumeroLinfocitiMisuratiGlobaliManual As Integer
    Public NumeroMinimoLinfocitiPerAutoTune As Short
    Public AutoLymphocyteRangeMin As Single
    Public AutoLymphocyteRangeMax As Single
    Public DefaultFixedAspectRatio As Single
    Public MinValueRangeLymphocyteArea As Single
    Public MaxValueRangeLymphocyteArea As Single
    Public DefaultLymphocyteRangeMin As Single
    Public DefaultLymphocyteRangeMax As Single
    Public LymphocyteRangeMin As Single
    Public LymphocyteRangeMax As Single
    Public FlagTipoAOIAttiva As Byte
    Public ByteSogliaAssente As Byte
    ''' <summary>
    ''' Both Byte thresholds accept the SOGLIA_PRESENTE (0) and SOGLIA_ASSENTE (255) constants
    ''' defined below without overflow, since each value lies within 0..255.
    ''' </summary>
    Public ByteSogliaPresente As Byte
    Public ContaAOI As Short
    Public NumeroPuntiAOI() As Short
    ''' <summary>
    ''' The AOI point coordinates are Short, as are ContaAOI and the per-AOI point counts. An image
    ''' coordinate above 32767 cannot be stored here.
    ''' </summary>
    Public MemoXAOI(,) As Short
    Public MemoYAOI(,) As Short
    Public ArrayMaskAOIGlobal(,) As Byte
    Public ContatorePuntiBordoFloodFill As Integer
    Public PuntoBordoXFill() As Integer
    Public PuntoBordoYFill() As Integer
    Public ContatorePixelMyFloodFill As Integer
    Public CentroXRettangolo As Integer
    Public CentroYRettangolo As Integer
    Public IndexCalibrationManualChange As Byte
    Public NomeFileImmagineElaborataGlobal As String
    Public DataPubblicazioneProgramma As String
    Public LabelChooseAreaReference() As String
    ''' <summary>
    ''' The input and return fields form a pair that lets one form hand a value to another and read
    ''' the answer back. The return value stays as set until something overwrites it.
    ''' </summary>
    Public FormNumeroLinfocitiInput As Integer
    Public FormNumeroLinfocitiReturn As Integer
    Public ContatoreRadiceComuneDeiFILE As Integer
    Public RadiceComuneDeiFILE() As String
    Public ContatoreRadiceComuneDeiCASI As Integer
    Public RadiceComuneDeiCASI() As String
    Public ContatoreFileDelleAreeLinfocitarie As Integer
    Public ArrayFileDelleAreeLinfocitarie() As String
    Public FormChooseReferenceAreaType As Byte
    Public ReturnReferenceLymphocyteAreaSelection As Byte
    ''' <summary>
    ''' The text grid and the type grid are ReDim'd separately. Nothing guarantees they have the
    ''' same bounds, so both should be checked before reading a cell and its type together.
    ''' </summary>
    Public CellaArrayExcel(,) As String
    Public TipoCellaArrayExcel(,) As Byte
    Public NumeroElaborazioniLimitate As Integer
    Public StringaLimitante() As String
    Public GlobalSiteNum As Integer
    Public GlobalSiteString() As String
    Public GlobalAntibodyNum As Integer
    Public GlobalAntibodyString() As String
    Public GlobalAntibodySiteNum As Integer
    Public GlobalAntibodySiteString() As String
    Public FlagNoDisplayAdministrator As Boolean
    Public AutomaticResizePercentageArray() As Double
    Public NumeroBitsProgrammaTxt As String
    Public MicronChar As String
    Public PotenzaChar As String
    Public PuntinoChar As String
    Public CalibrationGlobalString As String
    ''' <summary>
    ''' Being Object, these references are late-bound: every property or method call is resolved at
    ''' run time, and a misspelt member compiles but throws MissingMemberException when reached. As
    ''' COM objects, they keep the Excel process alive while any reference to them remains.
    ''' </summary>
    Public oExcel As Object
    Public oBook As Object
    Public oSheet As Object
    ''' <summary>
    ''' Excel's Cells(row, column) is 1-based, so A1 is Cells(1, 1). A counter left at its initial
    ''' value of 0 addresses no cell, and the late-bound call raises a COM error.
    ''' </summary>
    Public IndiceColonnaExcel As Integer
    Public ContatoreRigheExcel As Integer
    Public ContatoreColonneExcel As Integer
    Public GlobalFileRightName As String
    Public NomeCompletoFileNotaGlobal As String
    Public RenameNoteStringGlobal As String
    Public FlagClearedNote As Boolean
    Public IngrandimentoFormRename As String
    ''' <summary>
    ''' The rename arrays (input names, output names and downsize percentages) each have their own
    ''' size. NumeroFilesDaRinominareGlob stays correct only if every ReDim covers it.
    ''' </summary>
    Public AntibodyIndex As Integer
    Public NumeroFilesDaRinominareGlob As Integer
    Public ArrayNomeFilesRenameInput() As String
    Public ArrayNomeFilesRenameOutput() As String
    Public ArrayPercentualeDownsizeRename() As Single
    Public NumeroMassimoFilesFolder As Integer
    Public OutputFormDisplayColorMask As Integer
    Public LarghezzaSchermoGlobale As Integer
    Public AltezzaSchermoGlobale As Integer
    Public LarghezzaImmagineAdattataAlloSchermo As Integer
    Public AltezzaImmagineAdattataAlloSchermo As Integer
    Public ZoomSourceAreaSide As Integer
    Public ZoomFinalAreaSide As Integer
    ''' <summary>
    ''' An Integer colour does not record which encoding it holds. Color.ToArgb gives opaque white
    ''' as -1, because alpha 255 sets the sign bit, while ColorTranslator.ToOle gives 16777215 for
    ''' the same colour. The reader and the writer of a field like this must use matching
    ''' conversions.
    ''' </summary>
    Public ColorAttivo As Integer
    ''' <summary>
    ''' Bitmap holds unmanaged GDI+ resources. Assigning a new Bitmap to one of these fields does
    ''' not free the old one until it is disposed or finalized. If two fields point to one Bitmap,
    ''' disposing it through either field breaks the other.
    ''' </summary>
    Public BitmapSenzaSoglia As Bitmap
    Public BitmapConSoglia As Bitmap
    Public BitmapConSogliaSenzaBordoRettangoli As Bitmap
    Public DisplayBitmapBase As Bitmap
    Public DisplayBitmapConSoglia As Bitmap
    Public DisplayBitmapSenzaSoglia As Bitmap
    Public DisplayBitmapVuota As Bitmap
    ''' <summary>
    ''' Like every Form, this one may be touched only from the thread that created it. A call from a
    ''' worker thread needs Invoke on the form.
    ''' </summary>
    Public FormMessageGlobal As Form
    Public DefaultFileExt As String
    Public WorkingPath As String
    Public NumeroFilesFolder As Short
    Public NomeFilesFolder() As String
    Public EstensioneFilesInInput As String
    Public NomePath As String ' Questa variabile è importante perché ci consente di salvare una dimensione input ed avere la gestione della finestra di Input..
    Public NumeroFilesSelezionati As Short
    Public NomeFilesSelezionati() As String
    Public SelezioneFileUnico As Boolean
    Public InputPath As String
    Public PathFilesImmaginiWincount32 As String
    Public ActiveFileExt As String
    Public PathSetupMyProgram As String
    Public PathRadiceDatiMyProgram As String
    Public CommonDrive As String
    Public PathFilesInInput As String 'Questa variabile non deve mai variare in quanto è usata per localizzare i files di MyProgram0001, MyProgram0002 e setup
    '.ini
    Public PathFilesInOutput As String
    Public TestoClipboard As String
    Public TitoloFormMyProgramGlobal As String
    Public GlobPercentage As Single
    Public TipoFormAttendere As Byte
    Public NomeImmagineFormDiameter As String
    ''' <summary>
    ''' NumeroMassimoRettangoli is UShort and bounds the capacity of the rectangle arrays below.
    ''' Each of those arrays is ReDim'd on its own, so they can end up with different lengths.
    ''' </summary>
    Public NumeroRettangoliMisuratiGlob As Integer
    Public NumeroMassimoRettangoli As UShort
    Public ArrayNumeroLinfocitiRettangoloGlob() As Integer
    Public ArrayCentroideXGlob() As Integer
    Public ArrayCentroideYGlob() As Integer
    Public ArrayX1Glob() As Integer
    Public ArrayY1Glob() As Integer
    Public ArrayX2Glob() As Integer
    Public ArrayY2Glob() As Integer
    Public TotalAreaGlob() As Double
    Public ArrayDiametriOrizzontaliGlob() As Single
    Public ArrayDiametriVerticaliGlob() As Single
    ''' <summary>
    ''' Numbers kept as Strings depend on the decimal separator. Val always reads "." as the
    ''' separator, so Val("1,5") is 1. CSng reads by the current culture, so under a comma-decimal
    ''' culture CSng("1,5") is 1.5.
    ''' </summary>
    Public MeanAreaGlobalString As String
    Public NomeFilePrecedenteFormAutocount As String
    Public FlagInibisciRidimensionamentoCalibrazione As Boolean
    ''' <summary>
    ''' Being UInteger, this cut-off cannot be negative. Subtracting a larger value from it throws
    ''' OverflowException instead of giving a negative result.
    ''' </summary>
    Public CutOffMinimoGLImmagineBianca As UInteger
    Public FlagUscitaFormAssociaNomeFiles As Byte
    Public AltezzaAppBar As Integer
    Public MIBLabel As String
    Public MIBDefValue As String
    Public MIBOutputValue As String
    Public FlagActiveReview As Boolean

    ''' <summary>
    ''' These results are 1, 2 and 3, which differ from DialogResult.Yes (6) and DialogResult.No
    ''' (7). A value returned by ShowDialog must be mapped first and not compared with these
    ''' constants directly.
    ''' </summary>
    Public Const RES_YES As Short = 1
    Public Const RES_NO As Short = 2
    Public Const RES_BACK As Short = 3

    Public Const KILL_MASKNAME As Short = 0
    Public Const KILL_NOMASKNAME As Short = 1

    ''' <summary>
    ''' These are the platform IDs that GetVersionEx reports in its version structure. Every
    ''' NT-based Windows returns 2, so testing for 1 succeeds only on the older Windows 95 family.
    ''' </summary>
    Public Const VER_PLATFORM_WIN32_WINDOWS As Integer = 1
    Public Const VER_PLATFORM_WIN32_NT As Integer = 2

    Public StringaAutoreProgramma As String
    Public StringaSiteGlobal As String
    Public StringaEmailGlobal As String
    Public CurrentProgramVersion As String
    Public BuildString As String
    Public MagicNumber As Single
    Public ProgramGlobalString As String
    Public AcronimoGlobalString As String
    Public MessageAppActivation As String
    '*********************************
    'VARIABILI DI SEDE DI CAMPIONAMENTO (VARIANTE LUGLIO 2004)
    '*********************************
    Public DefaultStringaSedeCampionamento1 As String
    ''' <summary>
    ''' Assigning one String field to another copies only the reference. Since a String cannot be
    ''' changed in place, later edits to either field create a new string and leave the other field
    ''' as it was.
    ''' </summary>
    Public DefaultStringaSedeCampionamento2 As String
    Public DefaultStringaSedeCampionamento3 As String
    Public DefaultStringaSedeCampionamento4 As String

    Public StringaSedeCampionamento1 As String
    Public StringaSedeCampionamento2 As String
    Public StringaSedeCampionamento3 As String
    Public StringaSedeCampionamento4 As String

    Public NumImagesSeq As Integer

    Public FlagWhiteSeq As Byte

    Public NumText1Seq As String
    Public NumText2Seq As String
    Public GG As String
    Public GA As String
    Public GP As String
    Public EnteredPassword As String
    Public FlagActivation1 As Boolean
    Public FlagActivation2 As Byte
    Public FlagActivation3 As Integer
    Public SeqLogOnlyOnePass As Long
    Public RetrievedArray3(,) As Byte
    Public RetrievedArray1() As Integer
    Public RetrievedArray2(,) As Integer
    Public NormalAttributes As Integer
    Public Pfm As String
    Public Seq5 As String
    Public StringaNomeFile As String
    Public Wam As String
    Public CVN As CvNumbers
    Public BloccoFinale As Boolean
    Public ColorFormMessageBack As Integer
    Public ColorCommands As Integer
    Public FlagShading As Boolean
    Public FlagExitFormSafeTransaction As Byte
    Public MaskString As String
    Public ComputerKeyNumber1 As Byte
    Public ComputerKeyNumber2 As Byte
    Public ComputerKeyNumber3 As Byte
    Public FullProgramNameText As String
    Public MachineProgramNameText As String
    Public InstallationKey As String
    Public ActivationKey As String
    Public FlagRegistration As Boolean
    Public AddressRegistration As String
    Public SharewareFlag1 As Byte
    Public SharewareFlag2 As Boolean
    Public SharewareFlag3 As String
    Public MsgFormMessage As String
    Public FlagNoButtonsFormMessageIsOpen As Boolean
    ''' <summary>
    ''' ButtonsFormMessage and ResponseFormMessage are Short, the same type as RES_YES to RES_BACK.
    ''' Comparing a response with those constants needs no conversion.
    ''' </summary>
    Public ButtonsFormMessage As Short
    Public ResponseFormMessage As Short
    Public ColorCommandsBase As Integer
    Public ColorCommandsDefault As Integer
    Public ColorTextLabelForm As Integer
    Public ColorInset As Integer
    Public ColorButtonRegister As Integer
    ''' <summary>
    ''' The calibration arrays (antibody, mean area, magnification, size and DPI) are separate
    ''' objects. Each must be ReDim'd to the same upper bound, or a calibration index can be valid
    ''' in one array and out of range in another.
    ''' </summary>
    Public Antibody() As String
    Public CellMeanArea() As Single
    Public Magnification() As String
    Public ImageWidthCalibration() As Integer
    Public ImageHeightCalibration() As Integer
    Public ImageHorizontalDPIResolution() As Single
    Public ImageVerticalDPIResolution() As Single
    Public NomeFileCalibrazione As String
    Public NomeFileMyProgramCounter As String
    Public NomeFileConversione As String
    Public NomeFileAbMagnify As String
    Public NomeFilePath As String
    Public NomeFileSetup As String
    Public NomeFileMyProgramRenameSequence As String
    Public NomeFileSettingsDriveDatiElaborazioniColore As String
    Public NomeFileTransferSetup As String
    Public NomeFileImmagineBianca As String
    Public NomeFileAreaLinfocitaria As String
    Public NomeFileSetBianco As String
    Public NomeFileMyProgramColorDefault As String
    Public NomeFileMyProgramColorSaved As String
    Public NomeFileMyProgramColorSavedTemp As String
    Public NomeFileMyProgramImageAdjustments As String
    Public NomeFileAttivazione As String
    Public NomeFileLog As String
    Public NomeFileChromogenPresets As String
    Public NomeFileLogAdministrator1 As String
    Public NomeFileLogAdministrator2 As String
    Public Ext1GlobalString As String
    Public Ext2GlobalString As String
    '*********************************
    'VARIABILE PER GESTIONE FLAG ABORT
    '*********************************
    Public FormAttivo As Integer

    ''' <summary>
    ''' The form codes 0 to 5 are distinct, so one Integer can name the active form. FormAttivo
    ''' starts at 0, so before any assignment it reads as FORM_AUTOMORF.
    ''' </summary>
    Public Const FORM_AUTOMORF As Integer = 0
    Public Const FORM_FORMAUTOCOUNT As Integer = 1
    Public Const FORM_FORMDIAMETER As Integer = 2
    Public Const FORM_FORMSTABILO As Integer = 3
    Public Const FORM_FORMAOI As Integer = 4
    Public Const FORM_FORMAUTONEW As Integer = 5
    Public FlagElaborazioneTerminata As Boolean

    '*****************************************
    'DICHIARAZIONE DI COSTANTI PER ANALISI COLOR
    '*****************************************
    Public Const BROWN_DEFAULT As Integer = 0
    ''' <summary>
    ''' All these constants are plain Integers, and several groups reuse the same values:
    ''' BROWN_DEFAULT, AUTOMATIC, IMMAGINE_NORMALE and TYPE_OLD are all 0. The compiler therefore
    ''' cannot catch a constant from the wrong group being passed.
    ''' </summary>
    Public Const BROWN_NEW As Integer = 2
    Public Const RED_OTHER As Integer = 1
    Public Const AUTOMATIC As Integer = 0
    Public Const MANUAL As Integer = 1
    Public Const IMMAGINE_NORMALE As Integer = 0
    Public Const IMMAGINE_RIDOTTA As Integer = 1

    Public Const TYPE_OLD As Integer = 0
    Public Const TYPE_NEW As Integer = 1

    ''' <summary>
    ''' The three threshold markers (0, 8 and 255) all fit in a Byte, so they can be written into
    ''' the Byte mask arrays without overflow.
    ''' </summary>
    Public Const SOGLIA_PRESENTE As Integer = 0
    Public Const SOGLIA_ANALISI_BATCH As Integer = 8
    Public Const SOGLIA_ASSENTE As Integer = 255
    Public Const MYTRUECOLOR As Integer = 1
    Public Const MYRED As Integer = 2
    Public Const MYGREEN As Integer = 3
    Public Const MYBLUE As Integer = 4
    Public Const AOIDATA As Integer = 0
    Public Const COLORDATA As Integer = 1
    '*****************************************
    'FINE DICHIARAZIONE DI COSTANTI PER ANALISI COLOR
    '*****************************************
    '***********************************************************************************************************************************************************
    'INIZIO DICHIARAZIONI DI COSTANTI RIFERITE ALL'AUTOCOUNT PER UNA GESTIONE CENTRALIZZATA DEL CONTEGGIO AUTOMATICO
    '***********************************************************************************************************************************************************
    Public Const EXCLUDINGAOI As Byte = 0
    ''' <summary>
    ''' Unlike the Integer constants above, this pair is typed Byte, so it can be assigned to Byte
    ''' fields without any widening or narrowing.
    ''' </summary>
    Public Const INCLUDINGAOI As Byte = 1
    '***********************************************************************************************************************************************************
    'FINE DICHIARAZIONI DI COSTANTI RIFERITE ALL'AUTOCOUNT PER UNA GESTIONE CENTRALIZZATA DEL CONTEGGIO AUTOMATICO
    '***********************************************************************************************************************************************************
    Public NomeImmagineContatoreAutomatico As String
    Public TipoAnalisiInCorso As Byte
    Public NomeFileImageData As String
    Public NomeFileImageDataPrecedente As String
    Public NomeFileImageDataWinimage As String
    Public NumeroFileTmpElaborazioneBatch() As Byte
    Public ContatoreRigheOutputBatch() As Integer
    Public ArrayMaskPixelEliminati(,) As Byte
    ''' <summary>
    ''' Each Default field has a working partner below it. Since both are Integers, resetting a
    ''' working value is one assignment from its default, and nothing in between links the two.
    ''' </summary>
    Public DefaultCutOffMinimoGrandezzaZonePeriferiche As Integer
    Public DefaultAmpiezzaAreaBianca As Integer
    Public DefaultIntensitàDetectionAreeBianche As Integer
    Public AmpiezzaAreaBianca As Integer
    Public IntensitàDetectionAreeBianche As Integer
    Public CutOffMinimoGrandezzaZonePeriferiche As Integer
    Public NumeroMassimoAOI As Integer
    Public NumeroMassimoPuntiAOI As Integer
    Public NomeFileTotaliFormAutocount As String
    Public RaggioLinfocitaRiferimento As Double
    Public AreaDefaultCellule As Single
    Public Millisecondi As Integer
    Public SogliaAttivaIniziale As Short
    Public NumeroLoopConteggioAutomatico As Integer
    Public NumeroGLLooopConteggioAutomatico As Integer
    Public ContatoreGlobaleAreaCellulePositiveAutocount(,) As Double
    ''' <summary>
    ''' Counts stored as Single are exact only up to 16,777,216. Adding 1 to that value leaves it
    ''' unchanged, so very large accumulated counts silently stop growing.
    ''' </summary>
    Public ContatoreGlobaleCellulePositiveAutocount(,) As Single
    Public AreaGlobaleMillimetriQuadratiAutocount(,) As Double
    Public ContatoreAreaAutoEsclusionePerifericaGlobal(,) As Double
    Public ContatoreAutoEsclusionePerifericaGlobal(,) As Single
    Public AreaAutoTotEsclusionePerifericaGlobal(,) As Double
    Public ArrayLimitanteGlob() As Integer
    Public DifferenzialeGlob() As Single
    Public ColorFineTuningAA As UShort
    Public ColorFineTuningBB As Short
    Public RangeSelezionePositivaRed As Integer
    Public RangeSelezionePositivaGreen As Integer
    Public RangeSelezionePositivaBlue As Integer
    ''' <summary>
    ''' The selected-colour channels are three arrays that are ReDim'd separately. An index must
    ''' stay within all three, since one channel array can be shorter than another.
    ''' </summary>
    Public RedColoreSelezionato() As Integer
    Public GreenColoreSelezionato() As Integer
    Public BlueColoreSelezionato() As Integer
    Public CorrezioneBiancoRedOld As Integer
    Public CorrezioneBiancoGreenOld As Integer
    Public CorrezioneBiancoBlueOld As Integer
    Public ColorFineTuningAAOld As UShort
    Public ColorFineTuningBBOld As Short
    Public RangeSelezionePositivaRedOld As Integer
    Public RangeSelezionePositivaGreenOld As Integer
    Public RangeSelezionePositivaBlueOld As Integer
    Public ContaSelezioniColoriOld As Integer
    ''' <summary>
    ''' Arrays are reference types. Assigning RedColoreSelezionatoOld = RedColoreSelezionato makes
    ''' both names share one array, so later edits show through both. Use Clone or Array.Copy when
    ''' the Old or New snapshot must stay independent of the working values.
    ''' </summary>
    Public RedColoreSelezionatoOld() As Integer
    Public GreenColoreSelezionatoOld() As Integer
    Public BlueColoreSelezionatoOld() As Integer
    Public CorrezioneBiancoRedNew As Integer
    Public CorrezioneBiancoGreenNew As Integer
    Public CorrezioneBiancoBlueNew As Integer
    Public ColorFineTuningAANew As UShort
    Public ColorFineTuningBBNew As Short
    Public RangeSelezionePositivaRedNew As Integer
    Public RangeSelezionePositivaGreenNew As Integer
    Public RangeSelezionePositivaBlueNew As Integer
    Public ContaSelezioniColoriNew As Integer
    Public RedColoreSelezionatoNew() As Integer
    Public GreenColoreSelezionatoNew() As Integer
    Public BlueColoreSelezionatoNew() As Integer
    Public DefaultPointSquare As Integer
    Public PointSquareGlob As Integer
    Public NumeroCasoInEsame As Short
    Public TipoSceltaModificaColori As Byte
    Public NomeFileAnalisiLimitanteGlob As String

    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************
    ' DICHIARAZIONE DELLE VARIABILI RELATIVE AL SEPARATORE DECIMALE       [Introdotta il 16 Settembre 2003]
    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************
    Public SeparatoreNumerico As Byte
    ''' <summary>
    ''' Single holds about seven significant digits, so these cut-offs can differ slightly from
    ''' their decimal text. For example, 0.1 is stored as 0.100000001, so comparing them with =
    ''' against computed values may fail where &lt; or &gt; works.
    ''' </summary>
    Public CutOffSmall1 As Single
    Public CutOffSmall2 As Single
    Public CutOffSmall3 As Single

    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************
    ' DICHIARAZIONE DELLE VARIABILI RELATIVE AI DATI STATISTICI DEL BACKGROUND      [Introdotta il 27 dicembre 2002] [RIVISTA IL 20 OTTOBRE 2003]
    '*********************************************************************************************************************************************************
    '*********************************************************************************************************************************************************
    Public ArraySortDensitàGeneraleBackgroundOFF() As Double
    ''' <summary>
    ''' Array.Sort orders an array in place, ascending. When a second array must stay aligned with
    ''' the sorted keys, pass it as the items argument, Array.Sort(keys, items), rather than sorting
    ''' the keys alone.
    ''' </summary>
    Public ArraySortDensitàGeneraleBackgroundON() As Double
    Public ArraySortDensitàTilesBackgroundOFF() As Double
    Public ArraySortDensitàTilesBackgroundON() As Double
    'DICHIARAZIONE DEGLI ARRAYS DI CAMPIONE PER GESTIONE PERCENTILI E QUARTILI
    Public ArraySingleInputMediana() As Single
    Public ArrayIntegerInputMediana() As Integer
    Public ArrayMedianaCodificata() As Byte
    Public ArrayMediaCodificata() As Byte
    Public ArrayTerziliCodificati() As Byte
    Public ArrayQuartiliCodificati() As Byte

    Public BitmapWidth As Integer
    Public BitmapHeight As Integer
    Public SogliaMaxImSoglia As Integer
    Public YLimite1 As Integer
    Public YLimite2 As Integer
    Public NumeroMassimoRegioni As Integer
    Public NumeroMassimoSegmentiDiUnaRegione As Integer
    Public GrandezzaMinimaRegione As Integer
    Public NumReg As Integer
    Public SPrimo(,) As Integer
    Public SUltimo(,) As Integer
    Public NR1 As Integer ' Numero della pseudo-regione NR1
    Public PR1 As Integer ' Riga contenente il pseudo-segmento PR1
    Public UL1 As Integer ' Primo o Ultimo Pixel del pseudo-segmento UL1
    Public NR2 As Integer ' Numero della pseudo-regione NR2
    Public PR2 As Integer ' Riga contenente il pseudo-segmento PR2
    Public UL2 As Integer ' Primo o Ultimo Pixel del pseudo-segmento UL2
    Public FlagUnificazioneFatta As Short
    Public FlagPresenzaRegioni As Boolean
    Public NumSeg() As Integer
    ''' <summary>
    ''' Row and segment positions are UShort, which covers 0 to 65535 and so fits any image up to
    ''' 65536 pixels wide. A negative value, or a subtraction below zero, throws OverflowException.
    ''' </summary>
    Public NumeroDiRiga(,) As UShort
    Public PrimoSg(,) As UShort
    Public UltimoSg(,) As UShort
    Public TipoSceltaNumero As Integer
    Public ArrayNNUC() As Short
    Public ArrayPER() As Single
    Public ArrayAPN() As Single
    Public ArrayOD() As Single
    Public ArrayGL() As Single
    Public ArrayGLNEW1() As Single
    Public ArrayGLNEW2() As Single
    Public ArrayPER2() As Single
    Public ArrayNEW1() As Single
    Public ArrayNEW2() As Single
    Public ArrayNEW3() As Single
    Public ArrayNEW4() As Single
    Public ArrayNEW5() As Single
    Public ArrayRedGlob() As Byte
    Public ArrayGreenGlob() As Byte
    Public ArrayBlueGlob() As Byte
    Public NomeFileDatiEsitoGlob As String
    Public NomeFileDatoAssociato1Nucleo As String
    Public NomeFileDatoAssociato2Nucleo As String
    Public DatoEsitoGlob() As Single
    Public DatoAssociato1Glob() As Single
    Public DatoAssociato2Glob() As Single
    Public PuntaDisplay As Integer
    Public FlagTipoSoglia As Byte
    Public AreaNucleareTRS() As Single
    Public AreaTrovataTRS() As Single
    Public PercentualeTRS() As Single
    Public AreaGLImmagineFileNUC(,) As Single
    Public PercentualeAreaGLImmagineFileNUC(,) As Single
    Public PercentualeNucleiConPresenzaRegioniFileNUC(,) As Single
    Public NumeroPixelTotali() As ULong
    Public NumeroPixelTotaliRegioni() As ULong
    Public NumeroTotaleRegioni() As Integer
    Public NumeroNucleiPositivi() As Integer
    Public NumeroPixelNucleiPositivi() As Integer
    Public TotalePercentualiPrecise() As Double
    Public NumeroRegioniPiccole1() As Integer
    Public NumeroNucleiConRegioniPiccole1() As Integer
    Public NumeroRegioniPiccole2() As Integer
    Public NumeroNucleiConRegioniPiccole2() As Integer
    Public NumeroRegioniPiccole3() As Integer
    Public NumeroNucleiConRegioniPiccole3() As Integer
    ''' <summary>
    ''' The eight ArrayCromatina arrays are separate fields rather than a single two-dimensional
    ''' array. A loop over them cannot index by number and has to name each array explicitly.
    ''' </summary>
    Public ArrayCromatina_1() As Single
    Public ArrayCromatina_2() As Single
    Public ArrayCromatina_3() As Single
    Public ArrayCromatina_4() As Single
    Public ArrayCromatina_5() As Single
    Public ArrayCromatina_6() As Single
    Public ArrayCromatina_7() As Single
    Public ArrayCromatina_8() As Single
    Public ColoreSfondoNucleo As Byte
    Public SogliaRange1 As Integer
    Public SogliaRange2 As Integer
    Public SogliaRange3 As Integer
    Public SogliaRange4 As Integer
    ''' <summary>
    ''' The two analysis flags are independent Booleans. Nothing here stops both from being True or
    ''' both from being False at once.
    ''' </summary>
    Public FlagAnalisiIsocolor As Boolean
    Public FlagAnalisiAnisocolor As Boolean
    Public ValoreCutOffAnalisiLimitataAlleAreeMaggiori As Single
    Public ArrayFileInputFormChanger() As String
    Public ArrayFileOutputFormChanger() As String
    Public TipoFormSceltaAnalisiGL As Byte
    Public IndicePosizioneRealeNucleoNelFileNUC() As Integer
    Public StimaGLNucleiCounter() As Single
    Public SogliaNuc() As Integer
    Public AltezzaImmagineCounterNuc As Integer
    Public LarghezzaImmagineCounterNuc As Integer
    Public NomeFileNucTmp As String
    Public NomeFileRisultatiAnalisiNuc As String
    Public NumeroTotaleNucleiFileNuc As Integer
    Public LarghezzaMassimaImmagineCounter As Integer
    Public TipoElaborazioneFileNuc As Byte
    Public FlagFormSceltaAnalisiRipetitivaGL As Byte
    '*********************************************************************************************************************************************************
    'VARIABILI RIFERITE AL GL RIPETITIVO
    '*********************************************************************************************************************************************************
    Public CutoffRedInferiore As Byte
    ''' <summary>
    ''' Each bound is a Byte, so it lies within 0..255, the full span of an 8-bit channel. A pair of
    ''' 0 and 255 therefore covers every possible value of that channel.
    ''' </summary>
    Public CutOffRedSuperiore As Byte
    Public CutoffGreenInferiore As Byte
    Public CutOffGreenSuperiore As Byte
    Public CutoffBlueInferiore As Byte
    Public CutOffBlueSuperiore As Byte
    '*********************************************************************************************************************************************************

    Public Kernel(,) As Single
    Public RaggioKernel As Integer

    '*********************************************************************************************************************************************************
    ' VARIABILI RIFERITE AL TRUE RESIZE [Introdotta il 4 Marzo 2018]
    '*********************************************************************************************************************************************************
    Public MemoriaPercentageResize As Double
    Public LarghezzaBordoImmaginiFileNuc As Short
    ''' <summary>
    ''' Original and resized sizes are kept as separate Integer fields. Changing the image requires
    ''' updating both, because neither is derived from the other here.
    ''' </summary>
    Public LarghezzaImmagineOriginale As Integer
    Public AltezzaImmagineOriginale As Integer
    Public LarghezzaImmagineRidimensionata As Integer
    Public PosizioneXImmagineFormDel As Integer
    Public PosizioneYImmagineFormDel As Integer
    Public PosizioneXImmagineFormAutoCount As Integer
    Public PosizioneYImmagineFormAutoCount As Integer

    '*********************************************************************************************************************************************************

    Public ContatoreCerchi() As Integer
    Public ArrayRaggioCerchio(,) As Integer
    Public CoordinataXCerchio(,) As Integer
    Public CoordinataYCerchio(,) As Integer
    Public HeaderFileMorfo As String
    Public HeaderFileOut As String
    Public HeaderFileOutInOutput As String
    Public ValorePixelRedSfondoDef As Integer
    Public ValorePixelGreenSfondoDef As Integer
    Public ValorePixelBlueSfondoDef As Integer
    Public ValorePixelRedSfondoTmp As Integer
    Public ValorePixelGreenSfondoTmp As Integer
    Public ValorePixelBlueSfondoTmp As Integer
    Public NumeroFileNuc As Integer
    Public NumeroFileSoglieNuc As Integer
    Public NumeroFileNucCerchi As Integer
    Public NomeFileSoglieNuc As String
    Public ValorePixelSfondo As Integer
    Public ValorePixelBordo As Integer
    Public PixelMinAssoluto As Integer
    Public PixelMaxAssoluto As Integer
    Public LarghezzaFormDel As Short
    Public AltezzaFormDel As Short
    Public LarghezzaImmagineFormAutoCount As Short
    Public AltezzaImmagineFormAutoCount As Short
    ''' <summary>
    ''' Bitmap resolutions are Single, but these fields are Short. Under Option Strict Off, storing
    ''' 96.5 rounds with banker's rounding to 96, while 97.5 rounds to 98.
    ''' </summary>
    Public HorizontalDPIResolutionFormAutocount As Short
    Public VerticalDPIResolutionFormAutocount As Short
    Public LarghezzaImmagineFormDiameter As Short
    Public AltezzaImmagineFormDiameter As Short
    Public PrimaX As Short
    Public PrimaY As Short
    Public UltimaX As Short
    Public UltimaY As Short
    Public DifferenzaX As Short
    Public DifferenzaY As Short
    Public DifferenzaXMemoria As Short
    Public DifferenzaYMemoria As Short
    Public PathIniziale As String
    ''' <summary>
    ''' A Bitmap created from a file name keeps that file locked until the Bitmap is disposed.
    ''' Deleting or overwriting the source file fails while either field still holds such an object.
    ''' </summary>
    Public OriginalBitmap As Bitmap
    Public DisplayBitmap As Bitmap
    Public ret As Integer
    Public ExtGeneraleFilesImmagini As String
    Public NomeCompletoCaso As String
    Public NomeFileNUC As String
    Public NomeFileNucCerchi As String
    Public NomeFileCAL As String
    Public NomeFileOUT As String
    Public NomeFileMORFO As String

    ''' <summary>
    ''' Each Sort array is sorted independently of the others. To keep IndiceNucleoSort aligned with
    ''' a sorted key array, sort with Array.Sort(keys, IndiceNucleoSort) so the two move together.
    ''' </summary>
    Public AreaNucleoSort() As Single
    Public PerimetroSort() As Single
    Public MinMaxSort() As Single
    Public MaxMaxSort() As Single
    Public AspectRatioSort() As Single
    Public RoundnessSort() As Single
    Public GLMinimoSort() As Single
    Public GLMassimoSort() As Single
    Public GLMedioSort() As Single
    Public LRedMedioSort() As Single
    Public LGreenMedioSort() As Single
    Public LBlueMedioSort() As Single
    Public ODIntegrataGLSort() As Single
    Public ODIntegrataRedSort() As Single
    Public ODIntegrataGreenSort() As Single
    Public ODIntegrataBlueSort() As Single
    Public PiccoGlSort() As Byte
    Public PiccoRedSort() As Byte
    Public PiccoGreenSort() As Byte
    Public PiccoBlueSort() As Byte
    Public DensitaOtticaMediaGLSort() As Single
    Public DensitaOtticaMediaRedSort() As Single
    Public DensitaOtticaMediaGreenSort() As Single
    Public DensitaOtticaMediaBlueSort() As Single
    Public SDODGLSort() As Single
    Public SDODRedSort() As Single
    Public SDODGreenSort() As Single
    Public SDODBlueSort() As Single
    Public IndiceNucleoSort() As Integer
    Public FileOutputMorfometria As String
    Public AreaNucleo(,) As Single
    Public Perimetro(,) As Single
    Public DiametroMinimo(,) As Single
    Public DiametroMassimo(,) As Single
    Public AspectRatio(,) As Single
    Public Roundness(,) As Single
    Public GLMinimo(,) As Single
    Public GLMassimo(,) As Single
    Public GLMedio(,) As Single
    Public LRedMedio(,) As Single
    Public LGreenMedio(,) As Single
    Public LBlueMedio(,) As Single
    Public ODIntegrataGL(,) As Single
    Public ODIntegrataRed(,) As Single
    Public ODIntegrataGreen(,) As Single
    Public ODIntegrataBlue(,) As Single
    Public PiccoGL(,) As Byte
    Public PiccoRed(,) As Byte
    Public PiccoGreen(,) As Byte
    Public PiccoBlue(,) As Byte
    Public DensitaOtticaMediaGL(,) As Single
    Public DensitaOtticaMediaRed(,) As Single
    Public DensitaOtticaMediaGreen(,) As Single
    Public DensitaOtticaMediaBlue(,) As Single
    Public SDODGL(,) As Single
    Public SDODRed(,) As Single
    Public SDODGreen(,) As Single
    Public SDODBlue(,) As Single
    ''' <summary>
    ''' Boolean array elements start as False after ReDim, and a ReDim without Preserve resets every
    ''' element to False again.
    ''' </summary>
    Public FlagEsclusioneNucleo(,) As Boolean
    Public TitoloEstesoProgramma As String
    Public TitoloSinteticoProgramma As String
    Public TextIngrandimento As String
    Public IngrandimentoFileAcquisiti As String
    Public MemoryBarraAlta() As Color
    Public MemoryBarraBassa() As Color
    Public MemoryBarraSinistra() As Color
    Public MemoryBarraDestra() As Color
    Public InitialX As Single
    Public InitialY As Single
    Public NumeroMassimoRighe As Short
    Public NumeroMassimoColonne As Short
    ''' <summary>
    ''' The original size fields are Short, while AltezzaImmagine and LarghezzaImmagine are Integer.
    ''' Copying a larger Integer dimension into a Short field throws above 32767.
    ''' </summary>
    Public OriginalHeightImmagine As Short
    Public OriginalWidthImmagine As Short
    Public AltezzaImmagine As Integer
    Public LarghezzaImmagine As Integer
    Public MatriceElaborazione(,) As Short
    Public MatriceElaborazioneQ11(,) As Short
    Public MatriceElaborazioneQ12(,) As Short
    Public MatriceElaborazioneQ21(,) As Short
    Public MatriceElaborazioneQ22(,) As Short
    ''' <summary>
    ''' Calling Clone on a Byte or Boolean matrix gives a fully independent copy, because the
    ''' elements are values. Plain assignment between two of these matrices shares one array
    ''' instead.
    ''' </summary>
    Public MatriceOriginale(,) As Byte
    Public MatriceMask(,) As Boolean
    Public MatriceOriginaleRed(,) As Byte
    Public MatriceOriginaleGreen(,) As Byte
    Public MatriceOriginaleBlue(,) As Byte
    Public MemoriaMatriceOriginaleRed(,) As Byte
    Public MemoriaMatriceOriginaleGreen(,) As Byte
    Public MemoriaMatriceOriginaleBlue(,) As Byte
    Public MatriceOriginaleRedTestImage(,) As Byte
    Public MatriceOriginaleGreenTestImage(,) As Byte
    Public MatriceOriginaleBlueTestImage(,) As Byte
    Public FlagPresenzaDatiBilanciamentoBianco As Boolean
    Public TipoFormIngrandimento As Byte
    Public ReturnFormIngrandimento As Byte
    Public MaxX() As Short
    Public MaxY() As Short
    Public MinX() As Short
    Public MinY() As Short
    Public LineaTracciata As Double
    ''' <summary>
    ''' The output bitmaps follow the same ownership rule as the other Bitmap fields: dispose the
    ''' old object before replacing it, and never dispose one that another field still uses.
    ''' </summary>
    Public MyBitmapInput As Bitmap
    Public MyBitmapOutput As Bitmap
    Public MyBitmapOutputClear As Bitmap
    Public MyBitmapOutputQ11 As Bitmap
    Public MyBitmapOutputQ12 As Bitmap
    Public MyBitmapOutputQ21 As Bitmap
    Public MyBitmapOutputQ22 As Bitmap
    Public ColoreBarraAttiva As Integer
    Public WidthBar As Integer
    Public HeightBar As Integer
    Public MainFormWidth As Integer
    Public MainFormHeight As Integer
    Public Point1X As Integer
    Public Point1Y As Integer
    Public Point2X As Integer
    Public Point2Y As Integer
    Public RealWidthImmagine As Integer
    Public RealHeightImmagine As Integer
    Public TitoloImmagine As String
    Public PosBarraAlta As Integer
    Public PosBarraBassa As Integer
    Public PosBarraDestra As Integer
    Public PosBarraSinistra As Integer
    Public MemoriaPixelX As Double
    Public MemoriaPixelY As Double
    Public ContaPiu As Integer
    Public ContaMeno As Integer

    Public FileBmpTmpAttivo As String
    Public F66 As Integer
    Public F77 As Integer
    Public ipRect_Renamed As RECT

    Public dInfo As IPDOCINFO

    Public Points() As POINTAPI

    ''' <summary>
    ''' In VB.NET, an As clause applies to every name before it in the same declaration list. All
    ''' seven of these fields are therefore Short, not just the last one.
    ''' </summary>
    Public AltezzaTickPassTime, BordoPassTime, _
    FineXPassTime, NumeroDivisioniPassTime, PassoPassTime, SegnaPassoPassTime, ContaSecondi As Short

    ''' <summary>
    ''' Both names in this declaration are Single, because the As clause covers the whole list.
    ''' </summary>
    Public MyCurrentX, MyCurrentY As Single

    ''' <summary>
    ''' The four names in this list, and the pairs on the two following lines, all take the type
    ''' named at the end of their line.
    ''' </summary>
    Public X3, Y3, NuovoIndice, VecchioIndice As Integer
    Public Numa1, Numb2 As Long
    Public Numc3, Numd4 As Long
    ''' <summary>
    ''' Dividing two Long values with / computes a Double: 7 / 2 is 3.5 and 7 / 0 is Infinity. The \
    ''' operator gives 7 \ 2 = 3 but throws DivideByZeroException on a zero divisor.
    ''' </summary>
    Public Num As Long
    Public Den As Long
    Public Aswc As Double
    Public Abde As Double
    Public Baec As Double
    Public Aec As Double
    Public Rap As Double
    Public Par As Double
    Public NuoviPunti, Kl1 As Integer
    Public NuovaAggiunta(,) As Integer
    Public YY As Integer
    Public VecchiaAggiunta As Integer
    Public Dfg As Integer
    Public Vrs As Integer
    Public V1A As Integer
    Public V2B As Integer
    Public V3C As Integer
    ''' <summary>
    ''' These coordinate tables are two-dimensional Integer arrays. Growing them with ReDim Preserve
    ''' is limited to the last dimension.
    ''' </summary>
    Public CoordinataAggiunta(,) As Integer
    Public NuoveCoordinate(,) As Integer
    Public Li As Integer
    Public InizioNuovoAsseA As Integer
    Public FineNuovoAsseA As Integer
    Public InizioNuovoAsseB As Integer
    Public FineNuovoAsseB As Integer
    Public PuntiDaAggiungere As Integer
    Public Segno As Integer
    Public Ferma As Integer
    Public Mn As Integer
    Public Nq As Integer
    Public AInizio As Integer
    Public AFine As Integer
    Public BInizio As Integer
    Public BFine As Integer
    Public Ck As Integer
    Public KX As Integer
    Public X2 As Integer
    Public Y2 As Integer
    Public DX As Integer
    Public DY As Integer
    Public KY As Integer

    Public Nucleo As Integer
    Public Q As Integer
    Public VMin1 As Integer
    Public VMin2 As Integer
    Public Nuc() As Integer
    Public NumeroImmaginiOutput As Integer
    Public AltezzaImmagineComposizioneNuclei As Integer
    Public LarghezzaImmagineComposizioneNuclei As Integer
    ''' <summary>
    ''' Each strip channel is a separate Byte matrix. The colour and BW variants must be ReDim'd to
    ''' the same bounds if a pixel is addressed in both.
    ''' </summary>
    Public MatriceStrisciaRed(,) As Byte
    Public MatriceStrisciaGreen(,) As Byte
    Public MatriceStrisciaBlue(,) As Byte
    Public MatriceStrisciaRedBW(,) As Byte
    Public MatriceStrisciaGreenBW(,) As Byte
    Public MatriceStrisciaBlueBW(,) As Byte
    Public MatriceStrisciaIsocolor(,) As Byte
    Public PuntatoreNucleo As Integer

    Public NumeroImmagine As Integer
    Public PixelBordo() As Short
    Public IstoBordo(,) As Integer
    Public IstoBordoGenerale() As Integer
    Public Xs() As Short
    Public Ys() As Short
    Public XS2() As Short
    Public YS2() As Short
    Public Black() As Short
    Public Riferences() As Short
    Public Classificazione() As Short
    Public PosizioneNucleoNelFileNuc() As Short
    Public InizioStriscia() As Short
    Public FineStriscia() As Short
    Public PrimaStrisciaImmagine() As Short
    Public UltimaStrisciaImmagine() As Short
    Public AltezzaStriscia() As Short
    Public NumeroTrovato() As Single
    Public Intermedio As Single
    Public NumeroFile As Integer
    Public NumeriNellaRiga As Integer
    Public Ar As String
    Public Carattere As String
    Public X1 As Integer
    Public Y1 As Integer
    Public NumeroPuntiNucleo As Integer
    Public CarIdentificatore As Integer
    Public Rd As Single
    Public Std As Single
    Public StMin As Double
    Public StMax As Double
    Public NumeroVideateElaborazione As Integer
    ''' <summary>
    ''' Single division by zero gives Infinity rather than an exception. Assigning that Infinity to
    ''' an Integer such as Avanzamento then throws OverflowException.
    ''' </summary>
    Public Divisore As Single
    Public Dividendo As Single
    Public Avanzamento As Integer
    Public Tit As String
    Public N As Integer
    Public At As String
    Public NumeroRiga As Integer
    Public Segnale As Integer
    Public Pn As Integer
    Public NumeroNuclei As Integer
    Public NumeroRighe As Integer
    Public SX As Integer
    Public SY As Integer
    Public Riga As Integer
    Public P As Integer
    Public SecondoByte As Integer
    Public ContaRighe As Integer
    Public IndiceNucleo As Integer
    Public Bt As String
    Public Dt As String
    Public PrimoByte As Integer
    Public Xxl As Integer
    Public Yyl As Integer
    Public Area As Single
    Public NuovoValoreBackground As Integer
    Public Varianza As Single
    Public DevStandard As Single
    Public Media As Single
    Public CutOffMinimoGL As Integer
    Public Max As Integer
    Public Moda As Integer
    ''' <summary>
    ''' Somma and SommaQ are Integer. If SommaQ accumulates squares of 0–255 values, each term can
    ''' reach 65025, so more than 33,025 such terms exceed Integer.MaxValue and throw.
    ''' </summary>
    Public Somma As Integer
    Public SommaQ As Integer
    Public Kl As Integer
    Public Hl As Integer
    Public L As Integer
    Public J As Integer
    Public Ct As Integer
    Public Z As Integer
    Public FineRiga As Integer
    Public Passo As Integer
    Public Lo1 As Integer
    Public PixelPrecedente As Integer
    Public Cnt1 As Integer
    Public Cnt2 As Integer
    Public Dimensione1 As Integer
    Public Dimensione2 As Integer
    Public I As Integer
    Public TotalePassTime As Integer
    Public K As Integer
    Public MatriceGray(,) As Short

    Public Dato(,) As Single
    ''' <summary>
    ''' The three image-type constants are Short values 1 to 3, which cannot clash with the 0-based
    ''' Integer constant groups only if the two are never mixed in one comparison.
    ''' </summary>
    Public Const Immagine_Background As Short = 1
    Public Const Immagine_Nucleare As Short = 2
    Public Const Immagine_OutputNUC As Short = 3
    Public FlagCancellazioneNucleo(,) As Boolean
    Public FileCalibrazione As String
    Public FileDat1 As String
    Public FileDat2 As String
    Public FileDat3 As String
    Public FileDatTRS As String
    Public FileDatXLS As String
    Public PathImmaginiePrefissoCaso As String
    Public PathNucleiePrefissoCaso As String
    Public IdentificativoProgramma As String
    Public NomeFile() As String
    Public NomeFileElaborato() As String
    Public NomeFileSequenzaDiElaborazione(,) As String
    '*********************************************************************************************************************************************************
    ' VARIABILI RIFERITE AL TRUE RESIZE [Introdotta il 4 Marzo 2018]
    '*********************************************************************************************************************************************************
    Public ArrayPercentualeDownsize(,) As Single
    '*********************************************************************************************************************************************************

    Public NomeFileImageDataContatoreAutomatico(,) As String
    ''' <summary>
    ''' Each folder appears twice, as a Path field and a matching NamePath field. Updating one does
    ''' not update the other.
    ''' </summary>
    Public NomeFileElaborazione As String
    Public NomeFileSelezionato() As String
    Public NumeroNucleiCasoSelezionato() As Integer
    Public NomeUltimoFile As String
    Public PathFilesNuclei As String
    Public PathFilesRisultati As String
    Public PathFilesImmagini As String
    Public PathImmaginiInAcquisizione As String
    Public PathGeneraleArchivi As String
    Public PathFilesTmp As String
    Public PathRicomposizioneProfili As String
    Public PathImmaginiAcquisite As String
    Public NamePathFilesNuclei As String
    Public NamePathFilesRisultati As String
    Public NamePathFilesImmagini As String
    Public NamePathImmaginiInAcquisizione As String
    Public NamePathGeneraleArchivi As String
    Public NamePathFilesTmp As String
    Public NamePathRicomposizioneProfili As String
    Public NamePathImmaginiAcquisite As String
    Public PrefissoFileTemporaneo As String
    Public SequenzaOperazioni As String
    Public TestoFormAcq As String
    Public TitoloCaso As String
    Public AltezzaDimImmagine As Short
    Public LarghezzaDimImmagine As Short
    Public AmpiezzaDimImmagine As Short
    Public ArrayXOggetto(,) As Short
    Public ArrayYOggetto(,) As Short
    Public ArrayXNucleoInMemoria() As Short
    Public ArrayYNucleoInMemoria() As Short
    Public AutoCutOffBiancoBackground As Short
    ''' <summary>
    ''' Brightness, contrast and gamma here are Short, whereas the transform fields at the top of
    ''' the module are Byte. Moving a value such as -10 or 300 from here into one of those fields
    ''' throws OverflowException.
    ''' </summary>
    Public BrightnessBlue As Short
    Public BrightnessGreen As Short
    Public BrightnessLut As Short
    Public BrightnessRed As Short
    Public Cima As Short
    Public ClasseImmagineOriginale As Short
    Public ContaFileSelezionati As Integer
    Public ContatoreGeneralePassaggiBatch As Integer
    Public ContaVideateMisurate As Short
    Public ContrastBlue As Short
    Public ContrastGreen As Short
    Public ContrastLut As Short
    Public ContrastRed As Short
    Public CutOffFissoBiancoBackground As Short
    Public Destra As Short
    Public DestraDoc As Short
    ''' <summary>
    ''' FlagAbort is a Short. Under Option Strict Off, If FlagAbort Then is True for any nonzero
    ''' value, such as 1 or -1, and False only for 0.
    ''' </summary>
    Public FlagAbort As Short
    Public FlagPreelaborazioneBCG As Short
    Public FondoDoc As Short
    Public Fondo As Short
    Public GammaBlue As Short
    Public GammaGreen As Short
    Public GammaLut As Short
    Public GammaRed As Short
    Public ImmagineSelezionata As Short
    Public NumeroCampiCaso As Short
    Public NumeroMassimoNuclei As Short
    Public NumeroNucleiGrandi As Short
    Public NumeroOggetti As Short
    Public NumeroGlobaleNuclei() As Integer
    ''' <summary>
    ''' These point counts are UInteger and cannot be negative. Decrementing one that is already 0
    ''' throws OverflowException.
    ''' </summary>
    Public NumeroPuntiOggetto() As UInteger
    Public PrimoX As Short
    Public PrimoY As Short
    Public XPrecedente As Short
    Public YPrecedente As Short
    Public NumeroRisultatiAnalitici() As Short
    Public NumMaxGruppi As Short
    Public NumMaxNumeriNellaRiga As Short
    Public NumeroTotaleFile As Integer
    Public Sinistra As Short
    Public Spost As Short
    Public TipoImmagine As Short
    Public TipoSelezioneFormProc As Short
    Public TipoSelezioneFormSel As Short
    Public ValoreRecuperatoGL As Short
    Public ValoreRecuperatoWhite As Short
    ' DICHIARAZIONI DI MODULO VARIABILI SONO DECLARAZIONE A IMPATTO GLOBALE 

    Public AltezzaImmaginePrincipale As Integer
    Public FlagColorMask As Byte
    Public FlagFitToScreen As Byte
    Public FlagReferenceLymphocyteAreaSelection As Byte
    ''' <summary>
    ''' These form colours are Integers, so the encoding rule noted for ColorAttivo applies. Values
    ''' written through ToArgb and read through ColorTranslator.FromOle, or the reverse, swap the
    ''' channels or drop the alpha.
    ''' </summary>
    Public BackFormLight1 As Integer
    Public BackFormDark1 As Integer
    Public ForeColorLight1 As Integer
    Public ForeColorDark1 As Integer
    Public BackFormLight2 As Integer
    Public BackFormDark2 As Integer
    Public ForeColorLight2 As Integer
    Public ForeColorDark2 As Integer
    Public ColoreComuneSfondoForms As Integer
    Public ColoreSfondoComandi As Integer
    Public ColoreCaratteriComandi As Integer
    Public ColoreSfondoLabels As Integer
    Public ColoreCaratteriLabels As Integer
    Public IdImmagineCaricata As Long
    Public LarghezzaImmaginePrincipale As Integer
    Public NumeroUltimaImmagineCreata As Integer

    Public ValoreBlu() As Integer
    Public ValoreRosso() As Integer
    Public ValoreVerde() As Integer

    Public AreaCitoplasmaticaTotale() As Single
    Public AreaMediaNucleiGrandi As Single
    Public AreaNucleareTotaleCorretta() As Single
    Public AreaNucleareTotaleGrezza() As Single
    Public AreaNucleareVideo(,) As Single
    Public MisuraMedia(,) As Single
    Public ODBlack As Single
    Public ODReference As Single
    ''' <summary>
    ''' A three-dimensional ReDim multiplies its inclusive extents: ReDim R(2, 9, 4) holds 3 × 10 ×
    ''' 5 = 150 elements. ReDim Preserve can extend only the last of the three.
    ''' </summary>
    Public RisultatoAnalitico(,,) As Single
    Public RisultatoSomma(,,) As Single
    Public Sd(,) As Single
    Public SdNucleiGrandi As Single
    Public SommaMedia1() As Single
    Public SommaMedia2() As Single
    Public TotaleOggettiCaso As Single
    Public ValoreMinimo(,) As Single
    Public ValoreMassimo(,) As Single
    Public PixelX As Double
    Public PixelY As Double

    Public ArrayTitoloCasi() As String
    Public TitoloAnalisiRipetitiva() As String
    Public NumeroNucleiImmagine() As Short
    Public GLMinimoImmagine() As Byte
    Public GLMassimoImmagine() As Byte
    Public GLMedioImmagine() As Single
    Public RedMedioImmagine() As Single
    Public GreenMedioImmagine() As Single
    Public BlueMedioImmagine() As Single
    Public AreaNucleareTotaleImmaginiFileNUC() As Single
    Public AreaGLImmagine() As Single
    Public PercentualeAreaGLImmagine() As Single
    Public PercentualeNucleiConPresenzaRegioni() As Single
    Public AreaMediaGLImmagine() As Single
    Public PiccoGLImmagine() As Byte
    Public PiccoRedImmagine() As Byte
    Public PiccoGreenImmagine() As Byte
    Public PiccoBlueImmagine() As Byte
    Public ArrayRCorrelazione() As Single
    Public ArrayRSignificativita() As String
    Public VarianzaPAR() As Single
    Public DeviazioneStandardPAR() As Single
    ''' <summary>
    ''' ULong accumulators hold up to about 1.8 × 10^19 and cannot go negative. Mixing them with
    ''' Single in an expression converts them to Single, which loses exactness above 16,777,216.
    ''' </summary>
    Public PiccoLGlLoc(,) As ULong
    Public PiccoLRedLoc(,) As ULong
    Public PiccoLGreenLoc(,) As ULong
    Public PiccoLBlueLoc(,) As ULong
    Public AreaRange1() As Single
    Public AreaRange2() As Single
    Public AreaRange3() As Single
    Public AreaRange4() As Single
    Public AreaRange5() As Single
    Public NumeroFileElaborazioneGL As Integer
    Public TipoEsportazioneaExcel As Byte
    ''' <summary>
    ''' These twenty temporary names are separate fields, not an array. Choosing one by number needs
    ''' explicit branching, and each field stays Nothing until assigned.
    ''' </summary>
    Public FileBmpTmp01 As String
    Public FileBmpTmp02 As String
    Public FileBmpTmp03 As String
    Public FileBmpTmp04 As String
    Public FileBmpTmp05 As String
    Public FileBmpTmp06 As String
    Public FileBmpTmp07 As String
    Public FileBmpTmp08 As String
    Public FileBmpTmp09 As String
    Public FileBmpTmp10 As String
    Public FileBmpTmp11 As String
    Public FileBmpTmp12 As String
    Public FileBmpTmp13 As String
    Public FileBmpTmp14 As String
    Public FileBmpTmp15 As String
    Public FileBmpTmp16 As String
    Public FileBmpTmp17 As String
    Public FileBmpTmp18 As String
    Public FileBmpTmp19 As String
    Public FileBmpTmp20 As String

    ' DICHIARAZIONE DI VARIABILI PER MOVIMENTAZIONE IN PROPAGAZIONE 30 APRILE 2001
    ' AGGIUNTA DI QUESTE VARIABILI IL 12 MARZO 2001
    '13 GIUGNO 2000

    Public AltezzaColonna As Short
    Public CampoScelto As Short
    Public ContaPuntiMemo As Short
    Public ContaPuntiScelti As Short
    Public ContatoreImmaginiAcquisite As Short
    Public NumeroPaginaAttivaGlob As Integer
    Public NumeroPaginaAttiva As Short
    Public DistanzaChiusuraCerchio As Short
    Public DistanzaMinimaFraPunti As Short
    Public LarghezzaRiga As Short
    ''' <summary>
    ''' The threshold matrix is Short while its per-channel companions are Byte. Values outside
    ''' 0..255 can be held in the first but throw when copied into the others.
    ''' </summary>
    Public MatriceImSoglia(,) As Short
    Public MatriceImSogliaRed(,) As Byte
    Public MatriceImSogliaGreen(,) As Byte
    Public MatriceImSogliaBlue(,) As Byte
    ''' <summary>
    ''' MaxPuntiProfilo and MaxPuntiProfiloAccumulo are UInteger. Comparing either with an Integer
    ''' counter widens both to Long, so the comparison is exact, but subtracting past zero throws.
    ''' </summary>
    Public MaxPuntiProfilo As UInteger
    Public MaxPuntiProfiloAccumulo As UInteger
    Public MemoCoordinate(,) As Short
    Public MemoriaCicliSmoothProfilo As Short
    Public MemoriaSogliaNucleare As Short
    Public MemoriaSogliaWhite As Short
    Public Nucles As Short
    Public NumeroIntervalli As Short
    Public NumMaxSegmentiRiga As Short
    Public NumPixAllargamentoFinestra As Short
    Public NumPixNuovaFinestra As Short
    Public NumTotSegRig() As Short
    Public OldNucles As Short
    Public Punto As Short
    Public PuntoSceltoXOggetto() As Short
    Public PuntoSceltoYOggetto() As Short
    Public SmoothProfilo As Short
    Public Soglia() As Short
    Public SogliaAttiva As Short
    Public TipoElaborazioneBCG As Short
    Public UltimaVideataElaborata As Short
    Public ValoreMinimoGLNucleo As Short
    Public ValoreMassimoGLNucleo As Short
    ''' <summary>
    ''' A Color field that is never assigned stays Color.Empty, whose alpha is 0. Drawing with it
    ''' produces fully transparent output, so the mark is invisible rather than black.
    ''' </summary>
    Public ColoreProfiloNucleare As Color
    Public ColoreTracciaContinua As Color
    Public ColoreAltriProfili As Color
    Public ColoreCancellazione As Color
    Public ColoreVisualizzazioneSingoloNucleo As Color
    Public ColoreTracciaManuale1 As Color
    Public ColoreTracciaManuale2 As Color
    Public ColoreTracciaManuale3 As Color
    Public ColoreTracciaManuale4 As Color
    Public ColoreSogliaElaborazioneNuc As Color
    Public ColorePrimoPunto As Color
    Public ColoreTracciaAutomatica As Color
    Public ColoreMarkersCut As Color
    Public ColoreMarkersFill As Color
    Public ColoreMarkerAreaNucleo As Color
    Public ColoreAOI As Color
    Public ColoreBordoAOINormali As Color
    Public ColoreNumeroAOINormali As Color
    Public ColoreBordoAOIAzzeranti As Color
    Public ColoreNumeroAOIAzzeranti As Color
    Public ColoreBordoRettangoli As Color
    Public ColoreAreeSbiancate1 As Color
    Public ColoreAreeSbiancate2 As Color
    Public ColoreAOIAzzerate1 As Color
    Public ColoreAOIAzzerate2 As Color
    Public ColoreBianco As Color
    Public ColoreNero As Color
    Public MyColoreGialloChiaro As Color
    Public ColoreAreeMyMASK As Color
    Public ColoreAreeMyInvertedMASK As Color
    Public ColoreAreeTrueColor As Color
    Public ColoreAreeRosso As Color
    Public ColoreAreeVerde As Color
    Public ColoreAreeBlu As Color
    Public ColoreVerdeSemaforo As Color
    Public ColoreRossoSemaforo As Color
    Public ColoreGialloSemaforo As Color
    Public ColoreLinfocitiTrovatiAutomaticamente As Color
    Public ColoreLinfocitiSogliatiAutomaticamente As Color
    Public ColoreGrigioChiaro As Color
    ''' <summary>
    ''' Pen widths and point diameters are Single. A GDI+ Pen of width 0 still draws a line one
    ''' pixel wide, so a zero width does not hide a stroke.
    ''' </summary>
    Public DiametroPuntoPiccolo As Single
    Public DiametroPuntoErase As Single
    Public DiametroPuntoFisso As Single
    Public DiametroPuntoTracciaAutomatica As Single
    Public RangeCancellazione As Short
    Public SpessoreLineaAltriProfili As Single
    Public DiametroPuntoCancellazione As Single
    Public SpessoreLineaProfili As Single
    Public SpessoreLineaSoglia As Single
    Public SpessoreTracciaContinua As Single
    Public SpessoreTracciaManuale As Single
    ''' <summary>
    ''' The matrix sizes are kept in separate Integers. MatriceImSoglia.GetUpperBound(0) gives the
    ''' real bound, and these two fields can fall out of step if a ReDim is not followed by updating
    ''' them.
    ''' </summary>
    Public DimXMatriceImSoglia As Integer
    Public DimYMatriceImSoglia As Integer
    Public NumeroPixelIstogrammaHSL As Integer
    Public AltezzaIstogrammaGlobal As Integer
    Public LarghezzaIstogrammaGlobal As Integer
    Public TopIstogrammaGlobal As Integer
    Public LeftIstogrammaGlobal As Integer
    Public FlagTipoMyHistogram As Integer
    Public NumeroPuntiOggettoIstogramma As Integer
    Public InizioAsseXIstogramma As Integer
    Public FineAsseXIstogramma As Integer
    Public ContaValoriIstogramma As Integer
    Public ArrayContaGlobParametroBase() As Integer
    ''' <summary>
    ''' For one slot per 8-bit level, a histogram needs ReDim Arr(255), which gives 256 elements
    ''' indexed 0 to 255. ReDim Arr(256) would add a 257th slot that no Byte value can reach.
    ''' </summary>
    Public ArrayValoriIstogrammaGL() As Integer
    Public ArrayValoriIstogrammaRed() As Integer
    Public ArrayValoriIstogrammaGreen() As Integer
    Public ArrayValoriIstogrammaBlue() As Integer
    Public ValoreElaborato() As Integer

    Public LabAreeTroppoGrandi As String
    Public LabDatiIncompleti As String
    Public LabFileCRPIncompleto As String
    Public LabImmagineTroppoGrande As String
    Public LabMancanzaFileCRP As String
    Public LabMancanzaTaratura As String
    Public LabNumMaxRegioniA As String
    Public LabNumMaxRegioniB As String
    Public LabPrimoNucles As String
    Public LabRange As String
    Public LabUltimoNucles As String
    Public LabVerificaAreaNor As String
    Public LabVerificaContorno As String
    Public LabVerificaContornoeAreaNor As String
    ''' <summary>
    ''' The three pixel-channel arrays are separate Byte arrays. Values written into them must
    ''' already lie within 0..255, or the assignment throws.
    ''' </summary>
    Public PixRedGlob() As Byte
    Public PixGreenGlob() As Byte
    Public PixBlueGlob() As Byte


    ''' <summary>
    ''' These last bounds are plain Integers, like the other colour ranges. Nothing keeps a Min
    ''' below its Max, or any bound within a channel's range, so callers must check that themselves.
    ''' </summary>
    Public HueMinRange As Integer
    Public HueMaxRange As Integer
    Public SatMinRange As Integer
    Public SatMaxRange As Integer
    Public LitMinRange As Integer
    Public LitMaxRange As Integer
    Public SatLitMaxRange As Integer
    Public RGBMaxRange As Integer

End Module
