Option Compare Text

''' <summary>
''' Groups the installation-key and activation-key routines with their helpers. All shared state
''' lives in Automorf1: the machine characters, the two keys, the helper objects HF and BF, and the
''' registration flags. These routines read and write those members instead of passing state to each
''' other. Option Compare Text makes every string equality test in this module case-insensitive.
''' </summary>
Module ModKey
    ''' <summary>
    ''' Builds a 12-character installation key from a letter for the low hex digit of a random
    ''' character, one checksum-and-sign digit, nine decimal digits and a letter for the high hex
    ''' digit. The nine digits are CVL of the three machine characters plus one random character,
    ''' which lets CheckInstallationKey rebuild those characters through MKL. Example: random
    ''' character code 0x3C, checksum digit 7 and number 123456789 give "M7123456789D".
    ''' </summary>
    Public Function CreateInstallationKey() As String

        Dim MyDecemberNumber1 As String
        Dim MyDecemberNumber2 As String
        Dim MyDecemberNumber3 As String

        Dim MyFebruaryNumber4 As String
        Dim MyFebruaryNumber5 As String

        Dim MyMarchNumber6 As String
        Dim MyMarchNumber7 As String

        Dim MyCrcCodeAsciiInteger As Integer
        Dim MyCrcCodeString As String
        Dim MyCrcCodeLeftString As String
        Dim MyCrcCodeRightString As String
        Dim MyCompleteString As String

        Dim MyLengthString As String

        Dim CrcCode As Byte
        Dim CrcCodeAsciiString As String

        Dim mytempstring As String
        Dim newtempstring As String
        Dim MyString As String

        ' Chr turns each ComputerKeyNumber into one character, so each number is used as a
        ' character code.
        MyDecemberNumber1 = Chr(Automorf1.ComputerKeyNumber1)
        MyDecemberNumber2 = Chr(Automorf1.ComputerKeyNumber2)
        MyDecemberNumber3 = Chr(Automorf1.ComputerKeyNumber3)

' Each pass draws a fresh random value. GoTo Riprendi returns here until the CVL result has
' exactly nine decimal digits, so its absolute value lies between 100000000 and 999999999.
Riprendi:

        ' Randomize with no argument reseeds Rnd from the system timer on every pass.
        Randomize()

        ' Rnd returns a value in [0, 1), so 65535 * Rnd rounds to 0..65535 and the subtraction
        ' gives -32768..32767. The clamps keep the value inside the Short range that CShort needs.
        MyCrcCodeAsciiInteger = CInt(65535.0F * Rnd()) - 32768
        If (MyCrcCodeAsciiInteger < -32768) Then
            MyCrcCodeAsciiInteger = -32768
        End If
        If (MyCrcCodeAsciiInteger > 32767) Then
            MyCrcCodeAsciiInteger = 32767
        End If

        ' Only the first and last characters of the MKI result are used. The first becomes the
        ' fourth input to CVL, and the last supplies the two letters at the ends of the key.
        MyCrcCodeString = CvNumbers.MKI(CShort(MyCrcCodeAsciiInteger))

        MyCrcCodeLeftString = Automorf1.MyLeft(MyCrcCodeString, 1)
        MyCrcCodeRightString = Automorf1.MyRight(MyCrcCodeString, 1)

        ' The order matters: machine characters first, random character last. CheckInstallationKey
        ' reads positions 1 to 3 of its MKL string as the machine characters.
        mytempstring = MyDecemberNumber1 & MyDecemberNumber2 & MyDecemberNumber3 & MyCrcCodeLeftString
        MyCrcCodeAsciiInteger = CvNumbers.CVL(mytempstring)

        ' Str puts a leading space before non-negative numbers and Trim removes it. The sign is
        ' dropped here and carried by the checksum digit instead.
        MyCompleteString = Trim(Str(Math.Abs(MyCrcCodeAsciiInteger)))
        If Len(MyCompleteString) <> 9 Then GoTo Riprendi

        ' Crc04 gives 0..4 over the same four characters that went into CVL, so the checker can
        ' recompute it from the nine digits alone.
        CrcCode = Crc04(MyDecemberNumber1 & MyDecemberNumber2 & MyDecemberNumber3 & MyCrcCodeLeftString)

        ' Negative values store the checksum as 0..4 and non-negative ones shift it to 5..9, so
        ' one digit holds both facts. Example: checksum 2 with a positive value is stored as "7".
        If Math.Sign(MyCrcCodeAsciiInteger) = -1 Then
            MyLengthString = Trim(Str(CrcCode))
        Else
            MyLengthString = Trim(Str(CrcCode + 5))
        End If

        MyDecemberNumber1 = Trim(Str(Math.Abs(MyCrcCodeAsciiInteger)))
        ' This is the hex code of the last random character, padded to two digits, e.g. code 12
        ' gives "0C".
        MyDecemberNumber2 = Hex(Asc(MyCrcCodeRightString))
        If Len(MyDecemberNumber2) = 1 Then MyDecemberNumber2 = "0" & MyDecemberNumber2

        ' The high hex digit becomes the last key character and the low digit (next step) the
        ' first. FromHexToCapital maps '0'-'9' to 'A'-'J' and 'A'-'F' to 'K'-'P', so "3C" gives
        ' 'D' and 'M'.
        MyDecemberNumber3 = FromHexToCapital(Automorf1.MyLeft(MyDecemberNumber2, 1))

        MyDecemberNumber2 = FromHexToCapital(Automorf1.MyRight(MyDecemberNumber2, 1))

        ' Layout: position 1 is the low-digit letter, 2 the checksum digit, 3 to 11 the nine
        ' digits and 12 the high-digit letter. CheckInstallationKey undoes this by moving the last
        ' character to the front.
        MyString = MyDecemberNumber2 & MyLengthString & MyDecemberNumber1 & MyDecemberNumber3

        Return MyString

    End Function

    ''' <summary>
    ''' Derives the activation key for an installation key in four steps. BF.EncryptData1 runs with
    ''' Automorf1.GA, HF.EncodeData2 runs three times over the previous result, and the result is
    ''' reduced to 12 characters. CheckActivationKey repeats the same chain inline and compares, so
    ''' the two must change together.
    ''' </summary>
    Public Function CreateActivationKey(ByVal InstallationKeyLoc As String) As String

        Dim mytempstring1 As String
        Dim mytempstring2 As String
        Dim mytempstring3 As String
        Dim mytempstring4 As String

        Dim NewStringLoc As String

        NewStringLoc = ""

        ' New helper objects replace whatever Automorf1 held. RetrieveArrays also uses
        ' Automorf1.HF but never creates it.
        Automorf1.HF = New clsCompression2
        Automorf1.BF = New clsEncryption1
        Automorf1.TF = New clsEncryption2

        mytempstring1 = Automorf1.BF.EncryptData1(InstallationKeyLoc, Automorf1.GA)
        mytempstring2 = Automorf1.HF.EncodeData2(mytempstring1)
        mytempstring3 = Automorf1.HF.EncodeData2(mytempstring2)
        mytempstring4 = Automorf1.HF.EncodeData2(mytempstring3)

        ' Type 0 yields exactly 12 characters, the size WriteACT and LoadACT reserve for the
        ' activation key.
        NewStringLoc = OttieniCodificaInNumerieLettere(0, mytempstring4)

        Return NewStringLoc

    End Function

    ''' <summary>
    ''' Keeps only '0'-'9' and 'A'-'Z' from the input, in order, and pads with '0' on the right to
    ''' at least 12 characters. Type 0 then cuts the result to exactly 12; type 1 and other values
    ''' return the whole filtered text. Example: "a1B-2c" keeps "1B2" and becomes "1B2000000000".
    ''' </summary>
    Public Function OttieniCodificaInNumerieLettere(ByVal TypeCodeLoc As Byte, ByVal Inputstring As String) As String

        Dim LengthLoc As Integer
        Dim Index1 As Integer
        Dim lenghloc01 As Integer
        Dim z1 As String
        Dim NewStringLoc As String

        NewStringLoc = ""

        lenghloc01 = Len(Inputstring)

        For Index1 = 1 To lenghloc01
            z1 = Mid(Inputstring, Index1, 1)
            ' Codes are tested as numbers, so lowercase letters and punctuation are dropped even
            ' under Option Compare Text.
            If (Asc(z1) >= 48 And Asc(z1) <= 57) Or (Asc(z1) >= 65 And Asc(z1) <= 90) Then
                NewStringLoc = NewStringLoc & z1
            End If
        Next Index1

        ' An empty or fully filtered input yields "000000000000".
        If Len(NewStringLoc) < 12 Then NewStringLoc = NewStringLoc & New String("0"c, 12 - Len(NewStringLoc))

        Select Case TypeCodeLoc

            Case 0
                NewStringLoc = Left(NewStringLoc, 12)

            Case 1

            Case Else

        End Select

        Return NewStringLoc

    End Function

    ''' <summary>
    ''' Validates an installation key against this machine. It rotates the last character to the
    ''' front and checks the letter pair and the ten digits. It then checks the checksum digit
    ''' against Crc04 of the MKL of the nine-digit number, negated when the digit is below 5.
    ''' Finally it compares the first three MKL characters with the machine characters. Three
    ''' matches return True. Exactly two matches still return True but the key is regenerated
    ''' through UpdateInstallationKey; otherwise the result is False.
    ''' </summary>
    Public Function CheckInstallationKey(ByVal InputInstallationKey As String) As Boolean

        ' Any runtime error jumps to the handler at the end of the function.
        On Error GoTo myerrorcheckinstallationkey

        Dim MyString As String
        Dim mytempstring As String
        Dim CompleteString As String

        Dim ComputerKeyChar1 As String
        Dim ComputerKeyChar2 As String
        Dim ComputerKeyChar3 As String

        Dim MyDecemberNumber1 As String
        Dim MyDecemberNumber2 As String

        Dim MyFebruaryNumber1 As String
        Dim MyFebruaryNumber2 As String
        Dim MyFebruaryNumber3 As String
        Dim MyFebruaryNumber4 As String

        Dim CrcCode As Byte

        Dim InputCrcCodeValue As Integer
        Dim MyWarningFlag As Byte

        Dim CRcCodeString As String
        Dim CRcCodeHexaASString1 As String
        Dim CRcCodeHexaASString2 As String
        Dim CRcCodeLengthASString As String

        MyString = ""

        ' Example: "M7123456789D" becomes "DM7123456789", putting the high-digit letter before the
        ' low-digit letter, then the checksum digit and the number.
        MyString = Space(12)
        Mid(MyString, 1, 1) = Right(InputInstallationKey, 1)
        Mid(MyString, 2, 11) = Mid(InputInstallationKey, 1, 11)

        If Len(MyString) <> 12 Then
            Return False
        End If

        ComputerKeyChar1 = Chr(Automorf1.ComputerKeyNumber1)
        ComputerKeyChar2 = Chr(Automorf1.ComputerKeyNumber2)
        ComputerKeyChar3 = Chr(Automorf1.ComputerKeyNumber3)

        CompleteString = Automorf1.MyLeft(MyString, 2)
        ' Both leading characters must lie in 'A'..'P', the range FromHexToCapital produces.
        If VerifyText(2, CompleteString) = False Then
            Return False
        End If

        CompleteString = Automorf1.MyLeft(CompleteString, 1)
        ' For the example, 'D' maps back to '3' and 'M' to 'C', so FromHexToByte yields 0x3C = 60.
        MyDecemberNumber1 = FromCapitalToHex(CompleteString)
        CompleteString = Automorf1.MyRight(Automorf1.MyLeft(MyString, 2), 1)
        MyDecemberNumber2 = FromCapitalToHex(CompleteString)
        MyWarningFlag = FromHexToByte(MyDecemberNumber1 & MyDecemberNumber2)

        ' The last ten characters (checksum digit plus nine digits) must all be decimal digits.
        CompleteString = Automorf1.MyRight(MyString, 10)
        If VerifyNumber(CompleteString) = False Then
            Return False
        End If


        ' Position 3 holds the checksum digit and the remaining nine characters hold the number.
        CRcCodeString = Mid(MyString, 3, 1)
        MyDecemberNumber1 = Automorf1.MyRight(MyString, Len(MyString) - 3)

        MyWarningFlag = 1
        InputCrcCodeValue = Val(MyDecemberNumber1)
        MyWarningFlag = 0

        ' Digits 0..4 mean the number was negative when created, so it is negated before MKL.
        ' Digits 5..9 mean non-negative, and the stored digit must equal Crc04 + 5. Example: "7"
        ' with 123456789 requires Crc04(MKL(123456789)) = 2.
        If Val(CRcCodeString) < 5 Then
            mytempstring = CvNumbers.MKL(0 - InputCrcCodeValue)
            CrcCode = Crc04(mytempstring)
            If CrcCode <> Val(CRcCodeString) Then
                Return False
            Else
                ' Characters 1..3 of the MKL string sit where CreateInstallationKey placed the
                ' machine characters. Character 4 is the random one and is not compared.
                CRcCodeHexaASString1 = Mid(mytempstring, 1, 1)
                CRcCodeHexaASString2 = Mid(mytempstring, 2, 1)
                CRcCodeLengthASString = Mid(mytempstring, 3, 1)
                MyDecemberNumber1 = Mid(mytempstring, 4, 1)
            End If
        Else
            mytempstring = CvNumbers.MKL(InputCrcCodeValue)
            CrcCode = Crc04(mytempstring) + 5
            If CrcCode <> Val(CRcCodeString) Then
                Return False
            Else
                CRcCodeHexaASString1 = Mid(mytempstring, 1, 1)
                CRcCodeHexaASString2 = Mid(mytempstring, 2, 1)
                CRcCodeLengthASString = Mid(mytempstring, 3, 1)
                MyDecemberNumber1 = Mid(mytempstring, 4, 1)
            End If
        End If

        ' These character tests are case-insensitive under Option Compare Text; all three matching
        ' accepts the key unchanged.
        If ComputerKeyChar1 = CRcCodeHexaASString1 And ComputerKeyChar2 = CRcCodeHexaASString2 And ComputerKeyChar3 = CRcCodeLengthASString Then
            Return True
        ElseIf ComputerKeyChar1 = CRcCodeHexaASString1 And ComputerKeyChar3 = CRcCodeLengthASString Then
            UpdateInstallationKey()
            Return True
        ElseIf ComputerKeyChar2 = CRcCodeHexaASString2 And ComputerKeyChar3 = CRcCodeLengthASString Then
            UpdateInstallationKey()
            Return True
        ElseIf ComputerKeyChar1 = CRcCodeHexaASString1 And ComputerKeyChar2 = CRcCodeHexaASString2 Then
            UpdateInstallationKey()
            Return True
        Else
            Return False
        End If

