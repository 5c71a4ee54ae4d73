''' <summary>
''' Help texts for each screen and topic. Every function builds its text line by line in the shared
''' buffer At and returns a new array holding only the lines written in that call.
''' </summary>
Module AutomorfHelpLabels


    ''' <summary>
    ''' Shared line buffer for every function here, with indices 0 to 25. Index 0 is never written,
    ''' so a single text may hold at most 25 lines. The longest texts (WORKFLOW_HELP,
    ''' PRELIMINARY_SETTINGS_HELP and AUTOMATED_RENAMING_HELP) use 23, which leaves room for two
    ''' more. A 26th line would throw IndexOutOfRangeException.
    ''' </summary>
    Private At(25) As String
    ''' <summary>
    ''' Index of the line being written. Every function resets it to 1 before use, so this starting
    ''' value of 0 is never read. At and IndexLoc are shared by all functions here, so calls must
    ''' not overlap or they overwrite each other's lines.
    ''' </summary>
    Private IndexLoc As Integer = 0


    ''' <summary>
    ''' Returns 9 lines. Unlike most texts, it has no blank spacer line between its paragraphs.
    ''' </summary>
    Public Function PRELIMINARY_TEST_HELP() As String()

        ' Writing starts at 1 because the copy loop below also starts at 1. Index 0 stays unused
        ' in both At and the result.
        IndexLoc = 1
        At(IndexLoc) = "DRABEMEX works by analyzing the graphics files captured by your system. However,"
        IndexLoc = IndexLoc + 1
        ' Every assignment is followed by an increment, so the next line lands in a fresh slot. If
        ' one increment is dropped, the following assignment overwrites this line and the result
        ' comes out one line shorter, with no error raised.
        At(IndexLoc) = "the image characteristics may not be suitable for the app, so DRABEMEX allows you to test"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "images without wasting time setting up the whole program."
        IndexLoc = IndexLoc + 1

        ' Each opening marker (ApreComando, AprePath, ApreMsg) is closed by its partner within the
        ' same element. No marked span runs across two elements, so lines can be added, removed or
        ' reordered one at a time.
        At(IndexLoc) = "Click " & ApreComando & "File" & Freccia & "Test of graphics files" & ChiudeComando & " to quickly check if the images are suitable for"
        IndexLoc = IndexLoc + 1
        ' Line breaks fall at fixed points inside sentences, so each element is one display line
        ' rather than one sentence. No element contains a newline character, so a caller that
        ' joins the array into one string has to supply its own separators.
        At(IndexLoc) = "analysis. However, the routine only provides an approximate indication of the program's"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "potential because pixel calibration is still missing. During the test you can change"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "settings of automatic mask to adapt it to the characteristics of the images."
        IndexLoc = IndexLoc + 1
        ' This paragraph follows the previous one with no empty element between them. Adding a
        ' spacer here would raise the count from 9 to 10 and move every later line one index
        ' higher.
        At(IndexLoc) = "This analysis also allows to perform a first quantitative evaluation of the positive"
        IndexLoc = IndexLoc + 1
        ' The last line is not followed by an increment, so IndexLoc now equals the number of
        ' lines written. Adding an increment after it would copy one extra slot into the result.
        At(IndexLoc) = "areas. To continue configuring the app, see " & ApreComando & "Help" & Freccia & "First steps" & ChiudeComando & "."

        ' Rit(IndexLoc) has IndexLoc + 1 slots, so its upper bound equals the line count and
        ' Rit(0) is left Nothing. For 9 lines, Rit has indices 0 to 9 with text in 1 to 9. Only
        ' slots 1 to IndexLoc are copied, so longer text left in At by an earlier call never
        ' reaches the result.
        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        ' Each call allocates a new Rit, so the caller may keep or change the returned array
        ' without touching At or the result of any later call. Rit(0) is Nothing, so a caller that
        ' walks the array from index 0 must skip or tolerate that first slot.
        Return Rit

    End Function
    ''' <summary>
    ''' Returns 12 lines, including one blank spacer.
    ''' </summary>
    Public Function APPLICATION_FEATURES_HELP() As String()

        ' Trace: five text lines fill indices 1 to 5, the spacer takes 6 and the second paragraph
        ' takes 7 to 12. IndexLoc is therefore 12 when the copy starts, and Rit has upper bound
        ' 12.
        IndexLoc = 1
        ' ProgramGlobalString and CurrentProgramVersion are read on every call, so the text always
        ' shows their current values.
        At(IndexLoc) = ProgramGlobalString & " ver. " & CurrentProgramVersion & " is a free Windows app for the quantification of Tissue Infiltrating Lymphocytes (TILs) in immunohistochemical images."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The app was created for assessment of TILs in oncology and surgical pathology; however, it can be easily adapted to other fields."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ProgramGlobalString & " divides captured images into nine tiles and obtains the density of TILs (number of TILs per mm square of tissue). Results are saved"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "in Excel or Text file format. Statistic of higher density tiles can be especially useful in case of low magnification (4x-5x) captures."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The number of sampled tiles can be changed in setup. Moreover, the program can score density according to mean, median, tertiles, and quartiles."
        IndexLoc = IndexLoc + 1

        ' An empty string is a spacer line. It takes a slot in At just like a line of text and
        ' counts toward the 25-line limit.
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ProgramGlobalString & " manages sequences of images captured by you with the software of your system. Therefore, you are not tied to a particular"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "hardware. All you need is a slide scanner or a microscope equipped with a digital camera. The software of the scanner must allow"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "to select areas of fixed or variable size within the whole slide image and save them in standard graphics files without resizing."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "A useful feature of the app is the ability to process images captured at low microscopic magnification to evaluate large areas"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "of the slide in order to get more significant results. Moreover, the use of low magnification decreases the possibility of sampling errors."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "In any case, it is recommended that the choice of fields to analyze be checked by a pathologist."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 12 lines, including one blank spacer.
    ''' </summary>
    Public Function SPECIFICATIONS_HELP() As String()

        IndexLoc = 1
        ' The limits in this sentence (six antibodies, four capture sites, 99 images) are literal
        ' text. Nothing here reads them from the program's settings, so a change to those limits
        ' does not reach this help until the string is edited.
        At(IndexLoc) = ProgramGlobalString & " manages up to six antibodies and four capture sites. Up to 99 images per antibody can be processed at each capture site."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "It is recommended to use a plan-apochromatic objective in the 4x-20x magnification range. The cell detection algorithm has been optimized"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "for low magnification (4x or 5x). Graphics files must be at least 24-bit RGB and need to be saved in Bmp, Jpeg or Tiff format."
        IndexLoc = IndexLoc + 1
        ' A menu path is written as ApreComando, then the levels joined by Freccia, then
        ' ChiudeComando. With three levels, as here, Freccia appears twice. The whole path sits
        ' inside one pair of command markers, so the marked span opens and closes on this line.
        At(IndexLoc) = "The maximum file size is regulated by the program " & ApreComando & "Setup" & Freccia & "Advanced" & Freccia & "Renamed files size" & ChiudeComando & ". The automatic detection of"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "cells has been tuned for brown chromogen and good quality images (Brown #1). If this setting does not give satisfactory results,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "for instance in case of low contrast images, try " & ApreComando & "Setup" & Freccia & "Chromogen color" & Freccia & "Brown #2" & ChiudeComando & " (See also Details in Help menu)."
        IndexLoc = IndexLoc + 1

        ' The spacer lands at index 7. The six lines before it form the first paragraph, and
        ' indices 8 to 12 form the second.
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The separation between the capture of images and their processing allows you to better plan workflow. The image capture"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "can indeed be done once and for all, while analysis can be repeated/checked/displayed at any time without the slides and"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "the microscope. You can transfer setup from one PC to another with one file, so images captured on a computer can be"
        IndexLoc = IndexLoc + 1
        ' The break here falls mid-sentence and the sentence continues at index 12, so moving
        ' either of these two lines alone would split it.
        At(IndexLoc) = "analyzed in other workstations, and shared on the Internet for remote analysis. Moreover, the app can also work on MacOS,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Linux or other OS through the installation of Windows on the free Oracle VM VirtualBox platform."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Builds the first-steps list with one of two bodies, chosen by FlagJumpCheckActivation. Both
    ''' bodies share the heading at index 1 and the blank at index 2. The False body adds eight
    ''' lines for a total of 10, and the body matched by uno adds five for a total of 7.
    ''' </summary>
    Public Function FIRST_STEPS_HELP() As String()

        ' uno is always True here, so "Case uno" matches a True flag.
        Dim uno As Boolean = True

        ' Unlike most functions here, the Select below increments before each write rather than
        ' after, because the shared blank at index 2 has no trailing increment. Any line added
        ' inside a Case must keep that increment-then-write order, or it overwrites index 2.
        IndexLoc = 1
        At(IndexLoc) = "First steps to run the app (do it once and for all):"
        IndexLoc = IndexLoc + 1
        ' IndexLoc is still 2 after this blank. If the flag matches neither Case, the copy below
        ' returns only the heading and this blank.
        At(IndexLoc) = ""
        ' Case False is tested first, so a False flag always takes the longer list. A True flag
        ' fails that test and then matches Case uno.
        Select Case FlagJumpCheckActivation
            ' Trace for False: the writes land at indices 3 to 10, with blanks at 6 and 9.
            ' IndexLoc ends at 10, so Rit has upper bound 10.
            Case False
                IndexLoc = IndexLoc + 1
                ' In this branch the first two steps are plain text and only the third is wrapped
                ' in command markers. The other branch wraps both of its steps, so the two lists
                ' differ in which lines carry markers as well as in length.
                At(IndexLoc) = "Start" & Freccia & "#1 Set folders and labels"
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = "Start" & Freccia & "#2 Calibration" & Freccia & "Edit"
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = ApreComando & "Setup" & Freccia & "Enable analysis" & ChiudeComando
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = ""
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = "Steps 1 and 2 allow to manage graphics files."
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = "Step 3 allows to analyze graphics files."
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = ""
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = "Basic tips for using the app: " & ApreComando & "Help" & Freccia & "Workflow" & ChiudeComando
            ' Trace for True: the writes land at indices 3 to 7, with blanks at 4 and 6, giving 7
            ' lines. The step labels here have two spaces after the number sign, while the other
            ' branch uses one.
            Case uno
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = ApreComando & "Start" & Freccia & "#1  Set folders and labels" & ChiudeComando
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = ""
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = ApreComando & "Start" & Freccia & "#2  Calibration" & Freccia & "Edit" & ChiudeComando
                IndexLoc = IndexLoc + 1
                At(IndexLoc) = ""
                IndexLoc = IndexLoc + 1
                ' The link text here has no colon before the markers, while the False branch
                ' writes "Basic tips for using the app: " first.
                At(IndexLoc) = "Basic tips for using the app " & ApreComando & "Help" & Freccia & "Workflow" & ChiudeComando
        End Select

        ' Rit is sized after the Select, so its bound follows whichever branch ran: 10 for the
        ' False list and 7 for the True list.
        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 23 lines, two below the buffer limit.
    ''' </summary>
    Public Function WORKFLOW_HELP() As String()

        ' Trace: the two numbered steps, four tips and their spacers fill indices 1 to 23, with
        ' blanks at 2, 6, 9, 15, 18 and 21. Three more lines would need index 26 and throw.
        IndexLoc = 1
        At(IndexLoc) = "The workflow involves two steps: the first is processing captured files, the second is analyzing processed files."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "1) " & ProgramGlobalString & " processes graphics files saved by your capture system. The app has three methods for processing"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "these files: Manual processing, Automated processing, Capture wizard. Choose the best method for your needs."
        IndexLoc = IndexLoc + 1
        ' A help topic named inside command markers, such as "Image capture overview" here,
        ' matches a topic built by another function in this module (IMAGE_CAPTURE_OVERVIEW_HELP).
        ' The link is only matching text, so renaming a topic means editing these references by
        ' hand.
        At(IndexLoc) = "See " & ApreComando & "Help" & Freccia & "Image capture overview" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' Folder names use the path markers AprePath and ChiudePath, while commands use
        ' ApreComando and ChiudeComando. This line carries both pairs, and each pair is closed
        ' before the line ends.
        At(IndexLoc) = "2) Click " & ApreComando & "Analysis" & Freccia & "Batch analysis" & ChiudeComando & " to analyze processed files. The files to analyze must be in the " & AprePath & "Image analysis" & ChiudePath
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "folder. Results will be saved in the " & AprePath & "Results" & ChiudePath & " folder."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' Tips are numbered by hand inside the strings. Inserting a tip means renumbering every
        ' tip after it, because no counter produces these numbers.
        At(IndexLoc) = "Tip #1: The first time you run DRABEMEX, you should visually check the automatic analysis operation with"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "captured images, by clicking " & ApreComando & "File" & Freccia & "Test of graphics files" & ChiudeComando & " (however, the routine can only provide an approximate"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "mask, since pixel calibration data is not still available in this context). Here you can tune settings of"
        IndexLoc = IndexLoc + 1
        ' The F1 key and the "Brown #2" setting named here are plain text. This function reads no
        ' key binding and no chromogen setting.
        At(IndexLoc) = "cell detection pressing F1 key. If positive cell mask is not working properly, set chromogen color to"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Brown #2 in the setup menu and try again."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Tip #2: It is not convenient to process the images after the capture of each case, but it is better to group"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "as many images as possible and process them all together."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Tip #3: It is recommended to rework the entire set of images simultaneously to obtain significant statistical"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "scores based on media, median, tertiles, and quartiles."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' A "." is added here in front of Ext1GlobalString and Ext2GlobalString. ExtFilesArchivi
        ' on the next line is inserted with nothing added. A change to how any of these variables
        ' is stored shows directly in the help text.
        At(IndexLoc) = "Tip #4: It is recommended to archive images and all " & ProgramGlobalString & " metadata (File extension: " & AprePath & "." & Ext1GlobalString & ChiudePath & " and " & AprePath & "." & Ext2GlobalString & ChiudePath & ") to"
        IndexLoc = IndexLoc + 1
        ' This line closes the text at index 23. It has no increment after it, so the count stays
        ' at 23.
        At(IndexLoc) = "keep complete analysis documentation " & ApreComando & "File" & Freccia & "Store analysis data" & ChiudeComando & " (Archives file extension: " & AprePath & ExtFilesArchivi & ChiudePath & ")."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 23 lines, two below the buffer limit.
    ''' </summary>
    Public Function PRELIMINARY_SETTINGS_HELP() As String()

        ' Trace: 23 lines, with blanks at 3, 5, 9, 13, 17 and 21. The final tip fills 22 and 23,
        ' which leaves two slots before the buffer limit.
        IndexLoc = 1
        At(IndexLoc) = "Prerequisite: A slide scanner or a microscope equipped with a digital camera connected to computer."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The system must capture good quality images and save them on disk in Bmp, Jpeg or Tiff format."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ProgramGlobalString & " initialization (do it once and for all):"
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The menu label here has two spaces after "#1", as in the True branch of
        ' FIRST_STEPS_HELP. The False branch of that function and CALIBRATION_HELP use one space,
        ' so a text search for the label must allow for both.
        At(IndexLoc) = ApreComando & "Start" & Freccia & "#1  Set folders and labels" & ChiudeComando & ":  (a) Set the type of graphics file (Tiff default), (b) the"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "sites of image capture (e.g., peripheral margin of tumor, mucosa, and so on), (c) the folders used"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "by the app, (d) the magnification of scanner or microscope lenses, (e) the antibodies you use."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The whole calibration path, including its last level, sits inside one marker pair on
        ' this line. The explanation then runs over indices 11 and 12 as plain text.
        At(IndexLoc) = ApreComando & "Start" & Freccia & "#2  Calibration" & Freccia & "Set" & ChiudeComando & ":  Set calibration of objectives. It is very important to perform"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "a careful calibration before proceeding, as this data will be permanently embedded in the graphics"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "files. Hint: You can calibrate only the lens you intend to use."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Tip #1: The first time you run DRABEMEX, it is recommended to visually check the automatic analysis"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "operation with the images captured by the system, by clicking " & ApreComando & "File" & Freccia & "Test of graphics files" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "This simple operation does not require initialization."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Tip #2: The previous steps can be skipped by importing setup files from another workstation"
        IndexLoc = IndexLoc + 1
        ' This line starts with the import command's markers and ends mid-sentence. The tip
        ' therefore spans indices 18 to 20, and the command stays complete on index 19.
        At(IndexLoc) = ApreComando & "File" & Freccia & "Import setup files" & ChiudeComando & ". However, in this case the PC will be able to analyze only the images"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "captured on the other computer."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' This tip repeats, in different wording, the closing sentence of SPECIFICATIONS_HELP. The
        ' two texts are separate literals, and a change to one does not reach the other.
        At(IndexLoc) = "Tip #3: DRABEMEX can also work on MacOS, Linux or other OS through the installation of Windows on the"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "free Oracle VM VirtualBox platform."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 7 lines. The first is blank, so the visible text starts at index 2.
    ''' </summary>
    Public Function BATCH_VS_VISUAL_HELP() As String()

        ' The leading blank takes index 1 before any text. The later paragraphs have no spacers
        ' between them, so the six text lines fill indices 2 to 7.
        IndexLoc = 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "In " & ApreComando & "Batch analysis" & ChiudeComando & " all selected cases are analyzed together and the results are saved to disk."
        IndexLoc = IndexLoc + 1

        ' Each analysis mode gets its own line starting with "In", with no blank element between
        ' modes.
        At(IndexLoc) = "In " & ApreComando & "Full batch analysis" & ChiudeComando & " you also obtain details of individual analyzed files."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = "In both batch analyzes the default identification of cells takes place automatically."
        IndexLoc = IndexLoc + 1

        ' This sentence runs over three elements and ends at index 7. The last element, with no
        ' increment after it, sets the count at 7.
        At(IndexLoc) = "In " & ApreComando & "Visual analysis" & ChiudeComando & " you can choose whether the identification of cells takes place automatically"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "(Automatic) or manually (Manual). The last identification type set in visual analysis of every image"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "is used in case of subsequent batch analysis."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 15 lines, including two blank spacers.
    ''' </summary>
    Public Function GLOBAL_ANALYSIS_HELP() As String()

        ' Trace: 15 lines, with blanks at 3 and 9. The intro fills 1 and 2, the detection
        ' paragraph 4 to 8, and the manual steps 10 to 15.
        IndexLoc = 1
        At(IndexLoc) = "DRABEMEX has three methods to get the density of lymphocytes (no. of lymphocytes per mm² of slide surface):"
        IndexLoc = IndexLoc + 1
        ' The angle brackets here are literal characters, not the marker variables, so this line
        ' carries no inserted markers at all.
        At(IndexLoc) = "<Visual analysis>, <Batch analysis>, and <Full Batch analysis>."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The common automatic detection algorithm has been tuned mainly for brown chromogen (Brown #1)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "If this setting " & ApreComando & "Setup" & Freccia & "Chromogen" & Freccia & "Brown #1" & ChiudeComando & " does not give good results, use Brown #2, tuning Hue,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Saturation and Lightness range. Moreover, automatic detection settings can be changed in setup."
        IndexLoc = IndexLoc + 1
        ' File extensions use the message markers ApreMsg and ChiudeMsg, a third marker pair next
        ' to the command and path pairs. Both extension spans and the folder span are closed
        ' within this line.
        At(IndexLoc) = "The results of batch analyses are saved in the " & AprePath & "Results" & ChiudePath & "folder in Excel " & ApreMsg & ".xlsx" & ChiudeMsg & " or text" & ApreMsg & ".txt" & ChiudeMsg & " file format,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "based on the presence or absence of Excel installation."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "<Visual analysis> also allows you to manually set the layer masks and/or to draw areas"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "of interest (A.O.I.) within the images:"
        IndexLoc = IndexLoc + 1
        ' Steps 1 to 3 fill indices 12 to 14. The closing instruction at 15 refers back to steps 2
        ' and 3 by number, so reordering them means editing that reference too.
        At(IndexLoc) = "1) Press " & ApreComando & "Automatic" & ChiudeComando & " / " & ApreComando & "Manual" & ChiudeComando & " button to switch between automatic and manual mode."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) Right-click on the image to activate manual mask and to display magnified window."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "3) Left-click on the colored areas of some positive lymphocytes of magnified image."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Repeat steps from 2 to 3, if you want to add or remove a color nuance to layer mask."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 13 lines.
    ''' </summary>
    Public Function VISUAL_ANALYSIS_HELP() As String()

        ' Trace: 13 lines with one blank at 3. The numbered steps 1 to 6 start at index 4, and
        ' step 6 runs from 10 through 13.
        IndexLoc = 1
        ' Repeated spaces inside this literal are kept as written in the returned element, because
        ' nothing here trims or collapses them.
        At(IndexLoc) = "In case of  <Visual analysis> " & ApreComando & "Manual" & ChiudeComando & " setting,  it is  possible to refine the layer mask  to adapt it to the  extension of some"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "morphologically typical lymphocytes adopted as standard reference (Info: The procedure does not apply to automatic masks):"
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' Steps 1 and 5 both name F5, once to open the area window and once to return, so the text
        ' presents the key as a toggle between the two windows.
        At(IndexLoc) = "1) After setting layer mask, click " & ApreComando & "Area window" & ChiudeComando & " button or press F5 key. A new window will appear."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) Right-click on the image to display magnified window."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "3) Now you have to sample representative lymphocytes by tracing rectangles containing them. In this way you will get cells"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "in range established in the setup " & ApreComando & "Setup" & Freccia & "Advanced" & Freccia & "Set lymphocyte area range" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "4) Right-click (or Esc button) to exit magnified window."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "5) Click " & ApreComando & "Masks window" & ChiudeComando & " button or press F5 key to return to the first window."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "6) Fine-tune the layer mask, obtaining a mean lymphocyte area (the values are in the text boxes at the bottom right) by approximating"
        IndexLoc = IndexLoc + 1
        ' The µ character here and the ² on the next line are part of the string literals, so the
        ' source file must be saved in an encoding that keeps them.
        At(IndexLoc) = "the area of an ideal lymphocyte (according to consolidated data, the diameter of a lymphocyte is between 7 and 10 µ, and the value"
        IndexLoc = IndexLoc + 1
        ' These areas come from π·r² for the diameters on the previous line. A 7 µ diameter gives
        ' 3.14159 × 3.5² ≈ 38.5 µ², and a 10 µ diameter gives 3.14159 × 5² ≈ 78.5 µ². If the
        ' diameter range changes, both area figures must be recalculated.
        At(IndexLoc) = "of the corresponding area is between 38.5 and 78.5 µ²). An area control signal shows the achievement of an optimal value (you"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "can change the range of control in setup). Once you have reached a satisfactory setting, you can save it to reload in similar images."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Lists the setup folder and four data folders in 7 lines with no spacer. The setup location
    ''' is at index 1, the count sentence at 2, and folders 1 to 4 at indices 3 to 7, with folder 3
    ''' running over two lines.
    ''' </summary>
    Public Function FILES_HELP() As String()

        IndexLoc = 1
        ' The folder shown is text built from "MyDocuments\" and ProgramGlobalString. No path is
        ' resolved here, so the help shows this pattern and not the user's actual documents
        ' folder.
        At(IndexLoc) = ProgramGlobalString & " stores setup files into " & AprePath & "MyDocuments\" & ProgramGlobalString & ChiudePath & " folder."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ProgramGlobalString & " saves the data files in four folders:"
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = "1) " & AprePath & "Capture in progress" & ChiudePath & ": Where you have to save the Bmp, Jpeg or Tiff files acquired by your system."
        IndexLoc = IndexLoc + 1
        ' The dot handling is the same as for the metadata tip in WORKFLOW_HELP. Here the archive
        ' extension and the metadata extensions at index 6 sit inside message markers instead of
        ' path markers.
        At(IndexLoc) = "2) " & AprePath & "Captured images" & ChiudePath & ": Where " & ProgramGlobalString & " moves captured files and stores " & ApreMsg & ExtFilesArchivi & ChiudeMsg & " archives."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "3) " & AprePath & "Image analysis" & ChiudePath & ": Where you have to put the images to be analyzed. Here " & ProgramGlobalString & " saves all metadata"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "linked to the corresponding images (File extensions: " & ApreMsg & "." & Ext1GlobalString & ChiudeMsg & " and " & ApreMsg & "." & Ext2GlobalString & ChiudeMsg & ")."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "4) " & AprePath & "Results" & ChiudePath & ": Containing the results of analyses."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Builds 17 lines of tips for stepping through images and setting masks. Navigation takes 1
    ''' and 2, a blank 3, the numbered and lettered steps 4 to 10 and a blank 11. The loose tips
    ''' take 12 to 17, with no spacer before the final save tip.
    ''' </summary>
    Public Function FORMAUTOCOUNT_TIPS_HELP() As String()

        IndexLoc = 1
        At(IndexLoc) = "Press " & ApreComando & "FORWARD" & ChiudeComando & " and " & ApreComando & "BACK" & ChiudeComando & " to manage images in a sequence of files of the same capture site."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Press " & ApreComando & "FORWARD" & ChiudeComando & " to go to the first image of the next case."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "1) Perform white balance (to begin we recommend testing the " & ApreComando & "Auto white" & ChiudeComando & " command)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) Press " & ApreComando & "Automatic" & ChiudeComando & " / " & ApreComando & "Manual" & ChiudeComando & " button to switch between automatic and manual settings of layer masks."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ApreComando & "Automatic" & ChiudeComando & " mode is a simple and efficient method. In case of " & ApreComando & "Manual" & ChiudeComando & " settings, follow the next steps:"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "A) Right-click on the image to display the magnified image."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "B) Left-click on some positive lymphocytes of the enlarged image, choosing the areas with the most"
        IndexLoc = IndexLoc + 1
        ' The two leading spaces indent this continuation under its lettered step B. They are kept
        ' in the element as written.
        At(IndexLoc) = "  representative colors."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "C) Right-click on the magnified image to display the layer mask obtained with the selection(s)."
        IndexLoc = IndexLoc + 1
        ' This spacer follows the previous line with no blank line in the code. Here the layout of
        ' the code does not mirror the spacing of the output, so count elements, not code blocks.
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = "Alt+Right-click on image to display magnified window with inverted layer mask to remove a color"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "nuance. Press " & ApreComando & "Space Bar" & ChiudeComando & " to show the blinking level mask. Click the " & ApreComando & "Tuning" & ChiudeComando & " text boxes to access"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "all color tuning commands. Set Area of Interest (A.O.I.) of 'clearing' type to remove meaningless areas"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "and areas with artifacts (see " & ApreComando & "Help" & ChiudeComando & " how to set A.O.I.)."
        IndexLoc = IndexLoc + 1

        ' No blank is written before this tip, so it follows index 15 directly and starts at 16.
        At(IndexLoc) = "Tip: Save the optimal color mask by clicking " & ApreComando & "Save masks" & ChiudeComando & ". You can then reload these settings"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "by clicking " & ApreComando & "Load masks" & ChiudeComando & "."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 9 lines. Each step is followed by a blank spacer except the last.
    ''' </summary>
    Public Function FORMSTABILO_TIPS_HELP() As String()

        ' Each step is written and then followed by a blank, which pairs indices 1-2, 3-4, 5-6 and
        ' 7-8. Step 5 lands at 9 with no blank after it, so the count is 9.
        IndexLoc = 1
        At(IndexLoc) = "1) Open magnified window with mouse right button (like in " & ApreComando & "Layer mask and lymphocyte density" & ChiudeComando & " form)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = "2) Now trace a rectangle, moving mouse with left button pressed, including one ore more lymphocytes."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1

        ' The size range mentioned in this step is only named in the text. This function reads no
        ' range setting.
        At(IndexLoc) = "3) The average cell area in the established size range will be calculated."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = "4) You can trace more rectangles in the same magnified window."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = "5) Close magnified window with mouse right button."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 12 lines, including two blank spacers.
    ''' </summary>
    Public Function FORMUNILABELS_TIPS_HELP() As String()

        ' Trace: 12 lines, with blanks at 4 and 10. Point 1 fills 1 to 3, point 2 with its
        ' reference fills 5 to 9, and point 3 fills 11 and 12.
        IndexLoc = 1
        At(IndexLoc) = "1) The site label is a two-character string used to identify the file that is renamed based on the site of captured"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "images on the slide. For example, to report the image capture in the mucosa, you could use the " & ApreMsg & "MC" & ChiudeMsg & " string or"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "the " & ApreMsg & "MU" & ChiudeMsg & " string or any other two-character string that has meaning for you to identify the capture location."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) You could use site labels according to Galon et al."
        IndexLoc = IndexLoc + 1
        ' The message markers wrap only each two-character code, so the codes are marked apart
        ' from their meanings on the same line.
        At(IndexLoc) = ApreMsg & "CT" & ChiudeMsg & "= Center of the Tumor; " & ApreMsg & "IM" & ChiudeMsg & "= Invasive Margin"
        IndexLoc = IndexLoc + 1
        ' A literature reference is split over three elements, indices 7 to 9. The first of them
        ' ends with a trailing space, which is kept as written.
        At(IndexLoc) = "Galon J, Costes A, Sanchez-Cabo F, et al. "
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Type, density, and location of immune cells within human colorectal tumors predict clinical outcome."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Science 2006;313:1960–1964"
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The rule stated here, that the first site label cannot be empty, is only text. Nothing
        ' in this function checks any label.
        At(IndexLoc) = "3) The first site label can not be empty. In case your analysis does not have specific capture sites, you must still"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "fill the first site label with a string (for example with " & ApreMsg & "NS" & ChiudeMsg & "= No specific Site)."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 6 lines. This text uses TitoloSinteticoProgramma for the program name, while the
    ''' other texts here use ProgramGlobalString.
    ''' </summary>
    Public Function LEGAL_STATEMENT_HELP() As String()

        ' Trace: 6 lines with no blanks. The statement is one paragraph broken at fixed points
        ' across indices 1 to 6.
        IndexLoc = 1
        ' The version is read from CurrentProgramVersion at call time, both here and in
        ' APPLICATION_FEATURES_HELP, so the two texts show the same version whenever they are
        ' built.
        At(IndexLoc) = TitoloSinteticoProgramma & " ver. " & CurrentProgramVersion & " is provided 'as is' without warranty of any kind."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "It is to be used for Research Purposes only and for no other purpose. The term"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "'Research Purposes' means scientific research programs directly under the user's"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "control, which are specifically directed to the purposes of internal research and"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "not for any Commercial Purpose. You can use application results in accordance with"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "this legal statement."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 9 lines, including two blank spacers.
    ''' </summary>
    Public Function FOLDERS_AND_LABELS_HELP() As String()

        ' Trace: 9 lines, with blanks at 2 and 4. The numbered sections 1 to 5 fill indices 5 to
        ' 9.
        IndexLoc = 1
        At(IndexLoc) = "This window include all main settings with the exception of the calibration of the objectives."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "You must complete all the following sections to use the program:"
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The drive and the default file type in items 1 and 2 are literal text. Neither is read
        ' from the current settings, unlike the file type that FORMWIZARD4_HELP reads from
        ' ActiveFileExt.
        At(IndexLoc) = "1) The folders used by the program (default drive is: C\)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) The type of input graphics files (tiff default)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "3) The labels of the magnification of objectives used to capture the images."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "4) The labels of the antibodies used for the preparation of immunohistochemical slides."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "5) The labels of the acquisition area of the images " & ApreMsg & "Sites of capture" & ChiudeMsg & "."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 4 lines. The last line ends with a trailing space, which is kept in the returned
    ''' element.
    ''' </summary>
    Public Function FORMWIZARD1_HELP() As String()

        ' Four lines with no blank elements fill indices 1 to 4, and the last of them sets
        ' IndexLoc to 4.
        IndexLoc = 1
        At(IndexLoc) = "First, you need to set the name of the case. The new name describes archive data, antibody,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "site of capture, and magnification. Each name starts with a prefix composed of year, flag,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "and progressive number. To form the prefix, use the same data identifying the slide you"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "are capturing. Use the char flag to identify data better in case of different series. "


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 2 lines.
    ''' </summary>
    Public Function FORMWIZARD2_HELP() As String()

        ' This is the shortest text in the module. IndexLoc reaches 2, so Rit has upper bound 2
        ' with text in slots 1 and 2.
        IndexLoc = 1
        At(IndexLoc) = "You have to set the antibody of the slide you are"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "capturing. All next steps are related to this slide."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 8 lines. The first is blank, so the visible text starts at index 2.
    ''' </summary>
    Public Function FORMWIZARD3_HELP() As String()

        ' Trace: 8 lines. The blank is at 1, the first paragraph fills 2 to 4, the second blank is
        ' at 5, and the second paragraph fills 6 to 8.
        IndexLoc = 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "On the left you need to set the number of fields to be captured in the slide (No. of images)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "You can add images to the sequence of images of a previous case by placing the number"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "of the first free image in the text box on the right (sequence start no.)."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The renaming by file time described here is only text. This function sorts and renames
        ' nothing.
        At(IndexLoc) = "In the next window you will be asked to capture these fields and save them to disk. It does"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "not matter the name of these files, because the app will sort them and rename all according"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "to file time. The right order of saving files is obviously essential."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 8 lines.
    ''' </summary>
    Public Function FORMWIZARD4_HELP() As String()

        ' Eight lines with no blank elements. The paragraphs are separated only by their content,
        ' so the result has no spacer to split on.
        IndexLoc = 1
        At(IndexLoc) = "You have to capture all the fields of the slide at once, following the order"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "given by the sequence of the sites (first all the images of the first site, etc.)."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = "Minimize the window while capturing / saving the fields selected by you with"
        IndexLoc = IndexLoc + 1
        ' ActiveFileExt is read and converted to upper case on every call, so this line follows
        ' the current file type setting.
        At(IndexLoc) = "your system (scanner or camera). The file format must be set to " & ApreMsg & UCase(ActiveFileExt) & ChiudeMsg & "."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The automatic analysis will be performed if the checkbox has been selected."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "(not recommended in the routine use as it slows down the capture)."
        IndexLoc = IndexLoc + 1

        ' The INFO note fills indices 7 and 8. The last line has no increment after it, which
        ' fixes the count at 8.
        At(IndexLoc) = "INFO: Do not modify the microscope light during the capture session, since"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "the uniformity of the lighting enhances the quality of the processing."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 15 lines, including one blank spacer.
    ''' </summary>
    Public Function CALIBRATION_HELP() As String()

        ' Trace: 15 lines with one blank at index 2. The numbered steps 1 to 4 occupy 3 to 9, and
        ' the notes that follow run to 15.
        IndexLoc = 1
        At(IndexLoc) = "Prerequisite: A stage micrometer or a slide with a grid of known dimensions is required."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "1) Set the chosen lens of the image capture system (camera or slide scanner)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) Capture an image of micrometer grid of the calibration slide for horizontal (X Axis) calibration, or scan the whole"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "calibration slide and then select the area with the micrometer. Save file in " & AprePath & "Capture in progress" & ChiudePath & " folder using the"
        IndexLoc = IndexLoc + 1
        ' This menu path has three levels, with Freccia between each one, and a single space after
        ' "#1", unlike the label in PRELIMINARY_SETTINGS_HELP.
        At(IndexLoc) = "graphics file format set in " & ApreComando & "Start" & Freccia & "#1 Set folders and labels" & Freccia & "Graphics file type" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "3)" & ApreComando & "Load image for horizontal calibration" & ChiudeComando & " in the calibration menu and load the file you just saved."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "4) Set the first and the last point of a horizontal line along micrometer grid using the left mouse button, write down"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "the micron number of the line length and enter this number in the following input box to get the pixel length."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The micrometer axis must be strictly parallel to the horizontal axis and it is advisable to draw a line as long as"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "possible to improve the accuracy of the calibration. Since the photodiodes in the digital sensor generally have"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "square shape, the size of the Y pixel is automatically set equal to the X pixel. Besides, you could also set the Y axis"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "from an image, capturing an image of the calibration medium positioned vertically and repeating the above procedure"
        IndexLoc = IndexLoc + 1
        ' "Steps 2 to 4" points to the numbered lines that begin at indices 4, 7 and 8.
        ' Renumbering the steps means updating this text by hand.
        At(IndexLoc) = "(steps 2 to 4) for Y Axis."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Information: captured images can have different sizes but must always have the same dpi."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 15 lines, including one blank spacer.
    ''' </summary>
    Public Function FORMAOI_HELP() As String()

        ' Trace: 15 lines. Eight descriptive lines fill 1 to 8, the blank is at 9, and six bullet
        ' lines fill 10 to 15.
        IndexLoc = 1
        At(IndexLoc) = "<Visual analysis> allows to set areas of interest (A.O.I.) or to remove artifacts from images."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The areas of interest set in <Visual analysis> are also maintained in batch analyses."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "DRABEMEX manages two kinds of A.O.I.: Normal and Clearing."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The normal A.O.I. can be 'including' (that is, the analysis is performed only within it)"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "or 'excluding' (that is, the analysis is performed only outside it)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The clearing A.O.I. creates a mask that permanently removes the selected area; it"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "has been designed to erase artifacts or non-significant areas."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "In case of overlapping A.O.I. of different type, the former overrides the latter."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' Each bullet starts with "- " inside its own string and takes exactly one element. Adding
        ' a bullet adds one line toward the 25-line limit.
        At(IndexLoc) = "- Activate an A.O.I. drawing with " & ApreComando & "Drawing" & ChiudeComando & " button or mouse right click."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "- Set a point of an A.O.I. with mouse left button + Ctrl key."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "- Draw an A.O.I. moving the mouse while holding left button."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "- Draw an A.O.I. on image edge moving the mouse while holding left button + Ctrl key."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "- Automatically close an A.O.I. reaching the starting point of the track."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "- Left click on an A.O.I. to change A.O.I. type between normal and clearing."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 12 lines, including three blank spacers.
    ''' </summary>
    Public Function IMAGE_CAPTURE_OVERVIEW_HELP() As String()

        ' Trace: 12 lines. The intro fills 1 to 5, method A is at 7, method B at 9 and 10, and
        ' method C at 12, with blanks at 6, 8 and 11.
        IndexLoc = 1
        At(IndexLoc) = ProgramGlobalString & " does not capture images by itself, so you must capture images with the software of your system,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "saving corresponding graphics files on disk in Bmp, Jpeg or Tiff format. Size of captured images can"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "be variable, while resolution must be constant. First, " & ProgramGlobalString & " needs to process and rename captured files."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Only the processed files are suitable for subsequent analysis by the app. " & ProgramGlobalString & " has three methods to"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "process files according to your needs:"
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The three methods named in A to C each have their own text. MANUAL_RENAMING_HELP,
        ' AUTOMATED_RENAMING_HELP and CAPTURE_WIZARD_HELP open with the same capture sentence and
        ' then name their method in command markers.
        At(IndexLoc) = "A) " & ApreComando & "Manual processing" & ChiudeComando & " is the best way to process previously captured images."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "B) " & ApreComando & "Automated processing" & ChiudeComando & " is the fastest way in which " & ProgramGlobalString & " follows the capture and saving"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "of images on disk, because you complete the management of a slide in one step."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "C) " & ApreComando & "Capture wizard" & ChiudeComando & " accompanies you step by step in capturing images and processing files."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 23 lines, two below the buffer limit.
    ''' </summary>
    Public Function AUTOMATED_RENAMING_HELP() As String()

        ' Trace: 23 lines, with blanks at 7 and 17. Steps 1 to 6 fill 8 to 16, and the shared
        ' block on renamed files fills 18 to 23.
        IndexLoc = 1
        ' The trailing space is kept in the element, and the sentence continues at index 2. A
        ' caller that joins the elements with no separator gets a space here, but not between the
        ' other lines.
        At(IndexLoc) = ProgramGlobalString & " does not capture images by itself, so you must capture images with the software of your system, saving corresponding "
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "graphics files on disk in Bmp, Jpeg or Tiff format."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ApreComando & "Automated processing" & ChiudeComando & "is the fastest way in which " & ProgramGlobalString & " follows the capture and saving of images on disk, progressively"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "processing and renaming the saved files, because you complete the management of one slide in a single step. To do this,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "it is necessary to establish in advance the number of images of each capture site, clicking <Automation setup>: here you"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "have to set the number of images per antibody and per site of capture."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The folder names in steps 1 and 2 are written in angle brackets as plain text. They are
        ' not wrapped in AprePath and ChiudePath as in WORKFLOW_HELP and FILES_HELP.
        At(IndexLoc) = "1) Capture images in all sites of an antibody slide saving to <Capture in progress> folder or copy previously captured files in"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "all slide sites to <Capture in progress> folder (the saving time of the files must be in the same order indicated in the"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "automation sequence)."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) Click " & ApreComando & "Refresh" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "3) Enter archive data " & ApreComando & "Set data" & ChiudeComando & " and set the name of the antibody."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "4) Press " & ApreComando & "RENAME FILES" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1
        ' Step 5 is word for word the same as step 5 in MANUAL_RENAMING_HELP, while step 6
        ' differs. The two literals are independent.
        At(IndexLoc) = "5) A new window will show the names of the old files next to the new names; here you can change the order of association by"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "selecting a file in the list on the left."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "6) Return to step 1 to process the slide of another antibody."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The same five lines of text about renamed files, notes and lighting also appear in
        ' MANUAL_RENAMING_HELP and CAPTURE_WIZARD_HELP. A wording change here needs the same
        ' change in both.
        At(IndexLoc) = "RENAMED FILES DATA: The names of the new files describe archive data, antibody, site of capture and magnification."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The name of each renamed file starts with a prefix consisting of year, flag and progressive number. To form the prefix,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "use the same data of the slide you are capturing. Use the char flag to identify data better in case of different series."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "You can add a note (max. 3000 characters) to any sequence of captured files. The note can be reviewed later during analysis."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Info: Do not change the light of the microscope during the capture, as uniformity of brightness improves the quality of"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "analysis."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 20 lines, including two blank spacers.
    ''' </summary>
    Public Function MANUAL_RENAMING_HELP() As String()

        ' Trace: 20 lines, with blanks at 5 and 14. Steps 1 to 6 fill 6 to 13, and the shared
        ' block on renamed files fills 15 to 20.
        IndexLoc = 1
        At(IndexLoc) = ProgramGlobalString & " does not capture images by itself, so you must capture images with the software of your system, saving corresponding "
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "graphics files on disk in Bmp, Jpeg or Tiff format."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = ApreComando & "Manual processing" & ChiudeComando & " is the best way to process previously captured images, where you set the number of images captured"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "for each site of the slide of an antibody."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "1) Copy previously captured files in a slide site to <Capture in progress> folder, or capture images in a slide site saving to"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "<Capture in progress> folder."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "2) Click " & ApreComando & "Refresh" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1
        ' Step 3 here asks for two settings more than step 3 of AUTOMATED_RENAMING_HELP, the site
        ' and the number of images. The automated text has those counts set in advance in its own
        ' intro.
        At(IndexLoc) = "3) Enter archive data " & ApreComando & "Set data" & ChiudeComando & ", set the name of the antibody, set the site, and set the No. of images captured in the site."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "4) Press " & ApreComando & "RENAME FILES" & ChiudeComando & "."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "5) A new window will show the names of the old files next to the new names; here you can change the order of association by"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "selecting a file in the list on the left."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "6) Return to step 1 to process another site of the same antibody or a new antibody."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' The shared block takes six elements, indices 15 to 20 here. The same block takes 18 to
        ' 23 in AUTOMATED_RENAMING_HELP and 5 to 10 in CAPTURE_WIZARD_HELP.
        At(IndexLoc) = "RENAMED FILES DATA: The names of the new files describe archive data, antibody, site of capture and magnification."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The name of each renamed file starts with a prefix consisting of year, flag and progressive number. To form the prefix,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "use the same data of the slide you are capturing. Use the char flag to identify data better in case of different series."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "You can add a note (max. 3000 characters) to any sequence of captured files. The note can be reviewed later during analysis."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Info: Do not change the light of the microscope during the capture, as uniformity of brightness improves the quality of"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "analysis."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 10 lines, including one blank spacer.
    ''' </summary>
    Public Function CAPTURE_WIZARD_HELP() As String()

        ' Trace: 10 lines. The intro fills 1 to 3, the blank is at 4, and the shared block on
        ' renamed files fills 5 to 10.
        IndexLoc = 1
        At(IndexLoc) = ProgramGlobalString & " does not capture images by itself, so you must capture images with the software of your system, saving corresponding "
        IndexLoc = IndexLoc + 1
        ' The wizard name opens and closes its command markers in the middle of this line, while
        ' the sentence runs on to index 3.
        At(IndexLoc) = "graphics files on disk in Bmp, Jpeg or Tiff format. " & ApreComando & "Capture wizard" & ChiudeComando & "accompanies you step by step in capturing images and"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "managing files. Every page of the procedure has an exhaustive help."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "RENAMED FILES DATA: The names of the new files describe archive data, antibody, site of capture and magnification."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "The name of each renamed file starts with a prefix consisting of year, flag and progressive number. To form the prefix,"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "use the same data of the slide you are capturing. Use the char flag to identify data better in case of different series."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "You can add a note (max. 3000 characters) to any sequence of captured files. The note can be reviewed later during analysis."
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "Info: Do not change the light of the microscope during the capture, as uniformity of brightness improves the quality of"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "analysis."


        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 4 lines when FlagCromogeno is 0 or 2, and 3 lines for any other value. The first and
    ''' last lines are blank in both cases.
    ''' </summary>
    Public Function SCELTA_MINI_HELP() As String()

        IndexLoc = 1
        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' No increment follows this line. The next write is preceded by its own increment, either
        ' inside the If or after it, so the counter moves exactly once for each line added on both
        ' paths.
        At(IndexLoc) = "Press the yellow buttons to adjust the detection of positive cells (easiest and fastest method)."
        ' The preset sentence is added only for FlagCromogeno values 0 and 2. Or evaluates both
        ' comparisons, which here gives the same result as OrElse.
        If FlagCromogeno = 0 Or FlagCromogeno = 2 Then
            ' This increment sits inside the If, so for any other FlagCromogeno value, such as 1,
            ' the preset line is never written. At(3) then gets the spacer instead, and any older
            ' text left at At(4) is not copied.
            IndexLoc = IndexLoc + 1
            At(IndexLoc) = "You can also store the best setting by saving it in a preset. The program manages up to 6 presets."
        End If
        IndexLoc = IndexLoc + 1
        ' The closing blank spacer counts as a line, so it lands at index 3 or 4 depending on the
        ' condition above.
        At(IndexLoc) = ""


        ' Trace with FlagCromogeno = 2: IndexLoc goes 1, 2, then 3 in the If and 4 for the spacer,
        ' so Rit has bound 4. With FlagCromogeno = 1 it goes 1, 2, 3, so Rit has bound 3.
        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function
    ''' <summary>
    ''' Returns 12 lines, including one blank spacer.
    ''' </summary>
    Public Function ACTIVATION_HELP() As String()


        ' Trace: 12 lines with one blank at 6. The first paragraph fills 1 to 5, and the
        ' instructions for sending the code and activating fill 7 to 12.
        IndexLoc = 1
        At(IndexLoc) = ProgramGlobalString & " can be easily activated free of charge " & ApreComando & "Setup" & Freccia & "Enable analysis" & ChiudeComando & ". The full analysis only works"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "in the activated version of the program, but there is an exception because in the image capture"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "phase it is possible to automatically analyze the newly renamed files from time to time. It was decided"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "to activate " & ProgramGlobalString & ", though it is free, to track app installations to better support problems and to pick up"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "suggestions for improvement."
        IndexLoc = IndexLoc + 1

        At(IndexLoc) = ""
        IndexLoc = IndexLoc + 1
        ' StringaEmailGlobal is inserted as it stands when this line is built.
        At(IndexLoc) = "Click " & ApreComando & "Save hardware code" & ChiudeComando & " and send output file to " & StringaEmailGlobal
        IndexLoc = IndexLoc + 1
        ' The character counts in this sentence (24 = 12 + 12) are plain text. Nothing in this
        ' function checks the length of an activation code.
        At(IndexLoc) = "The activation code you will receive via email is a text file of twenty-four characters, consisting of"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "twelve characters of <hardware> code and twelve characters of <software> code. You can print"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "the file and enter the software code from the keyboard in the text box of the activation module, or"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "click " & ApreComando & "Load activation file" & ChiudeComando & " to activate the program with the file. There is no limit to the number of"
        IndexLoc = IndexLoc + 1
        At(IndexLoc) = "activation files you can get. In this way it is possible to install the program on many workstations."

        Dim Rit(IndexLoc) As String
        For p As Integer = 1 To IndexLoc
            Rit(p) = At(p)
        Next

        Return Rit

    End Function


End Module