' Inside the function, its name without arguments is the return variable, which is never assigned.
' Both branches therefore return False.
myerrorcheckinstallationkey:
        If MyWarningFlag = 1 Then
            Return False
        Else
            Return CheckInstallationKey
        End If

    End Function

    ''' <summary>
    ''' Returns True when the activation key's weighted character sum equals
    ''' Automorf1.ValoreAttivazioneForzata. It also returns True when the key equals the one
    ''' CreateActivationKey would derive from the installation key.
    ''' </summary>
    Public Function CheckActivationKey(ByVal InstallationKeyLoc As String, ByVal ActivationKeyLoc As String) As Boolean

        Dim i As Integer
        Dim SummationLoc As Single
        Dim bb As Integer
        Dim moltiply As Double

        SummationLoc = 0

        ' Character i is weighted by Val of "i.i": 1.1, 2.2 ... 9.9, then 10.1 (from "10.10"),
        ' 11.11 and 12.12. The sum is a Single, so the equality test depends on Single rounding.
        For i = 1 To 12
            moltiply = Val(Trim(Str(i)) & "." & Trim(Str(i)))
            ' ActivationKeyLoc needs at least 12 characters. A shorter key makes Asc fail on an
            ' empty Mid result, and with no handler here the error reaches the caller; CheckCodes
            ' catches it.
            bb = Asc(Mid(ActivationKeyLoc, i, 1))
            SummationLoc = SummationLoc + CSng(bb * moltiply)
        Next i

        If SummationLoc = Automorf1.ValoreAttivazioneForzata Then Return True

        Dim MyString As String
        Dim mytempstring1 As String
        Dim mytempstring2 As String
        Dim mytempstring3 As String
        Dim mytempstring4 As String

        Dim NewStringLoc As String
        Dim OneChar As String

        NewStringLoc = ""

        ' From here to the padding, the steps repeat CreateActivationKey and
        ' OttieniCodificaInNumerieLettere with type 0.
        Automorf1.HF = New clsCompression2
        Automorf1.BF = New clsEncryption1
        Automorf1.TF = New clsEncryption2

        mytempstring1 = Automorf1.BF.EncryptData1(InstallationKeyLoc, Automorf1.GA)
        mytempstring2 = Automorf1.HF.EncodeData2(mytempstring1)
        mytempstring3 = Automorf1.HF.EncodeData2(mytempstring2)
        mytempstring4 = Automorf1.HF.EncodeData2(mytempstring3)

        MyString = ""
        bb = Len(mytempstring4)
        For i = 1 To bb
            OneChar = Mid(mytempstring4, i, 1)
            If (Asc(OneChar) >= 48 And Asc(OneChar) <= 57) Or (Asc(OneChar) >= 65 And Asc(OneChar) <= 90) Then
                MyString = MyString & OneChar
            End If
        Next i

        If Len(MyString) < 12 Then MyString = MyString & New String("0"c, 12 - Len(MyString))
        MyString = Left(MyString, 12)

        ' Under Option Compare Text a lowercase activation key still matches the uppercase derived
        ' one.
        If MyString = ActivationKeyLoc Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Replaces the stored installation key. It creates a new key from the current machine
    ''' characters, deletes the activation file in PathSetupMyProgram and shows a corrupt-file
    ''' message. It then writes the new key with the current ActivationKey through WriteACT.
    ''' </summary>
    Public Sub UpdateInstallationKey()

        Dim MyInstallKey As String

        MyInstallKey = CreateInstallationKey()

        Dim FileNameLoc As String

        ' This is the same path WriteACT uses when given an empty file name.
        FileNameLoc = Automorf1.PathSetupMyProgram & "\" & Automorf1.NomeFileAttivazione

        If (Automorf1.FileExists(FileNameLoc) = True) Then

            Kill(FileNameLoc)

        End If

        Automorf1.MsgFormMessage = "ERROR:  " & Automorf1.NomeFileAttivazione & " FILE IS CORRUPT!"
        Automorf1.ButtonsFormMessage = 1
        Automorf1.ApriFormMessage(1)

        ' WriteACT reads Automorf1.InstallationKey, so it must be assigned before the write.
        ' ActivationKey is left as it is and written unchanged, or as twelve zeros if it is not 12
        ' characters.
        Automorf1.InstallationKey = MyInstallKey

        WriteACT("")

    End Sub

    ''' <summary>
    ''' Sets the four registration flags from both key checks on the keys held in Automorf1. Returns
    ''' 1 when both pass and 0 otherwise.
    ''' </summary>
    Public Function CheckCodes() As Byte

        On Error GoTo myerrorcheckinstallationkey

        ' The flags start in the unregistered state, so any failed check leaves them there.
        Automorf1.FlagRegistration = False
        Automorf1.SharewareFlag1 = 0
        Automorf1.SharewareFlag2 = False
        Automorf1.SharewareFlag3 = "NO"

        Dim myResult1 As Byte

        myResult1 = 0

        ' And evaluates both sides, so CheckActivationKey runs even after a failed installation
        ' check. Its first argument is read after CheckInstallationKey returns, so a key replaced
        ' by UpdateInstallationKey is the one tested.
        If CheckInstallationKey(Automorf1.InstallationKey) = True And CheckActivationKey(Automorf1.InstallationKey, Automorf1.ActivationKey) = True Then

            Automorf1.FlagRegistration = True
            ' 128, True and "YES" are the registered counterparts of 0, False and "NO" set at
            ' entry.
            Automorf1.SharewareFlag1 = 128
            Automorf1.SharewareFlag2 = True
            Automorf1.SharewareFlag3 = "YES"
            myResult1 = 1

        End If

        Return myResult1

' The function's own return variable is never assigned, so any error returns 0; FlagRegistration
' was already set False at entry.
myerrorcheckinstallationkey:
        Automorf1.SharewareFlag1 = 0
        Automorf1.SharewareFlag2 = False
        Automorf1.SharewareFlag3 = "NO"
        Return CheckCodes

    End Function

    ''' <summary>
    ''' Builds a 16-character machine string from the serial number of the drive holding
    ''' MainProgramPath. Each decimal digit at position i is multiplied by i + 10 and the products
    ''' are concatenated. The result is repeated five times, cut to 16 characters and shifted by 17,
    ''' so '0'-'9' become 'A'-'J'.
    ''' </summary>
    Public Function MyGetDriveSerialNumber() As String

        Dim mynumber1 As Integer
        Dim mystring1 As String
        Dim i As Integer
        Dim fs, d, dx As Object
        Dim Drive As String
        Dim mystring2 As String
        Dim mystring3 As String
        Dim ivalue1 As Integer
        Dim MyDirectory As String

        On Error GoTo MyerrorGetMySerialNumber

        mynumber1 = 746598214

        ' FileSystemObject is late-bound through COM, so d.SerialNumber is resolved at run time;
        ' any failure goes to the fallback.
        fs = CreateObject("Scripting.FileSystemObject")
        ' The first three characters of the path, e.g. "C:\", from which GetDriveName gives "C:".
        MyDirectory = Automorf1.MyLeft(Automorf1.MainProgramPath, 3)
        Drive = MyDirectory

        d = fs.GetDrive(fs.GetDriveName(Drive))

        ' Math.Abs keeps a minus sign out of the digit string processed below.
        mynumber1 = Math.Abs(d.SerialNumber)

        fs = Nothing

        mystring1 = Trim(Str(mynumber1))
        mystring2 = ""

        ' Example serial 1234: 1*11, 2*12, 3*13 and 4*14 give "11243956". A zero digit contributes
        ' "0".
        For i = 1 To Len(mystring1)

            mystring3 = Mid(mystring1, i, 1)

            ivalue1 = Val(mystring3) * (i + 10)

            mystring2 = mystring2 & Trim(Str(ivalue1))

        Next i

        ' Five copies give 16 characters for ordinary serials. If they are still shorter, the loop
        ' below reads past the end and the error path returns the fixed result.
        mystring3 = mystring2 & mystring2 & mystring2 & mystring2 & mystring2

        mystring2 = Automorf1.MyLeft(mystring3, 16)

        mystring1 = mystring2

        For i = 1 To 16

            ' Each digit's code is raised by 17, e.g. '1' (49) becomes 'B' (66). The result is
            ' built in place in a copy of mystring2.
            Mid(mystring1, i, 1) = Chr(Asc(Mid(mystring2, i, 1)) + 17)
        Next i

        Return mystring1

' The fallback passes a fixed 16-digit string through the same shift by 17.
MyerrorGetMySerialNumber:

        mystring2 = "7465982143372917"

        mystring1 = mystring2

        For i = 1 To 16

            Mid(mystring1, i, 1) = Chr(Asc(Mid(mystring2, i, 1)) + 17)
        Next i

        Return mystring1

    End Function

    ''' <summary>
    ''' Reads the SettingId of the first Win32_NetworkAdapterConfiguration instance WMI returns. It
    ''' reduces it to a 12-character string of digits and uppercase letters, cut to the first 12 or
    ''' left-padded with '0'. With no instance or any error it returns twelve zeros.
    ''' </summary>
    Public Function MyGetMacAddress() As String

        Dim myMacAddress As String
        Dim myoutputstring As String

        Dim mymacchar As Byte
        Dim i, n As Integer

        On Error GoTo MyerrorGetMacAddress


        Dim oMc As System.Management.ManagementClass = New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim oMoc As System.Management.ManagementObjectCollection = oMc.GetInstances()
        Dim oMO As System.Management.ManagementObject
        n = 0
        myMacAddress = "000000000000"

        ' The function returns during the first iteration, so only the first instance is ever
        ' used.
        For Each oMO In oMoc

            n = 1
            myMacAddress = ""

            ' Uppercasing first lets lowercase letters survive the filter below as uppercase.
            myoutputstring = UCase(oMO.Item("SettingId").ToString)

            For i = 1 To Len(myoutputstring)


                ' mymacchar is a Byte, so a character code above 255 raises an error and the
                ' handler returns zeros.
                mymacchar = Asc(Mid(myoutputstring, i, 1))

                If (mymacchar >= 48 And mymacchar <= 57) Or (mymacchar >= 65 And mymacchar <= 90) Then
                    myMacAddress = myMacAddress & Chr(mymacchar)
                End If

            Next i

            If n = 1 Then
                If Len(myMacAddress) > 12 Then myMacAddress = Automorf1.MyLeft(myMacAddress, 12)
                ' Padding goes on the left here, unlike OttieniCodificaInNumerieLettere, which
                ' pads on the right.
                If Len(myMacAddress) < 12 Then myMacAddress = New String("0"c, 12 - Len(myMacAddress)) & myMacAddress
                Return myMacAddress
            End If

        Next

        If myMacAddress = "" Then myMacAddress = "000000000000"
        Return myMacAddress

MyerrorGetMacAddress:

        myMacAddress = "000000000000"
        Return myMacAddress

    End Function

    ''' <summary>
    ''' Turns a date text into a Short day count, reading the month from characters 1-2, the day
    ''' from 4-5 and a two-digit year from the last two. Starting at -32768, it adds the days of
    ''' years 5 to year-1, the month lengths before the month, and the day. Example "03-15-07": 365
    ''' + 365 + 31 + 28 + 15 = 804, result -31964.
    ''' </summary>
    Public Function MyDateMakerMake(ByVal LocalDateString As String) As Short

        Dim mStringOne As String
        Dim mStringTwo As String

        Dim myMonth As Integer
        Dim myDay As Integer
        Dim myYear As Integer

        Dim mySillyDay As Integer
        Dim myleap As Integer

        Dim myResult As Integer

        Dim myMonthArr(12) As Byte

        mStringTwo = LocalDateString

        ' Characters 3 and 6 are never read; Val of non-digit text yields 0.
        myDay = Val(Mid(mStringTwo, 4, 2))

        mStringOne = Automorf1.MyLeft(mStringTwo, 2)
        myMonth = Val(mStringOne)

        mStringOne = Automorf1.MyRight(mStringTwo, 2)
        myYear = Val(mStringOne)

        myMonthArr(1) = 31
        ' The leap test runs on the two-digit year. For 5..99 it agrees with the four-digit years
        ' 2005..2099 that MyDateMakerRecover tests.
        If AnnoBisestile(myYear) = True Then
            myMonthArr(2) = 29
        Else
            myMonthArr(2) = 28
        End If
        myMonthArr(3) = 31
        myMonthArr(4) = 30
        myMonthArr(5) = 31
        myMonthArr(6) = 30
        myMonthArr(7) = 31
        myMonthArr(8) = 31
        myMonthArr(9) = 30
        myMonthArr(10) = 31
        myMonthArr(11) = 30
        myMonthArr(12) = 31

        myResult = -32768
        ' Years below 5 skip this loop, so they count from the same start as year 5.
        For mySillyDay = 5 To myYear - 1 Step 1
            If AnnoBisestile(mySillyDay) = True Then
                myResult = myResult + 366
            Else
                myResult = myResult + 365
            End If
        Next mySillyDay

        For mySillyDay = 1 To myMonth - 1 Step 1
            myResult = myResult + myMonthArr(mySillyDay)
        Next mySillyDay

        myResult = myResult + myDay


        ' With two-digit years the count stays far below 65536 days, so CShort does not overflow.
        Return CShort(myResult)

    End Function

    ''' <summary>
    ''' Reverses MyDateMakerMake for 2005 to 2100 by walking each year's months until the cumulative
    ''' count reaches the day number. It returns day, month and two-digit year as "DDMMYY", a
    ''' different layout from the input text. Example -31964 gives "150307"; -32768 gives day 0,
    ''' "000105".
    ''' </summary>
    Public Function MyDateMakerRecover(ByVal MyDate As Short) As String

        On Error GoTo MyDateError

        Dim mastring1 As String
        Dim mastring2 As String
        Dim mastring3 As String

        Dim mytempday As Integer
        Dim mytempmonth As Integer
        Dim mytempyear As Integer
        Dim myinputlocal As Integer
        Dim mycumulativelocal As Integer
        Dim myMonthArr(12) As Byte

        myMonthArr(1) = 31
        myMonthArr(3) = 31
        myMonthArr(4) = 30
        myMonthArr(5) = 31
        myMonthArr(6) = 30
        myMonthArr(7) = 31
        myMonthArr(8) = 31
        myMonthArr(9) = 30
        myMonthArr(10) = 31
        myMonthArr(11) = 30
        myMonthArr(12) = 31

        ' Adding 32768 removes the base MyDateMakerMake starts from, leaving the day count from
        ' the start of 2005.
        myinputlocal = MyDate + 32768
        mycumulativelocal = 0

        For mytempyear = 2005 To 2100

            mastring1 = Trim(Str(mytempyear))
            mastring3 = Automorf1.MyRight(mastring1, 2)

            If AnnoBisestile(mytempyear) = True Then
                myMonthArr(2) = 29
            Else
                myMonthArr(2) = 28
            End If

            For mytempmonth = 1 To 12 Step 1


                mycumulativelocal = mycumulativelocal + myMonthArr(mytempmonth)

                ' An exact hit on a month's cumulative end means the last day of that month.
                If mycumulativelocal = myinputlocal Then

                    ' myMonthArr holds the month lengths, so its value here is that month's last
                    ' day.
                    mastring1 = Trim(Str(myMonthArr(mytempmonth)))
                    If Len(mastring1) = 1 Then mastring1 = "0" & mastring1
                    mastring2 = Trim(Str(mytempmonth))
                    If Len(mastring2) = 1 Then mastring2 = "0" & mastring2

                    Return mastring1 & mastring2 & mastring3
                End If
                ' Example: 804 passes February 2007's total of 789 and March reaches 820, so 820 -
                ' 31 = 789 and the day is 804 - 789 = 15.
                If mycumulativelocal > myinputlocal Then
                    mycumulativelocal = mycumulativelocal - myMonthArr(mytempmonth)
                    mytempday = myinputlocal - mycumulativelocal
                    mastring1 = Trim(Str(mytempday))
                    If Len(mastring1) = 1 Then mastring1 = "0" & mastring1
                    mastring2 = Trim(Str(mytempmonth))
                    If Len(mastring2) = 1 Then mastring2 = "0" & mastring2
                    Return mastring1 & mastring2 & mastring3
                End If

            Next mytempmonth

        Next mytempyear

        ' Counts beyond the end of 2100 return "-1", as does any error.
        Return "-1"

MyDateError:

        Return "-1"

    End Function

    ''' <summary>
    ''' VB evaluates And before Or, so this is (divisible by 4 and not by 100) or divisible by 400:
    ''' 2024 and 2000 are leap, 1900 is not.
    ''' </summary>
    Public Function AnnoBisestile(ByVal Year As Integer) As Boolean

        Dim myResult As Boolean

        If Year Mod 4 = 0 And Year Mod 100 <> 0 Or Year Mod 400 = 0 Then
            myResult = True
        Else
            myResult = False
        End If

        Return myResult

    End Function

    ''' <summary>
    ''' True only for a non-empty string of digits '0'-'9'; every failure beeps.
    ''' </summary>
    Public Function VerifyNumber(ByVal At As String) As Boolean

        Dim AtLen As Integer
        Dim I As Integer
        Dim V As Byte

        AtLen = Len(At)
        If AtLen < 1 Then
            Beep()
            Return False
        End If

        For I = 1 To AtLen
            V = Asc(Mid(At, I, 1))
            If V < 48 Or V > 57 Then
                Beep()
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' True when At has at most CharBox characters and each, after uppercasing, lies in 'A'..'P'.
    ''' An empty string passes, and a failing '0' returns False without the beep.
    ''' </summary>
    Public Function VerifyText(ByVal CharBox As Short, ByVal At As String) As Boolean

        Dim AtLen As Integer
        Dim I As Integer
        Dim V As Byte

        AtLen = Len(At)
        If AtLen > CharBox Then
            Beep()
            Return False
        End If

        ' Uppercasing lets 'a'..'p' pass as well.
        At = UCase$(At)

        For I = 1 To AtLen
            V = Asc(Mid(At, I, 1))
            If V < 65 Or V > 80 Then
                If V <> 48 Then Beep()
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Returns whether the mouse cursor lies inside the form's rectangle, edges included. It
    ''' compares the GetCursorPos position with Left, Top, Width and Height, treating those as
    ''' screen coordinates.
    ''' </summary>
    Public Function FindFocus(ByRef fForm As System.Windows.Forms.Form) As Boolean

        Dim po As POINTAPI
        Dim lRet As Integer
        Dim x As Integer
        Dim y As Integer
        Dim myresult As Boolean

        On Error GoTo myerrorFindFocus

        ' GetCursorPos fills po with the cursor's screen position.
        lRet = GetCursorPos(po)
        x = po.x
        y = po.y

        myresult = True

        If x < fForm.Left Then
            myresult = False
        End If
        If x > fForm.Left + fForm.Width Then
            myresult = False
        End If
        If y < fForm.Top Then
            myresult = False
        End If
        If y > fForm.Top + fForm.Height Then
            myresult = False
        End If

        Return myresult

' An error before the assignment above leaves myresult at its default, False.
myerrorFindFocus:

        Return myresult

    End Function

    ''' <summary>
    ''' Reads the first 24 characters of the file: 1-12 become InstallationKey and 13-24 become
    ''' ActivationKey. Any error returns False before either key is assigned.
    ''' </summary>
    Public Function LoadACT(ByVal FileName As String) As Boolean

        On Error GoTo MyLoadErrorACT

        Dim NameFileLoc As String
        Dim fileNumber As Integer
        Dim LocalFileString1 As String

        NameFileLoc = FileName

        fileNumber = FreeFile()
        ' FileGet with a fixed-length string reads as many characters as the buffer holds, so
        ' these 24 spaces set the read size.
        LocalFileString1 = Space(24)

        FileOpen(fileNumber, NameFileLoc, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared, -1)
        FileGet(fileNumber, LocalFileString1, -1, True)
        ' FileClose with no argument closes every file opened with FileOpen, not only this one.
        FileClose()


        Automorf1.InstallationKey = Mid(LocalFileString1, 1, 12)
        Automorf1.ActivationKey = Mid(LocalFileString1, 13, 12)

        Return True

MyLoadErrorACT:
        Return False

    End Function

    ''' <summary>
    ''' Writes InstallationKey followed by the activation key, with no separator, to FileName. When
    ''' FileName is empty it uses NomeFileAttivazione under PathSetupMyProgram, and any existing
    ''' file is removed first. LoadACT expects 12 + 12 characters, which holds only when
    ''' InstallationKey is 12 characters long.
    ''' </summary>
    Public Sub WriteACT(ByVal FileName As String)

        Dim NameFileLoc As String
        Dim fileNumber As Integer
        Dim LocalFileString1 As String
        Dim LocalFileString2 As String

        If (FileName = "") Then
            NameFileLoc = Automorf1.PathSetupMyProgram & "\" & Automorf1.NomeFileAttivazione
        Else
            NameFileLoc = FileName
        End If

        If Automorf1.FileExists(NameFileLoc) = True Then
            Automorf1.OnlyKill(1, NameFileLoc)
        End If

        fileNumber = FreeFile()

        FileOpen(fileNumber, NameFileLoc, OpenMode.Binary, OpenAccess.Write, OpenShare.Default, -1)
        LocalFileString1 = Automorf1.InstallationKey
        ' Any activation key not exactly 12 characters long, including an empty one, is stored as
        ' twelve '0'.
        If Automorf1.ActivationKey = "" Or Len(Automorf1.ActivationKey) <> 12 Then
            LocalFileString2 = New String("0"c, 12)
        Else
            LocalFileString2 = Automorf1.ActivationKey
        End If
        LocalFileString1 = LocalFileString1 & LocalFileString2
        ' A fixed-length FilePut writes only the characters, with no length prefix, matching the
        ' fixed-size read in LoadACT.
        FilePut(fileNumber, LocalFileString1, -1, True)
        FileClose()

    End Sub

    ''' <summary>
    ''' Turns one hex digit into a letter: '0'-'9' gain 17 to become 'A'-'J', and 'A'-'F' gain 10 to
    ''' become 'K'-'P'. Example 'C' (67) becomes 'M' (77); other characters leave the result unset.
    ''' </summary>
    Public Function FromHexToCapital(ByVal At As String) As String

        Dim V As Byte
        Dim NewString As String

        V = Asc(At)

        If V >= 48 And V <= 57 Then
            V = V + 17
            NewString = Chr(V)
        ElseIf V >= 65 And V <= 90 Then
            V = V + 10
            NewString = Chr(V)
        End If

        Return NewString

    End Function

    ''' <summary>
    ''' Reads two uppercase hex characters into a byte, treating any code of 65 or more as a letter.
    ''' Example "3C" gives 3 * 16 + 12 = 60, and the input must use 'A'-'F' in uppercase.
    ''' </summary>
    Public Function FromHexToByte(ByVal Ht As String) As Byte

        Dim mstr1 As String
        Dim mstr2 As String
        Dim mresult As Integer
        Dim mresult1 As Integer
        Dim mresult2 As Integer

        mstr1 = Mid(Ht, 1, 1)
        If Asc(mstr1) >= 65 Then
            mresult1 = Asc(mstr1) - 65 + 10
        Else
            mresult1 = Asc(mstr1) - 48
        End If

        mstr2 = Mid(Ht, 2, 1)
        If Asc(mstr2) >= 65 Then
            mresult2 = Asc(mstr2) - 65 + 10
        Else
            mresult2 = Asc(mstr2) - 48
        End If

        If mresult1 = 0 Then
            mresult = mresult2
        Else
            mresult = mresult1 * 16 + mresult2
        End If

        Return CByte(mresult)

    End Function

    ''' <summary>
    ''' Always two uppercase hex digits, e.g. 10 gives "0A".
    ''' </summary>
    Public Function FromByteToHex(ByVal InputByte As Byte) As String

        Dim MyString1 As String

        MyString1 = Hex(InputByte)
        If Len(MyString1) = 1 Then MyString1 = "0" + MyString1

        Return MyString1
    End Function

    ''' <summary>
    ''' Reverses FromHexToCapital: 'A'-'J' lose 17 to give '0'-'9', and 'K'-'Z' lose 10, so 'K'-'P'
    ''' give 'A'-'F'. Other characters leave the result unset.
    ''' </summary>
    Public Function FromCapitalToHex(ByVal At As String) As String

        Dim V As Integer
        Dim NewString As String

        V = Asc(At)

        If V >= 65 And V <= 74 Then
            V = V - 17
            NewString = Chr(V)
        ElseIf V >= 75 And V <= 90 Then
            V = V - 10
            NewString = Chr(V)
        End If

        Return NewString
    End Function

    ''' <summary>
    ''' Adds to a character code with one wrap at 256: 250 + 10 gives 4. Operands are expected in
    ''' 0..255, since a larger sum wraps only once.
    ''' </summary>
    Public Function AggiungiUnByte(ByVal CharInp As String, ByVal DatoOperazione As Integer) As String

        Dim bb As Integer
        Dim cc As Integer

        bb = Asc(CharInp)

        cc = bb + DatoOperazione

        If cc > 255 Then cc = cc - 256

        AggiungiUnByte = Chr(cc)

    End Function

    ''' <summary>
    ''' Subtracts with one wrap below 0: 5 - 10 gives 251.
    ''' </summary>
    Public Function TogliUnByte(ByVal CharInp As String, ByVal DatoOperazione As Integer) As String

        Dim bb As Integer
        Dim cc As Integer

        bb = Asc(CharInp)

        cc = bb - DatoOperazione

        If cc < 0 Then cc = 256 + cc

        TogliUnByte = Chr(cc)

    End Function

    ''' <summary>
    ''' Appends the error to ProgramGlobalString.log in TempFolder. It then shows a message with the
    ''' error number and the caller's routine number and stops the program with End.
    ''' </summary>
    Public Sub TerminateErrorA(ByVal InputError As ErrObject, ByVal SendingRoutineNumber As Short)

        Dim MyErrornumber As Integer
        Dim MyError1 As String
        Dim MyError2 As String
        Dim MyError3 As String
        Dim MyError4 As String
        Dim MyError5 As String
        Dim MyFileNumber As Integer
        Dim NameFileLog As String


        ' Number and description are copied before Reset closes every file opened with FileOpen.
        MyErrornumber = InputError.Number
        MyError5 = "Description: " & InputError.Description
        Reset()


        MyError1 = "Error: " & ErrorToString(MyErrornumber)    ' Build error message.

        MyFileNumber = FreeFile()

        NameFileLog = TempFolder & "\" & Automorf1.ProgramGlobalString & ".log"

        ' Append mode creates the log if it is missing and writes at its end.
        FileOpen(MyFileNumber, NameFileLog, OpenMode.Append)

        MyError2 = "Date: " & Trim(DateString)
        MyError3 = "Time: " & Trim(CStr(TimeOfDay))
        MyError4 = "- " & MyError1 & " - " & MyError5 & " - " & MyError2 & " - " & MyError3
        PrintLine(MyFileNumber, MyError4)
        PrintLine(MyFileNumber, "")

        FileClose(MyFileNumber)


        Automorf1.MsgFormMessage = Automorf1.ProgramGlobalString & " ERROR ( " & Trim(Str(MyErrornumber)) & " - " & Trim(Str(SendingRoutineNumber)) & " ) !" & vbLf & "Check " & Automorf1.ProgramGlobalString & ".log file For details."

        ' The message form is opened before End stops the process.
        Automorf1.ButtonsFormMessage = 1
        Automorf1.ApriFormMessage(1)
        End
        End

    End Sub

    ''' <summary>
    ''' Logs an error number like TerminateErrorA, then ends the program. 99901-99908 and
    ''' 99910-99913 log "internal Error (n)". 99909 shows its own message at once and skips the
    ''' generic one, and any other number is logged with its ErrorToString text.
    ''' </summary>
    Public Sub TerminateErrorB(ByVal InputErrorNumber As Integer, ByVal SendingRoutineNumber As Short)

        Dim MyErrornumber As Integer
        Dim MyError1 As String
        Dim MyError2 As String
        Dim MyError3 As String
        Dim MyError4 As String
        Dim MyFileNumber As Integer
        Dim NameFileLog As String
        Dim NoMessageLog As Boolean

        MyErrornumber = InputErrorNumber
        Reset()
        NoMessageLog = True

        MyError1 = Automorf1.ProgramGlobalString & " internal Error "

        Select Case MyErrornumber
            Case 99901
                MyError1 = MyError1 & "(1)"

            Case 99902
                MyError1 = MyError1 & "(2)"

            Case 99903
                MyError1 = MyError1 & "(3)"

            Case 99904
                MyError1 = MyError1 & "(4)"

            Case 99905
                MyError1 = MyError1 & "(5)"

            Case 99906
                MyError1 = MyError1 & "(6)"

            Case 99907
                MyError1 = MyError1 & "(7)"

            Case 99908
                MyError1 = MyError1 & "(8)"

            Case 99909
                MyError1 = Automorf1.ProgramGlobalString & " isn't able to manage a file. Download the last " & Automorf1.ProgramGlobalString & " version!"
                Automorf1.MsgFormMessage = Automorf1.ProgramGlobalString & " ISN'T ABLE TO MANAGE A FILE." & vbLf & "DOWNLOAD THE LAST " & Automorf1.ProgramGlobalString & " VERSION!"
                Automorf1.ButtonsFormMessage = 1
                Automorf1.ApriFormMessage(1)
                NoMessageLog = False

            Case 99910
                MyError1 = MyError1 & "(10)"

            Case 99911
                MyError1 = MyError1 & "(11)"

            Case 99912
                MyError1 = MyError1 & "(12)"

            Case 99913
                MyError1 = MyError1 & "(13)"

            Case Else
                MyError1 = ErrorToString(MyErrornumber)    ' Build error message.

        End Select


        MyFileNumber = FreeFile()

        NameFileLog = TempFolder & "\" & Automorf1.ProgramGlobalString & ".log"

        FileOpen(MyFileNumber, NameFileLog, OpenMode.Append)

        MyError2 = "Date: " & Trim(DateString)
        MyError3 = "Time: " & Trim(CStr(TimeOfDay))
        MyError4 = "- " & MyError1 & " - " & MyError2 & " - " & MyError3
        PrintLine(MyFileNumber, MyError4)
        PrintLine(MyFileNumber, "")
        FileClose(MyFileNumber)

        If NoMessageLog = True Then
            Automorf1.MsgFormMessage = Automorf1.ProgramGlobalString & " ERROR ( " & Trim(Str(MyErrornumber)) & " - " & Trim(Str(SendingRoutineNumber)) & " ) !" & vbLf & "Check " & Automorf1.ProgramGlobalString & ".log file for details."
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        End If
        End

    End Sub

    ''' <summary>
    ''' Ignores its argument and asks Application to exit, writing no log and showing no message.
    ''' </summary>
    Public Sub TerminateErrorC(ByVal InputError As ErrObject)

        Application.Exit()

    End Sub

    ''' <summary>
    ''' Reduces Crc16 of the string's character codes to 0..4 as Int((crc + 32768) * 4 / 65535).
    ''' Example: crc 0 gives 2.00003, so 2. Only crc 32767 reaches 4, so 0..3 each cover about a
    ''' quarter of the range.
    ''' </summary>
    Public Function Crc04(ByVal InputString As String) As Byte

        Dim ab() As Byte
        Dim mylongual As Integer
        Dim mycc As Integer
        Dim myresult As Integer

        mylongual = Len(InputString)

        ' An empty string gives an empty array here. CopyStringToArBytes leaves it as it is and
        ' Crc16 returns 0, so the result is 2.
        ReDim ab(mylongual - 1)

        CopyStringToArBytes(ab, InputString)

        mycc = Crc16(ab)

        myresult = CInt(Int((mycc + 32768) * 4 / 65535))
        If myresult < 0 Then myresult = 0
        If myresult > 4 Then myresult = 4

        Return CByte(myresult)

    End Function

    ''' <summary>
    ''' Same scaling as Crc04 but to 0..255; only crc 32767 reaches 255.
    ''' </summary>
    Public Function Crc8(ByVal InputString As String) As Byte

        Dim ab() As Byte
        Dim mylongual As Integer
        Dim mycc As Integer
        Dim myresult As Integer

        mylongual = Len(InputString)

        ReDim ab(mylongual - 1)

        CopyStringToArBytes(ab, InputString)

        mycc = Crc16(ab)

        myresult = CInt(Int((mycc + 32768) * 255 / 65535))
        If myresult < 0 Then myresult = 0
        If myresult > 255 Then myresult = 255

        Return CByte(myresult)

    End Function

    ''' <summary>
    ''' Table-driven checksum over the bytes, starting from 0. For each byte, the low byte of the
    ''' running value XOR the input byte picks a table entry, which is XORed with the running value
    ''' shifted right by 8. An empty array yields 0.
    ''' </summary>
    Public Function Crc16(ByVal cp() As Byte) As Short

        ' Static keeps the table across calls. It is filled only when entry 1 still holds 0, which
        ' is the case only before the first fill.
        Static crctable(255) As Short

        Dim h0 As Byte
        Dim auxbyte As Byte
        Dim crc As Short
        Dim i As Integer
        Dim l As Integer

        Dim mycc As Short

        l = UBound(cp) - LBound(cp) + 1

        If crctable(1) = 0 Then 'to be sure that Static var are not voided
            crctable(0) = 0 'to be sure that Static var are not voided
            crctable(1) = -16191
            crctable(2) = -15999
            crctable(3) = 320
            crctable(4) = -15615
            crctable(5) = 960
            crctable(6) = 640
            crctable(7) = -15807
            crctable(8) = -14847
            crctable(9) = 1728
            crctable(10) = 1920
            crctable(11) = -14527
            crctable(12) = 1280
            crctable(13) = -14911
            crctable(14) = -15231
            crctable(15) = 1088
            crctable(16) = -13311
            crctable(17) = 3264
            crctable(18) = 3456
            crctable(19) = -12991
            crctable(20) = 3840
            crctable(21) = -12351
            crctable(22) = -12671
            crctable(23) = 3648
            crctable(24) = 2560
            crctable(25) = -13631
            crctable(26) = -13439
            crctable(27) = 2880
            crctable(28) = -14079
            crctable(29) = 2496
            crctable(30) = 2176
            crctable(31) = -14271
            crctable(32) = -10239
            crctable(33) = 6336
            crctable(34) = 6528
            crctable(35) = -9919
            crctable(36) = 6912
            crctable(37) = -9279
            crctable(38) = -9599
            crctable(39) = 6720
            crctable(40) = 7680
            crctable(41) = -8511
            crctable(42) = -8319
            crctable(43) = 8000
            crctable(44) = -8959
            crctable(45) = 7616
            crctable(46) = 7296
            crctable(47) = -9151
            crctable(48) = 5120
            crctable(49) = -11071
            crctable(50) = -10879
            crctable(51) = 5440
            crctable(52) = -10495
            crctable(53) = 6080
            crctable(54) = 5760
            crctable(55) = -10687
            crctable(56) = -11775
            crctable(57) = 4800
            crctable(58) = 4992
            crctable(59) = -11455
            crctable(60) = 4352
            crctable(61) = -11839
            crctable(62) = -12159
            crctable(63) = 4160
            crctable(64) = -4095
            crctable(65) = 12480
            crctable(66) = 12672
            crctable(67) = -3775
            crctable(68) = 13056
            crctable(69) = -3135
            crctable(70) = -3455
            crctable(71) = 12864
            crctable(72) = 13824
            crctable(73) = -2367
            crctable(74) = -2175
            crctable(75) = 14144
            crctable(76) = -2815
            crctable(77) = 13760
            crctable(78) = 13440
            crctable(79) = -3007
            crctable(80) = 15360
            crctable(81) = -831
            crctable(82) = -639
            crctable(83) = 15680
            crctable(84) = -255
            crctable(85) = 16320
            crctable(86) = 16000
            crctable(87) = -447
            crctable(88) = -1535
            crctable(89) = 15040
            crctable(90) = 15232
            crctable(91) = -1215
            crctable(92) = 14592
            crctable(93) = -1599
            crctable(94) = -1919
            crctable(95) = 14400
            crctable(96) = 10240
            crctable(97) = -5951
            crctable(98) = -5759
            crctable(99) = 10560
            crctable(100) = -5375
            crctable(101) = 11200
            crctable(102) = 10880
            crctable(103) = -5567
            crctable(104) = -4607
            crctable(105) = 11968
            crctable(106) = 12160
            crctable(107) = -4287
            crctable(108) = 11520
            crctable(109) = -4671
            crctable(110) = -4991
            crctable(111) = 11328
            crctable(112) = -7167
            crctable(113) = 9408
            crctable(114) = 9600
            crctable(115) = -6847
            crctable(116) = 9984
            crctable(117) = -6207
            crctable(118) = -6527
            crctable(119) = 9792
            crctable(120) = 8704
            crctable(121) = -7487
            crctable(122) = -7295
            crctable(123) = 9024
            crctable(124) = -7935
            crctable(125) = 8640
            crctable(126) = 8320
            crctable(127) = -8127
            crctable(128) = -24575
            crctable(129) = 24768
            crctable(130) = 24960
            crctable(131) = -24255
            crctable(132) = 25344
            crctable(133) = -23615
            crctable(134) = -23935
            crctable(135) = 25152
            crctable(136) = 26112
            crctable(137) = -22847
            crctable(138) = -22655
            crctable(139) = 26432
            crctable(140) = -23295
            crctable(141) = 26048
            crctable(142) = 25728
            crctable(143) = -23487
            crctable(144) = 27648
            crctable(145) = -21311
            crctable(146) = -21119
            crctable(147) = 27968
            crctable(148) = -20735
            crctable(149) = 28608
            crctable(150) = 28288
            crctable(151) = -20927
            crctable(152) = -22015
            crctable(153) = 27328
            crctable(154) = 27520
            crctable(155) = -21695
            crctable(156) = 26880
            crctable(157) = -22079
            crctable(158) = -22399
            crctable(159) = 26688
            crctable(160) = 30720
            crctable(161) = -18239
            crctable(162) = -18047
            crctable(163) = 31040
            crctable(164) = -17663
            crctable(165) = 31680
            crctable(166) = 31360
            crctable(167) = -17855
            crctable(168) = -16895
            crctable(169) = 32448
            crctable(170) = 32640
            crctable(171) = -16575
            crctable(172) = 32000
            crctable(173) = -16959
            crctable(174) = -17279
            crctable(175) = 31808
            crctable(176) = -19455
            crctable(177) = 29888
            crctable(178) = 30080
            crctable(179) = -19135
            crctable(180) = 30464
            crctable(181) = -18495
            crctable(182) = -18815
            crctable(183) = 30272
            crctable(184) = 29184
            crctable(185) = -19775
            crctable(186) = -19583
            crctable(187) = 29504
            crctable(188) = -20223
            crctable(189) = 29120
            crctable(190) = 28800
            crctable(191) = -20415
            crctable(192) = 20480
            crctable(193) = -28479
            crctable(194) = -28287
            crctable(195) = 20800
            crctable(196) = -27903
            crctable(197) = 21440
            crctable(198) = 21120
            crctable(199) = -28095
            crctable(200) = -27135
            crctable(201) = 22208
            crctable(202) = 22400
            crctable(203) = -26815
            crctable(204) = 21760
            crctable(205) = -27199
            crctable(206) = -27519
            crctable(207) = 21568
            crctable(208) = -25599
            crctable(209) = 23744
            crctable(210) = 23936
            crctable(211) = -25279
            crctable(212) = 24320
            crctable(213) = -24639
            crctable(214) = -24959
            crctable(215) = 24128
            crctable(216) = 23040
            crctable(217) = -25919
            crctable(218) = -25727
            crctable(219) = 23360
            crctable(220) = -26367
            crctable(221) = 22976
            crctable(222) = 22656
            crctable(223) = -26559
            crctable(224) = -30719
            crctable(225) = 18624
            crctable(226) = 18816
            crctable(227) = -30399
            crctable(228) = 19200
            crctable(229) = -29759
            crctable(230) = -30079
            crctable(231) = 19008
            crctable(232) = 19968
            crctable(233) = -28991
            crctable(234) = -28799
            crctable(235) = 20288
            crctable(236) = -29439
            crctable(237) = 19904
            crctable(238) = 19584
            crctable(239) = -29631
            crctable(240) = 17408
            crctable(241) = -31551
            crctable(242) = -31359
            crctable(243) = 17728
            crctable(244) = -30975
            crctable(245) = 18368
            crctable(246) = 18048
            crctable(247) = -31167
            crctable(248) = -32255
            crctable(249) = 17088
            crctable(250) = 17280
            crctable(251) = -31935
            crctable(252) = 16640
            crctable(253) = -32319
            crctable(254) = -32639
            crctable(255) = 16448
        End If

        crc = 0
        For i = LBound(cp) To LBound(cp) + l - 1 Step 1
            auxbyte = cp(i)
            ' VB evaluates And before Xor, so the index is (crc And &HFF) Xor byte, always 0..255.
            h0 = CByte(crc And CInt(&HFF) Xor auxbyte)
            ' A logical shift is required here; an arithmetic one would spread the sign bit into
            ' the high byte.
            mycc = uiShiftRightBy8(crc)
            crc = CShort(mycc Xor crctable(h0))
        Next i

        Return crc

    End Function

    ''' <summary>
    ''' Logical right shift by 8 for a Short. The low 15 bits divided by 256 give 0..127, and bit 15
    ''' comes back as bit 7. Example: -1 (&amp;HFFFF) gives 127 Or 128 = 255 (&amp;HFF). x is ByRef
    ''' but left unchanged.
    ''' </summary>
    Public Function uiShiftRightBy8(ByRef x As Short) As Short

        Dim temp As Integer

        ' Masking with &H7FFF first keeps the dividend non-negative, so the integer division
        ' cannot round toward a negative value.
        temp = CInt(x And CInt(&H7FFF)) \ &H100

        ' &H8000I is an Integer and x widens with sign extension, so this test holds for every
        ' negative x.
        If ((x And &H8000I) <> 0) Then
            temp = temp Or CInt(&H80)
        End If

        Return CShort(temp)

    End Function

#Region "Automorf1 Byte Management"

    ''' <summary>
    ''' Copies ByteNumber bytes from BySour starting at IniS into ByDest starting at IniD. A count
    ''' of 0 or less copies nothing, and both ranges must lie inside their arrays.
    ''' </summary>
    Public Sub CopyArBytesToArByte(ByRef ByDest() As Byte, ByRef IniD As Integer, ByRef BySour() As Byte, ByRef IniS As Integer, ByRef ByteNumber As Integer)

        Dim Index1 As Integer

        For Index1 = 1 To ByteNumber
            ByDest(IniD + Index1 - 1) = BySour(IniS + Index1 - 1)
        Next Index1

    End Sub

    ''' <summary>
    ''' Builds a string with one Chr character per byte. An array whose upper bound is below 0 gives
    ''' "".
    ''' </summary>
    Public Sub CopyArBytesToString(ByRef StrinDest As String, ByRef BySour() As Byte)

        Dim mystringbuilder1 As New System.Text.StringBuilder
        Dim lenght123 As Integer
        Dim Index1 As Integer

        lenght123 = UBound(BySour)

        If lenght123 < 0 Then
            StrinDest = ""
            Exit Sub
        End If

        ' Pre-filling with null characters gives the builder its full length so characters can be
        ' set by index.
        mystringbuilder1 = New System.Text.StringBuilder(New String(vbNullChar, lenght123 + 1))


        For Index1 = 0 To lenght123
            mystringbuilder1(Index1) = Chr(BySour(Index1))
        Next Index1

        StrinDest = mystringbuilder1.ToString

    End Sub

    ''' <summary>
    ''' Resizes ByDest to the string's length and stores each character's Asc code. An empty string
    ''' returns at once and leaves ByDest as it was, so Crc04 and Crc8 size the array themselves. A
    ''' code above 255 does not fit a Byte and raises an error.
    ''' </summary>
    Public Sub CopyStringToArBytes(ByRef ByDest() As Byte, ByRef StrinSour As String)

        Dim Index1 As Integer
        Dim lenght123 As Integer


        lenght123 = Len(StrinSour)

        If lenght123 = 0 Then Exit Sub

        ReDim ByDest(lenght123 - 1)

        For Index1 = 1 To lenght123
            ByDest(Index1 - 1) = Asc(Mid(StrinSour, Index1, 1))
        Next Index1

    End Sub

    ''' <summary>
    ''' Turns each group of four bytes into an Integer with CVL, filling LoDest from IniD.
    ''' ByteNumber should be a multiple of 4, since a partial last group still reads four bytes.
    ''' Example: ByteNumber 8 reads BySour(IniS) to BySour(IniS + 7) into two entries.
    ''' </summary>
    Public Sub CopyArByteToArLong(ByRef LoDest() As Integer, ByRef IniD As Integer, ByRef BySour() As Byte, ByRef IniS As Integer, ByRef ByteNumber As Integer)

        Dim Conta As Integer
        Dim Index1 As Integer
        Dim MyString As String

        Conta = 0
        ' Index1 moves in steps of 4 bytes, while Conta counts the integers written.
        For Index1 = 1 To ByteNumber Step 4
            MyString = Chr(BySour(IniS + Index1 - 1)) & Chr(BySour(IniS + Index1)) & Chr(BySour(IniS + Index1 + 1)) & Chr(BySour(IniS + Index1 + 2))
            LoDest(IniD + Conta) = CvNumbers.CVL(MyString)
            Conta = Conta + 1
        Next Index1

    End Sub

    ''' <summary>
    ''' Reverses CopyArByteToArLong: each Integer from LoSour at IniS becomes the four MKL
    ''' characters, stored as bytes in order from IniD. ByteNumber is expected to be a multiple of
    ''' 4.
    ''' </summary>
    Public Sub CopyArLongToArByte(ByRef ByDest() As Byte, ByRef IniD As Integer, ByRef LoSour() As Integer, ByRef IniS As Integer, ByRef ByteNumber As Integer)

        Dim Conta As Integer
        Dim Index1 As Integer
        Dim MyString As String

        Conta = 0
        For Index1 = 1 To ByteNumber / 4
            MyString = CvNumbers.MKL(LoSour(IniS + Index1 - 1))
            ByDest(IniD + Conta) = Asc(Left(MyString, 1))
            Conta = Conta + 1
            ByDest(IniD + Conta) = Asc(Mid(MyString, 2, 1))
            Conta = Conta + 1
            ByDest(IniD + Conta) = Asc(Mid(MyString, 3, 1))
            Conta = Conta + 1
            ByDest(IniD + Conta) = Asc(Right(MyString, 1))
            Conta = Conta + 1

        Next Index1

    End Sub

#End Region

#Region "Automorf1 Arrays"

    ''' <summary>
    ''' Rebuilds three arrays in Automorf1 from the digit strings below: 18 Integers, a 4 x 256
    ''' Integer grid and a 4 x 256 Byte grid. Automorf1.HF must already hold an object, since this
    ''' method uses it without creating it.
    ''' </summary>
    Public Sub RetrieveArrays()

        Automorf1.RetrievedArray1 = New Integer(17) {} 'Costanti globali
        Automorf1.RetrievedArray2 = New Integer(3, 255) {} 'Sbox
        Automorf1.RetrievedArray3 = New Byte(3, 255) {} 'iSbox

        Dim LocalString As String
        Dim LocalString1 As String
        Dim Index As Integer
        Dim IndexX As Integer
        Dim IndexY As Integer
        Dim InputDataX As String
        Dim InputDataInteger As Integer
        Dim InputDataByte As Integer
        Dim z(22) As String
        Dim z1 As String

        Dim myrecstring1 As String

        z(1) = "0122151940960301792092301392531320922131811942082450511851861601222492301550932540151602070211691530512530312412430021380780980780860721001791881370431250652140670232151890800730851351001410471572441381272171220400771141732411080701981342190460491360811132370990441622340480782350521670930081810130901241850330670921981882260961310490080191042432020890561762531941950011592061090812011501410280250301581480211822141180512090362220471351550920312470661631382110272352080470330912170472521851352480641602482550330612061350951331702362421181761142180431581322380692441060821050622261742391781780860881621112020940411471981500002551982021290390202520470521691801011602391670011182320931391860671471791201140120200720472210841310911651801561220880182272441671790411860301560631151732271122522471910770430450550041511591851802521481451790511871130421481190550710131380022300792430781772271671520481232451212410851492012502450360292180010261240512291550980361350350100531290741930782331041101270440560690602"
        z(2) = "1305800522224225007516021223507414502322015218506813502700620417903920401211400702204821522421718413321121822215510418905913525220306817112700917712722210908012720714214408021400803821306802601424513713517406819723400811517416011802301025424507919817512306723515606522214704221924220023207717721809603219304307124921023205623422503518803404815322819700524115123017514900308725217224521417424609307310013514202412104423917021020002619205611312825421714303715721901604711512403900509413608322716619119714819910814105620004313608324603418313521708210309525100224415400714318900118321017113609213024823201120816210423404324619203125010405721704116810601207108512412518210721605903818019618917819803512012011512203224802818222908500600517822711122121116201411700101023109324813025208622620023218911525207710906103818312022925224811606902609801109201712912711423919611511503411620107219002607418918108119414116222907720311705518825423524620413311320807124603601401307319223312610513723312202617711516605709"
        z(3) = "2214198143128238069178033149034055147205119231148187131083229167215034222155205051121165126019151242049011024075048247190207121148224100197065031111013164083084094025102154007138251226195255181198106153137182035053134252112077176048138209089233231093224126023156171241036085004095068219221020252228156201178232232068237235203255252220058203178064175118213200144141234251098041255125052041055238235130078166004153040123104084231013198069030095035188088110211023149202047149125146239035022013187038243005179242012071055102106137025001169228042123049227106215028091108110181009190195170102174098073085215194224185202033059151165155191216152187094242055038051196062050002005007046105021090166164198168091222126254234225175163126202246117056074030255237023212157145168171093222031117254134186131243142142211170102031112127230133153011025211195107247104239169105182235226221172144174023220147188159252199099201121090172080205181004248071007080206112063146163168247021099102253221208040238127052144067191217"
        z(4) = "1681472552131572350421571252032171970460171921890012051002320331301661231001761610341800870441890550111832080610952151102490900530990651890310181140061140720882361031452272121702201221732290930832431590230452231712291180511391161670150161440312312201201660600490831690490531391561780880530311820610452482332271321171632371560091950160310500902490282271690820620492280052152100431741232230942440251191870140830232430911960510022111240982481612110562020111042182302541820641021822502381942490590831880212000560651942260901691430950361580000622161231320451120490762252350880691782222452102380880780971161532340762140301031821501760681691750790431950760120341251591050760800221421350671640460481390740151990462211461751841670331272382320010240271691520622052230012162220921420151232142451851191990432550532190580412441832191731061640070890251041490360540270210350851112221891910381262132281272380841490280250952180131221460872330591311141981211830060212070192341821660620802432221802231060942500091882042"
        z(5) = "2611205823301517925016704517007003218714714613301704303708700317114019107817220317212813924518616917120717605105106519219612101604625124410607607702423020723503016110102002204604518206304016917415318822302911924613820804724202120703320407508920105414308117402108111805506312422119803504508619618308204611623103418717105509806216121005413703821811622800214723011011806701314104707423304119604216322803901518904910715714323914717111120125204717408408309917022815621019102219002502616815601500502716201202722519816621120917922307514610911015102013015818203111802408200808105710704706401104711819525210218722201118720818121517707823902514504414707701404303522914316504002319024202122224413022624808605425212700917417901806013102618124001112811917423017822016121411024908515720304702821216815912717200014104609920116910624323309124506615517315919925001320220120205818725103915711720321213408606910803922303621913602621214616215414014000708400813323218819010723120418914314417913721704713400113206005810103"
        z(6) = "8044183167142244083014123172250052115000092174194125127075029132016185250034167121059085248003251095249169239150027022087110124045221069198147240058131110246123213221141153149081155044024176068170051246205240149037032086181179155091073246109007244255232226115247217043106093185175146014132050212068212058212204137170207235072251153106076112202197152234146017015235097075032234102128216228141128102183086189132058039146198102006171054003143083015048109129003028013098011058106181214086238219000149135140203231151017095073160210095066202179197182199246120227227066076021226238022000232246157165109192117007253237240145107112049244230141036254187092077145237040130031190212222131029192071219139180251043238200235162103069014136198071115234241089244218057203215219106253155224175084049156249080103222126199017182183103155082254009060158157158124129236212145178013126166114059077087015229254237106150210138233237045207097070172005086074227252126153232042051188017198159117139127076125199190041239093133011"
        z(7) = "1861141402270171802431270121441200422351900300391851681051510321200851192150882381731562340291681982261592461112360462491801451081790372311780831232540181222331870351211060170760201411252501001251080711060260152391652162400112101000022101081581501910781141310981600531402380870781031650092232160411530890590930591860190441540420941420310671501891250552391061450361982381790260820861271110971591250731421391710852282510312110701990810600871920032500952011280470951671312231580411442231071021231422250691361041000651650441711172522020920252071500931491541310321941581541771271060880732040092182170790711451101362300722230580600630151871161191321951082410890820011711310650162012091871681612421540340611662350170261320471982492430380551501121822210580891491191310120721760601132061061401080172181571322510590912051661450782291101610300561330780711360951881432221692081021960272341000822120120212410010432170700631850871171790750821711111002290720032042042040921981751070311172340901711030141212380771331"
        z(8) = "9924102622123902306825417419924422314410207911820223719906119109804120307818621016212210921218708724721111304803309306718121822522424517324607612411021018815824716302021120313013109623911923524214208015414516722818623604521011722815106623615810904011403319708313814806715214615022620414106925014523306120118810314024913620020822411507007110725214702102507106912800323711907111205510701305601001207012704516406215221106100602107003913115125505914300906619904718415820520616108621221802009613518605311409220306005914211717418723623823009002320622308513117013609120819919322713509809623113318418011605217424815317611712501715023425213217806306221404407102813915517025418520208817911809310624005621517400914317913522705209215922418014417324317602915213720919708401624924301319921622322123600602501518000013410505413705504616717409908323611117613819103122801219612822718823002322820214413909108006512709619016415019512004621412322510910216800510521915313325019622403112200900425117612311800006804418905706"
        z(9) = "4065100130115061230205065176096156185135180068063103217011033097002219122232116023192048187120158185060150018041150141069248050245214152211068254130139094153055240104160096236034080038086073248193218251199226050150164059047255167038035175232181027121203145110118215072177249240106015213090225230052077046072161139189219086099245083223143104079110192139135230194075134020239053187099144155017219232179117061180004026091125085227004031141090144242137034108224191133252244161059120134237172233081167096038181049182243119135086026097201134173023157110051217087161028230126165222176129170035120139211238000192168126129218106167240135035053139166185195127230006158227081064118010134043023156147043086175078061072013255078207089133091021115228174156099212108073229091015119021074068050150171159249097046181107076255227233134191062255014006078044214216215210045226192133191062140011120004104108193140043024067197212244070202109228196191228207157157112208182157203054249088112090240203076022052094233021128184"
        z(10) = "0651510361200621372310642220860821222302311062532001232130132410901970510971881100962391300841490432280491722451001610962401591302290472041461721842322412342211712511141951222460732132362442001922291500172131652252530430870881412512371830252191062380540262421060520421410660941241342062002210350201971971730482272212361170171282491050722431540520131052072371662420482110582060572190231040590792310100900301122432122191642211890742520512482412250531980090191520230101201581301231872190381291271460290840190182251622470671481910821362520610650031122141791740750320531800781130010190021180982042062171412071441830532300252421870770661311241161880941051411912380110321011721142011970180432272371210820881551270461100131822390041150042072142330390381411200861411500561010260572261390681880061050722301801990012221500361160061592391082072440431900251311341571750521171600081700142180621250141191602432392092172380802471430450581111050490161621792182500971181501801151410971350210221400522330191541700612211"
        z(11) = "4823107718414104122905918124411208215918002714316604121220000515701022521623601814724106206507519810207620116421320419802009417407300816815618105119021707621411301903411904504024606715803407323618724700225101021410511002602024919910414025115312619012410205001112305318322914014703313106300111210820817600611318823017601017004523006800725505420719715925200121019919404001815816202620804617916803913907501115517422222015007323521000700802619709819911115906214200912016016319700110111002819416016808909815709402021414815421621523224615501301108804004310906810316325407420711918407819807018319115416809522409700523324401401807404214106619322220113703819123924219713612212109910803208212220121523120714917206914712519411023324811405002306714415816424010701724119423218024504319620206020714806500203222215908019007215720725020900410010511221504705325108115512315205218316706218917719422910523514402507511005807409808117924421902615522219413824920014005717404500315301308414324020908412702808100725006004108"
        z(12) = "5184177117127213054076073152153164221096139116159163203085047057250053227127066074005127188001045153182124079091092117247190207123228235207153138091171111019134220090142166162225174061141053209057151050209161254026105206095123166252127063086030176160079187207129215111013114180052131153189016106114173001020208049230089087092173175043231186231221155170170180169115175126129181061020182028213060173149108155254222110097155218161219185071102249077026130118119050139014086243175043250009155020154188224187173187254154191062112134135229167183167112250077236108247141221200171140037245059206252142234063141148063075204055254237215141018225076204041087054050161113005218172062060099103190130199169102223240103190219165110045238207070080008120065005143108102233238122152171027027070070119143012043231108030163149047244063106079009251185178242180187206020242159225255065066041004213252241074037250218062201046000137045217035167000242021120217236175180010052150109106145233223240175039252195101238174130216018"
        z(13) = "0790522270350311782020781460511472382502001282371151741222330950971161630041871661601022281020292270421221571892461481832460470352362381881261351541680452330902330340760001240830781801872202170860160502380580830411880800201732371071892140300891900051280170012552212470242481430591150721551222300601310600581732270731701871832200151300871021871910132080192301591382460872070910300581502202160961911171231632292290731130241400861921882400751710730241251431910302031542151782160101860600280621701141562282010992072470830270050202070541102370460630391660980100621350290611032052060572171292532391941602161131512221391221881430952381730720470652220911620581492470851231520550950361291700872271491750431001442312141460552122082422550361800462432450980401301341090301231210200232471591151790282471820390891940091071740160412200551761930850890591390310932540842150461350632160950220112462450090211852331970610492182062200741490620631480031830171191941440361781610610930552100431952032380750040221041040920131"
        z(14) = "3405706715309804420524513123824008900300400400419315614409920304520923823016515204616807719104700520705122408221720504521418306318504913616601018824400314606021500207112715505720506919602523305718125121905207705020903912309208413200203714920918822514414111224225425024304017220723122520909123908611110824912110718003500124818703015018205318712209804102318800117514600000412405601414115701718523107009008317418214422701609403110713118000415208304823210306816714003105012522905519617924916203106913116402824807008124109920622307504910411221823312214814612114910016310503219324901207312916714323804903114112617314815413515505612208319910016603824519614904415022217001502517010605917110821901315203709211706905804401919625415609515015503006113612311520100715825406218100217105924725105404100215904514815713219120801512305710015402718107906901907019412914116723411418517719707507217025225015119411117105025518413523620809922418512913022601916102823911804103418815606304003919715215300813703310309001411913"
        z(15) = "1041142151029133143067001011103237169238238032237095217134135015183005062178067127193013118245091063192038219113155032186192128177204205140218213033205070224242229089067255221230141224095154137079221033015149229247145065087205052122162250222074164105234216123255003238119014185102189234153091005250164161073226143245227020209102113090113073237202190078102070106098108103044147000118130029038124024029145034228228252121039148200112061025006039115042039236076033089062144077044121046047102092051234092088095064102224070207165041047027215160021158096122231050231021011027161254052197020235030065190123163187011163056075220205119136023191241242033033058029058238162241112243035131105137028116179050230223183093180224229106182137027052048106207079134208221078190095194147019142088216034017076205234045008255008254008253008252008251008250008249008248008247008246008245008244009243008242008241008240008239008238009237008236008235008234008233008232009231007230009229008228008227008226008225008224008223008222"
        z(16) = "0082210082200082190082180082170082160092150082140082130092120082110082100082090082080082070082060082050082040082030082020082010082000081990081980081970081960081950081940081930081920081910081900081890081880081870081860081850081840081830081820081810081800081790091780081770081760081750081740081730081720081710081700081690081680081670091660081650081640081630081620071610081600081590071580091570081560081550081540081530081520081510081500081490081480081470081460081450081440081430081420081410081400081390091380081370081360081350081340081330081320081310081300081290081280091270081260081250081240081230081220081210081200071190081180081170081160081150081140081130081120081110081100081090081080081070081060081050081040081030081020081010081000080990080980080970070960080950080940080930080920080910080900080890080880080870080860070850080840080830090820080810080800080790080780080770080760080750090740090730080720080710080700080690080680090670080660080650080640080630070620080610080600080590080580080570080560080"
        z(17) = "55009054008053008052008051007050008049009048008047008046008045008044008043008042008041007040008039008038008037008036008035008034008033008032008031008030008029008028008027008026008025008024009023008022007021008020008019008018008017008016008015008014009013009012008011008010008009008008008007008006008005008004008003008002008001008000001000000000018072205013051069072"

        LocalString = ""
        ' z(0) stays unused; the 17 parts are joined in index order.
        For IndexY = 1 To 17
            LocalString = LocalString & z(IndexY)
        Next IndexY

        ' clear strings
        System.Array.Clear(z, 0, z.Length)

        ' reconstruct string
        LocalString1 = ""
        ' Each three-digit group becomes one character placed in front of the text built so far.
        ' The characters therefore end up in the reverse order of the groups.
        For Index = 1 To Len(LocalString) Step 3
            '  e.g. 012 = Chr$(12)
            InputDataX = Mid(LocalString, Index, 3)
            LocalString1 = Chr(CInt(InputDataX)) & LocalString1
        Next Index

        ' decompress the reconstructed data
        myrecstring1 = Automorf1.HF.DecodeData2(LocalString1)

        '---------------- MISTERY DATA1 RETRIEVING ----------------
        LocalString = Mid(myrecstring1, 1, 72)
        ' Characters 1-72 form 18 four-character groups, one per entry 0-17 of RetrievedArray1.
        IndexX = 0
        For Index = 1 To Len(LocalString) Step 4

            z1 = Mid(LocalString, Index, 4)
            InputDataInteger = CvNumbers.CVL(z1)

            Automorf1.RetrievedArray1(IndexX) = InputDataInteger
            IndexX = IndexX + 1

        Next Index

        '---------------- MISTERY DATA2 RETRIEVING ----------------
        LocalString = Mid(myrecstring1, 73, 4096)
        ' Characters 73-4168 form 1024 four-character groups, stored 256 per row before IndexX
        ' moves to the next row.
        IndexX = 0
        IndexY = 0
        For Index = 1 To Len(LocalString) Step 4

            z1 = Mid(LocalString, Index, 4)
            InputDataInteger = CvNumbers.CVL(z1)

            Automorf1.RetrievedArray2(IndexX, IndexY) = InputDataInteger
            IndexY = IndexY + 1
            If IndexY = 256 Then
                IndexY = 0
                IndexX = IndexX + 1
            End If

        Next Index

        '---------------- MISTERY DATA3 RETRIEVING ----------------
        LocalString = Mid(myrecstring1, 4169, 512)
        ' The 512 characters from position 4169 on are stored one byte each, again 256 per row.
        IndexX = 0
        IndexY = 0
        For Index = 1 To Len(LocalString) Step 1

            InputDataByte = Asc(Mid(LocalString, Index, 1))

            'array iSbox
            Automorf1.RetrievedArray3(IndexX, IndexY) = CByte(InputDataByte)
            IndexY = IndexY + 1
            If IndexY = 256 Then
                IndexY = 0
                IndexX = IndexX + 1
            End If

        Next Index

    End Sub

#End Region

End Module
