Partial Class AutoMorf
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutoMorf))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._MenuFile_12 = New System.Windows.Forms.MenuItem()
        Me._MenuFile_13 = New System.Windows.Forms.MenuItem()
        Me._MenuPrin_1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem52 = New System.Windows.Forms.MenuItem()
        Me.MenuItem53 = New System.Windows.Forms.MenuItem()
        Me.MenuItem185 = New System.Windows.Forms.MenuItem()
        Me.MenuItem184 = New System.Windows.Forms.MenuItem()
        Me.MenuItem186 = New System.Windows.Forms.MenuItem()
        Me.MenuItem98 = New System.Windows.Forms.MenuItem()
        Me.MenuItem39 = New System.Windows.Forms.MenuItem()
        Me.MenuItem41 = New System.Windows.Forms.MenuItem()
        Me._MenuPrin_3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem57 = New System.Windows.Forms.MenuItem()
        Me.MenuItem167 = New System.Windows.Forms.MenuItem()
        Me.MenuItem42 = New System.Windows.Forms.MenuItem()
        Me.MenuItem232 = New System.Windows.Forms.MenuItem()
        Me.MenuItem233 = New System.Windows.Forms.MenuItem()
        Me.MenuItem235 = New System.Windows.Forms.MenuItem()
        Me.MenuItem234 = New System.Windows.Forms.MenuItem()
        Me.MenuItem65 = New System.Windows.Forms.MenuItem()
        Me.MenuItem226 = New System.Windows.Forms.MenuItem()
        Me.MenuItem66 = New System.Windows.Forms.MenuItem()
        Me.MenuItem72 = New System.Windows.Forms.MenuItem()
        Me.MenuItem78 = New System.Windows.Forms.MenuItem()
        Me.MenuItem84 = New System.Windows.Forms.MenuItem()
        Me.MenuItem90 = New System.Windows.Forms.MenuItem()
        Me.MenuItem96 = New System.Windows.Forms.MenuItem()
        Me.MenuItem169 = New System.Windows.Forms.MenuItem()
        Me.MenuItem170 = New System.Windows.Forms.MenuItem()
        Me.MenuItem171 = New System.Windows.Forms.MenuItem()
        Me.MenuItem164 = New System.Windows.Forms.MenuItem()
        Me.MenuItem216 = New System.Windows.Forms.MenuItem()
        Me.MenuItem217 = New System.Windows.Forms.MenuItem()
        Me._MenuSett_9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem55 = New System.Windows.Forms.MenuItem()
        Me._MenuSett_20 = New System.Windows.Forms.MenuItem()
        Me.MenuItem241 = New System.Windows.Forms.MenuItem()
        Me.MenuItem242 = New System.Windows.Forms.MenuItem()
        Me.MenuItem243 = New System.Windows.Forms.MenuItem()
        Me.MenuItem142 = New System.Windows.Forms.MenuItem()
        Me.MenuItem149 = New System.Windows.Forms.MenuItem()
        Me.MenuItem230 = New System.Windows.Forms.MenuItem()
        Me.MenuItem254 = New System.Windows.Forms.MenuItem()
        Me.MenuItem257 = New System.Windows.Forms.MenuItem()
        Me.MenuItem255 = New System.Windows.Forms.MenuItem()
        Me.MenuItem256 = New System.Windows.Forms.MenuItem()
        Me.MenuItem260 = New System.Windows.Forms.MenuItem()
        Me.MenuItem263 = New System.Windows.Forms.MenuItem()
        Me.MenuItem264 = New System.Windows.Forms.MenuItem()
        Me.MenuItem265 = New System.Windows.Forms.MenuItem()
        Me.MenuItem266 = New System.Windows.Forms.MenuItem()
        Me.MenuItem267 = New System.Windows.Forms.MenuItem()
        Me.MenuItem268 = New System.Windows.Forms.MenuItem()
        Me.MenuItem269 = New System.Windows.Forms.MenuItem()
        Me.MenuItem270 = New System.Windows.Forms.MenuItem()
        Me.MenuItem271 = New System.Windows.Forms.MenuItem()
        Me.MenuItem272 = New System.Windows.Forms.MenuItem()
        Me.MenuItem273 = New System.Windows.Forms.MenuItem()
        Me.MenuItem259 = New System.Windows.Forms.MenuItem()
        Me.MenuItem237 = New System.Windows.Forms.MenuItem()
        Me.MenuItem261 = New System.Windows.Forms.MenuItem()
        Me.MenuItem258 = New System.Windows.Forms.MenuItem()
        Me.MenuItem236 = New System.Windows.Forms.MenuItem()
        Me.MenuItem211 = New System.Windows.Forms.MenuItem()
        Me.MenuItem212 = New System.Windows.Forms.MenuItem()
        Me.MenuItem213 = New System.Windows.Forms.MenuItem()
        Me.MenuItem214 = New System.Windows.Forms.MenuItem()
        Me.MenuItem43 = New System.Windows.Forms.MenuItem()
        Me.MenuItem143 = New System.Windows.Forms.MenuItem()
        Me.MenuItem180 = New System.Windows.Forms.MenuItem()
        Me.MenuItem182 = New System.Windows.Forms.MenuItem()
        Me.MenuItem183 = New System.Windows.Forms.MenuItem()
        Me.MenuItem192 = New System.Windows.Forms.MenuItem()
        Me.MenuItem227 = New System.Windows.Forms.MenuItem()
        Me.MenuItem181 = New System.Windows.Forms.MenuItem()
        Me.MenuItem193 = New System.Windows.Forms.MenuItem()
        Me.MenuItem194 = New System.Windows.Forms.MenuItem()
        Me.MenuItem195 = New System.Windows.Forms.MenuItem()
        Me.MenuItem196 = New System.Windows.Forms.MenuItem()
        Me.MenuItem218 = New System.Windows.Forms.MenuItem()
        Me.MenuItem199 = New System.Windows.Forms.MenuItem()
        Me.MenuItem154 = New System.Windows.Forms.MenuItem()
        Me.MenuItem155 = New System.Windows.Forms.MenuItem()
        Me.MenuItem156 = New System.Windows.Forms.MenuItem()
        Me.MenuItem240 = New System.Windows.Forms.MenuItem()
        Me.MenuItem244 = New System.Windows.Forms.MenuItem()
        Me.MenuItem245 = New System.Windows.Forms.MenuItem()
        Me._VCheck_3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem150 = New System.Windows.Forms.MenuItem()
        Me.MenuItem152 = New System.Windows.Forms.MenuItem()
        Me.MenuItem151 = New System.Windows.Forms.MenuItem()
        Me.MenuItem50 = New System.Windows.Forms.MenuItem()
        Me.MenuItem173 = New System.Windows.Forms.MenuItem()
        Me.MenuItem176 = New System.Windows.Forms.MenuItem()
        Me.MenuItem177 = New System.Windows.Forms.MenuItem()
        Me.MenuItem178 = New System.Windows.Forms.MenuItem()
        Me.MenuItem174 = New System.Windows.Forms.MenuItem()
        Me.MenuItem175 = New System.Windows.Forms.MenuItem()
        Me.MenuItem172 = New System.Windows.Forms.MenuItem()
        Me.MenuItemImageAdjustments = New System.Windows.Forms.MenuItem()
        Me.MenuItem197 = New System.Windows.Forms.MenuItem()
        Me.MenuItem228 = New System.Windows.Forms.MenuItem()
        Me.MenuItem229 = New System.Windows.Forms.MenuItem()
        Me.MenuItem238 = New System.Windows.Forms.MenuItem()
        Me.MenuItemTilesNumber = New System.Windows.Forms.MenuItem()
        Me.MenuItem274 = New System.Windows.Forms.MenuItem()
        Me.MenuCropBorders = New System.Windows.Forms.MenuItem()
        Me.MenuPeripheralBlackBackground = New System.Windows.Forms.MenuItem()
        Me.MenuPeripheralWhiteBackground = New System.Windows.Forms.MenuItem()
        Me.MenuItem219 = New System.Windows.Forms.MenuItem()
        Me.MenuItem205 = New System.Windows.Forms.MenuItem()
        Me.MenuItem162 = New System.Windows.Forms.MenuItem()
        Me.MenuItem160 = New System.Windows.Forms.MenuItem()
        Me.MenuItem60 = New System.Windows.Forms.MenuItem()
        Me.MenuItem56 = New System.Windows.Forms.MenuItem()
        Me.MenuItem126 = New System.Windows.Forms.MenuItem()
        Me.MenuItem248 = New System.Windows.Forms.MenuItem()
        Me.MenuItem249 = New System.Windows.Forms.MenuItem()
        Me.MenuItem250 = New System.Windows.Forms.MenuItem()
        Me.MenuItem251 = New System.Windows.Forms.MenuItem()
        Me.MenuItem54 = New System.Windows.Forms.MenuItem()
        Me.MenuItem223 = New System.Windows.Forms.MenuItem()
        Me.MenuItem224 = New System.Windows.Forms.MenuItem()
        Me.MenuItem225 = New System.Windows.Forms.MenuItem()
        Me.MenuItem51 = New System.Windows.Forms.MenuItem()
        Me._MenuPrin_4 = New System.Windows.Forms.MenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem252 = New System.Windows.Forms.MenuItem()
        Me.MenuItem188 = New System.Windows.Forms.MenuItem()
        Me.MenuItem187 = New System.Windows.Forms.MenuItem()
        Me.MenuManageImages = New System.Windows.Forms.MenuItem()
        Me.MenuItem35 = New System.Windows.Forms.MenuItem()
        Me.MenuItem59 = New System.Windows.Forms.MenuItem()
        Me.MenuItem34 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem215 = New System.Windows.Forms.MenuItem()
        Me.MenuItem231 = New System.Windows.Forms.MenuItem()
        Me.MenuItem44 = New System.Windows.Forms.MenuItem()
        Me.MenuItem280 = New System.Windows.Forms.MenuItem()
        Me.MenuItem281 = New System.Windows.Forms.MenuItem()
        Me.MenuItem47 = New System.Windows.Forms.MenuItem()
        Me.MenuItem141 = New System.Windows.Forms.MenuItem()
        Me.MenuItem201 = New System.Windows.Forms.MenuItem()
        Me.MenuItem48 = New System.Windows.Forms.MenuItem()
        Me.MenuItem165 = New System.Windows.Forms.MenuItem()
        Me.MenuItem220 = New System.Windows.Forms.MenuItem()
        Me.MenuItem46 = New System.Windows.Forms.MenuItem()
        Me.MenuItem49 = New System.Windows.Forms.MenuItem()
        Me.MenuItem246 = New System.Windows.Forms.MenuItem()
        Me.MenuItem247 = New System.Windows.Forms.MenuItem()
        Me.MenuItem200 = New System.Windows.Forms.MenuItem()
        Me.MenuItem45 = New System.Windows.Forms.MenuItem()
        Me.MenuItem140 = New System.Windows.Forms.MenuItem()
        Me.MenuItem36 = New System.Windows.Forms.MenuItem()
        Me.MenuItem58 = New System.Windows.Forms.MenuItem()
        Me.MenuItem33 = New System.Windows.Forms.MenuItem()
        Me.MenuItem37 = New System.Windows.Forms.MenuItem()
        Me.MenuItem38 = New System.Windows.Forms.MenuItem()
        Me.MenuItem253 = New System.Windows.Forms.MenuItem()
        Me.MenuItem40 = New System.Windows.Forms.MenuItem()
        Me.MenuItem262 = New System.Windows.Forms.MenuItem()
        Me.MenuItem202 = New System.Windows.Forms.MenuItem()
        Me.MenuItem189 = New System.Windows.Forms.MenuItem()
        Me.MenuItem191 = New System.Windows.Forms.MenuItem()
        Me.MenuItem198 = New System.Windows.Forms.MenuItem()
        Me.MenuItem190 = New System.Windows.Forms.MenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_MenuFile_12
        '
        Me._MenuFile_12.Index = 8
        Me._MenuFile_12.Text = "-"
        '
        '_MenuFile_13
        '
        Me._MenuFile_13.Index = 9
        Me._MenuFile_13.Text = "Exit"
        '
        '_MenuPrin_1
        '
        Me._MenuPrin_1.Index = 0
        Me._MenuPrin_1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem52, Me.MenuItem53, Me.MenuItem185, Me.MenuItem184, Me.MenuItem186, Me.MenuItem98, Me.MenuItem39, Me.MenuItem41, Me._MenuFile_12, Me._MenuFile_13})
        Me._MenuPrin_1.Text = "&File"
        '
        'MenuItem52
        '
        Me.MenuItem52.Index = 0
        Me.MenuItem52.Text = "Test of graphics files"
        '
        'MenuItem53
        '
        Me.MenuItem53.Index = 1
        Me.MenuItem53.Text = "-"
        '
        'MenuItem185
        '
        Me.MenuItem185.Index = 2
        Me.MenuItem185.Text = "Backup setup files"
        '
        'MenuItem184
        '
        Me.MenuItem184.Index = 3
        Me.MenuItem184.Text = "Export setup files"
        '
        'MenuItem186
        '
        Me.MenuItem186.Index = 4
        Me.MenuItem186.Text = "Import setup files"
        '
        'MenuItem98
        '
        Me.MenuItem98.Index = 5
        Me.MenuItem98.Text = "-"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 6
        Me.MenuItem39.Text = "Store analysis data"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 7
        Me.MenuItem41.Text = "Recover stored analysis data"
        '
        '_MenuPrin_3
        '
        Me._MenuPrin_3.Index = 4
        Me._MenuPrin_3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem57, Me.MenuItem167, Me.MenuItem42, Me.MenuItem232, Me.MenuItem65, Me.MenuItem169, Me.MenuItem164, Me._MenuSett_9, Me.MenuItem55, Me._MenuSett_20})
        Me._MenuPrin_3.Text = "Setup"
        '
        'MenuItem57
        '
        Me.MenuItem57.Index = 0
        Me.MenuItem57.Text = "Set background"
        Me.MenuItem57.Visible = False
        '
        'MenuItem167
        '
        Me.MenuItem167.Index = 1
        Me.MenuItem167.Text = "Enable analysis"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 2
        Me.MenuItem42.Text = "Change drive letter"
        '
        'MenuItem232
        '
        Me.MenuItem232.Index = 3
        Me.MenuItem232.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem233, Me.MenuItem235, Me.MenuItem234})
        Me.MenuItem232.Text = "Chromogen color"
        '
        'MenuItem233
        '
        Me.MenuItem233.Index = 0
        Me.MenuItem233.Text = "Brown #1 (default)"
        '
        'MenuItem235
        '
        Me.MenuItem235.Index = 1
        Me.MenuItem235.Text = "Brown #2"
        '
        'MenuItem234
        '
        Me.MenuItem234.Index = 2
        Me.MenuItem234.Text = "Red / Other"
        '
        'MenuItem65
        '
        Me.MenuItem65.Index = 4
        Me.MenuItem65.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem226, Me.MenuItem66, Me.MenuItem72, Me.MenuItem78, Me.MenuItem84, Me.MenuItem90, Me.MenuItem96})
        Me.MenuItem65.Text = "Default calibration at start-up"
        '
        'MenuItem226
        '
        Me.MenuItem226.Index = 0
        Me.MenuItem226.Text = "Off"
        '
        'MenuItem66
        '
        Me.MenuItem66.Index = 1
        Me.MenuItem66.Text = "1"
        '
        'MenuItem72
        '
        Me.MenuItem72.Index = 2
        Me.MenuItem72.Text = "2"
        '
        'MenuItem78
        '
        Me.MenuItem78.Index = 3
        Me.MenuItem78.Text = "3"
        '
        'MenuItem84
        '
        Me.MenuItem84.Index = 4
        Me.MenuItem84.Text = "4"
        '
        'MenuItem90
        '
        Me.MenuItem90.Index = 5
        Me.MenuItem90.Text = "5"
        '
        'MenuItem96
        '
        Me.MenuItem96.Index = 6
        Me.MenuItem96.Text = "6"
        '
        'MenuItem169
        '
        Me.MenuItem169.Index = 5
        Me.MenuItem169.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem170, Me.MenuItem171})
        Me.MenuItem169.Text = "Lighting"
        '
        'MenuItem170
        '
        Me.MenuItem170.Index = 0
        Me.MenuItem170.Text = "Light room"
        '
        'MenuItem171
        '
        Me.MenuItem171.Index = 1
        Me.MenuItem171.Text = "Dark room"
        '
        'MenuItem164
        '
        Me.MenuItem164.Index = 6
        Me.MenuItem164.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem216, Me.MenuItem217})
        Me.MenuItem164.Text = "Reduce image to fit the screen"
        Me.MenuItem164.Visible = False
        '
        'MenuItem216
        '
        Me.MenuItem216.Index = 0
        Me.MenuItem216.Text = "Off"
        '
        'MenuItem217
        '
        Me.MenuItem217.Index = 1
        Me.MenuItem217.Text = "On"
        '
        '_MenuSett_9
        '
        Me._MenuSett_9.Index = 7
        Me._MenuSett_9.Text = "Reset settings"
        '
        'MenuItem55
        '
        Me.MenuItem55.Index = 8
        Me.MenuItem55.Text = "-"
        '
        '_MenuSett_20
        '
        Me._MenuSett_20.Index = 9
        Me._MenuSett_20.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem241, Me.MenuItem149, Me.MenuItem211, Me.MenuItem43, Me.MenuItem143, Me.MenuItem199, Me.MenuItem154, Me.MenuItem240, Me._VCheck_3, Me.MenuItem150, Me.MenuItem50, Me.MenuItemImageAdjustments, Me.MenuItem197, Me.MenuItemTilesNumber, Me.MenuItem274, Me.MenuItem126, Me.MenuItem248, Me.MenuItem249, Me.MenuItem54, Me.MenuItem223, Me.MenuItem51})
        Me._MenuSett_20.Text = "Advanced"
        '
        'MenuItem241
        '
        Me.MenuItem241.Index = 0
        Me.MenuItem241.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem242, Me.MenuItem243, Me.MenuItem142})
        Me.MenuItem241.Text = "Automatic analysis mode"
        '
        'MenuItem242
        '
        Me.MenuItem242.Index = 0
        Me.MenuItem242.Text = "Fast (default)"
        '
        'MenuItem243
        '
        Me.MenuItem243.Index = 1
        Me.MenuItem243.Text = "Slower"
        '
        'MenuItem142
        '
        Me.MenuItem142.Index = 2
        Me.MenuItem142.Text = "Slowest"
        '
        'MenuItem149
        '
        Me.MenuItem149.Index = 1
        Me.MenuItem149.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem230, Me.MenuItem254, Me.MenuItem236})
        Me.MenuItem149.Text = "Layer mask settings"
        '
        'MenuItem230
        '
        Me.MenuItem230.Index = 0
        Me.MenuItem230.Text = "OLD Automatic analysis settings"
        Me.MenuItem230.Visible = False
        '
        'MenuItem254
        '
        Me.MenuItem254.Index = 1
        Me.MenuItem254.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem257, Me.MenuItem260, Me.MenuItem263, Me.MenuItem268, Me.MenuItem259, Me.MenuItem237, Me.MenuItem261, Me.MenuItem258})
        Me.MenuItem254.Text = "Automatic analysis"
        '
        'MenuItem257
        '
        Me.MenuItem257.Index = 0
        Me.MenuItem257.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem255, Me.MenuItem256})
        Me.MenuItem257.Text = "Algorithm"
        '
        'MenuItem255
        '
        Me.MenuItem255.Checked = True
        Me.MenuItem255.Index = 0
        Me.MenuItem255.Text = "Complex (Default)"
        '
        'MenuItem256
        '
        Me.MenuItem256.Index = 1
        Me.MenuItem256.Text = "Simple"
        '
        'MenuItem260
        '
        Me.MenuItem260.Index = 1
        Me.MenuItem260.Text = "Cellular density range"
        '
        'MenuItem263
        '
        Me.MenuItem263.Index = 2
        Me.MenuItem263.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem264, Me.MenuItem265, Me.MenuItem266, Me.MenuItem267})
        Me.MenuItem263.Text = "Mode"
        '
        'MenuItem264
        '
        Me.MenuItem264.Index = 0
        Me.MenuItem264.Text = "Add (default)"
        '
        'MenuItem265
        '
        Me.MenuItem265.Index = 1
        Me.MenuItem265.Text = "Mean"
        '
        'MenuItem266
        '
        Me.MenuItem266.Index = 2
        Me.MenuItem266.Text = "Value 1"
        '
        'MenuItem267
        '
        Me.MenuItem267.Index = 3
        Me.MenuItem267.Text = "Value 2"
        '
        'MenuItem268
        '
        Me.MenuItem268.Index = 3
        Me.MenuItem268.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem269, Me.MenuItem270, Me.MenuItem271, Me.MenuItem272, Me.MenuItem273})
        Me.MenuItem268.Text = "Presets"
        Me.MenuItem268.Visible = False
        '
        'MenuItem269
        '
        Me.MenuItem269.Checked = True
        Me.MenuItem269.Index = 0
        Me.MenuItem269.Text = "#1 (higher intensity)"
        '
        'MenuItem270
        '
        Me.MenuItem270.Index = 1
        Me.MenuItem270.Text = "#2"
        '
        'MenuItem271
        '
        Me.MenuItem271.Index = 2
        Me.MenuItem271.Text = "#3 (medium intensity)"
        '
        'MenuItem272
        '
        Me.MenuItem272.Index = 3
        Me.MenuItem272.Text = "#4"
        '
        'MenuItem273
        '
        Me.MenuItem273.Index = 4
        Me.MenuItem273.Text = "#5 (lower intensity)"
        '
        'MenuItem259
        '
        Me.MenuItem259.Index = 4
        Me.MenuItem259.Text = "RGB range percentage"
        Me.MenuItem259.Visible = False
        '
        'MenuItem237
        '
        Me.MenuItem237.Index = 5
        Me.MenuItem237.Text = "RGB range maximum value"
        Me.MenuItem237.Visible = False
        '
        'MenuItem261
        '
        Me.MenuItem261.Index = 6
        Me.MenuItem261.Text = "-"
        '
        'MenuItem258
        '
        Me.MenuItem258.Index = 7
        Me.MenuItem258.Text = "Settings"
        '
        'MenuItem236
        '
        Me.MenuItem236.Index = 2
        Me.MenuItem236.Text = "Manual analysis"
        '
        'MenuItem211
        '
        Me.MenuItem211.Index = 2
        Me.MenuItem211.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem212, Me.MenuItem213, Me.MenuItem214})
        Me.MenuItem211.Text = "Manual analysis mask"
        '
        'MenuItem212
        '
        Me.MenuItem212.Index = 0
        Me.MenuItem212.Text = "Blue"
        '
        'MenuItem213
        '
        Me.MenuItem213.Index = 1
        Me.MenuItem213.Text = "Green"
        '
        'MenuItem214
        '
        Me.MenuItem214.Index = 2
        Me.MenuItem214.Text = "Red"
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 3
        Me.MenuItem43.Text = "Size of color selection"
        '
        'MenuItem143
        '
        Me.MenuItem143.Index = 4
        Me.MenuItem143.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem180, Me.MenuItem181, Me.MenuItem218})
        Me.MenuItem143.Text = "Size of magnified window"
        '
        'MenuItem180
        '
        Me.MenuItem180.Index = 0
        Me.MenuItem180.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem182, Me.MenuItem183, Me.MenuItem192, Me.MenuItem227})
        Me.MenuItem180.Text = "Source size"
        '
        'MenuItem182
        '
        Me.MenuItem182.Index = 0
        Me.MenuItem182.Text = "100x100 pixels"
        '
        'MenuItem183
        '
        Me.MenuItem183.Index = 1
        Me.MenuItem183.Text = "150x150 pixels"
        '
        'MenuItem192
        '
        Me.MenuItem192.Index = 2
        Me.MenuItem192.Text = "200x200 pixels"
        '
        'MenuItem227
        '
        Me.MenuItem227.Index = 3
        Me.MenuItem227.Text = "250x250 pixels"
        '
        'MenuItem181
        '
        Me.MenuItem181.Index = 1
        Me.MenuItem181.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem193, Me.MenuItem194, Me.MenuItem195, Me.MenuItem196})
        Me.MenuItem181.Text = "Final size"
        '
        'MenuItem193
        '
        Me.MenuItem193.Index = 0
        Me.MenuItem193.Text = "400x400 pixels"
        '
        'MenuItem194
        '
        Me.MenuItem194.Index = 1
        Me.MenuItem194.Text = "600x600 pixels"
        '
        'MenuItem195
        '
        Me.MenuItem195.Index = 2
        Me.MenuItem195.Text = "800x800 pixels"
        '
        'MenuItem196
        '
        Me.MenuItem196.Index = 3
        Me.MenuItem196.Text = "1000x1000 pixels"
        '
        'MenuItem218
        '
        Me.MenuItem218.Index = 2
        Me.MenuItem218.Text = "Reset to default"
        '
        'MenuItem199
        '
        Me.MenuItem199.Index = 5
        Me.MenuItem199.Text = "-"
        '
        'MenuItem154
        '
        Me.MenuItem154.Index = 6
        Me.MenuItem154.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem155, Me.MenuItem156})
        Me.MenuItem154.Text = "Area of Interest (A.O.I.)"
        '
        'MenuItem155
        '
        Me.MenuItem155.Index = 0
        Me.MenuItem155.Text = "Excluding"
        '
        'MenuItem156
        '
        Me.MenuItem156.Index = 1
        Me.MenuItem156.Text = "Including"
        '
        'MenuItem240
        '
        Me.MenuItem240.Index = 7
        Me.MenuItem240.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem244, Me.MenuItem245})
        Me.MenuItem240.Text = "Check of files"
        '
        'MenuItem244
        '
        Me.MenuItem244.Index = 0
        Me.MenuItem244.Text = "Off"
        '
        'MenuItem245
        '
        Me.MenuItem245.Index = 1
        Me.MenuItem245.Text = "On (default)"
        '
        '_VCheck_3
        '
        Me._VCheck_3.Index = 8
        Me._VCheck_3.Text = "Closing profile of A.O.I."
        '
        'MenuItem150
        '
        Me.MenuItem150.Index = 9
        Me.MenuItem150.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem152, Me.MenuItem151})
        Me.MenuItem150.Text = "Decimal separators (output .txt files)"
        '
        'MenuItem152
        '
        Me.MenuItem152.Index = 0
        Me.MenuItem152.Text = "Commas"
        '
        'MenuItem151
        '
        Me.MenuItem151.Index = 1
        Me.MenuItem151.Text = "Periods"
        '
        'MenuItem50
        '
        Me.MenuItem50.Index = 10
        Me.MenuItem50.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem173, Me.MenuItem176, Me.MenuItem177, Me.MenuItem178, Me.MenuItem174, Me.MenuItem175, Me.MenuItem172})
        Me.MenuItem50.Text = "Filters"
        '
        'MenuItem173
        '
        Me.MenuItem173.Index = 0
        Me.MenuItem173.Text = "Off (default)"
        '
        'MenuItem176
        '
        Me.MenuItem176.Index = 1
        Me.MenuItem176.Text = "Blur 3x3"
        '
        'MenuItem177
        '
        Me.MenuItem177.Index = 2
        Me.MenuItem177.Text = "Blur 5x5"
        '
        'MenuItem178
        '
        Me.MenuItem178.Index = 3
        Me.MenuItem178.Text = "Blur 7x7"
        '
        'MenuItem174
        '
        Me.MenuItem174.Index = 4
        Me.MenuItem174.Text = "Gaussian smoothing"
        '
        'MenuItem175
        '
        Me.MenuItem175.Index = 5
        Me.MenuItem175.Text = "Low pass"
        '
        'MenuItem172
        '
        Me.MenuItem172.Index = 6
        Me.MenuItem172.Text = "Sharpen 3x3"
        '
        'MenuItemImageAdjustments
        '
        Me.MenuItemImageAdjustments.Index = 11
        Me.MenuItemImageAdjustments.Text = "Image adjustments"
        '
        'MenuItem197
        '
        Me.MenuItem197.Index = 12
        Me.MenuItem197.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem228, Me.MenuItem229, Me.MenuItem238})
        Me.MenuItem197.Text = "Layer mask cleaning"
        '
        'MenuItem228
        '
        Me.MenuItem228.Index = 0
        Me.MenuItem228.Text = "Off"
        '
        'MenuItem229
        '
        Me.MenuItem229.Index = 1
        Me.MenuItem229.Text = "Type 1"
        '
        'MenuItem238
        '
        Me.MenuItem238.Index = 2
        Me.MenuItem238.Text = "Type 2 (default)"
        '
        'MenuItemTilesNumber
        '
        Me.MenuItemTilesNumber.Index = 13
        Me.MenuItemTilesNumber.Text = "Number of tiles"
        '
        'MenuItem274
        '
        Me.MenuItem274.Index = 14
        Me.MenuItem274.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCropBorders, Me.MenuPeripheralBlackBackground, Me.MenuPeripheralWhiteBackground, Me.MenuItem219, Me.MenuItem205, Me.MenuItem56})
        Me.MenuItem274.Text = "Options"
        '
        'MenuCropBorders
        '
        Me.MenuCropBorders.Index = 0
        Me.MenuCropBorders.Text = "Crop image"
        '
        'MenuPeripheralBlackBackground
        '
        Me.MenuPeripheralBlackBackground.Index = 1
        Me.MenuPeripheralBlackBackground.Text = "Remove peripheral black background"
        '
        'MenuPeripheralWhiteBackground
        '
        Me.MenuPeripheralWhiteBackground.Index = 2
        Me.MenuPeripheralWhiteBackground.Text = "Remove peripheral white background"
        '
        'MenuItem219
        '
        Me.MenuItem219.Index = 3
        Me.MenuItem219.Text = "Reset to default"
        '
        'MenuItem205
        '
        Me.MenuItem205.Index = 4
        Me.MenuItem205.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem162, Me.MenuItem160, Me.MenuItem60})
        Me.MenuItem205.Text = "Set peripheral white background"
        '
        'MenuItem162
        '
        Me.MenuItem162.Index = 0
        Me.MenuItem162.Text = "Cut-off"
        '
        'MenuItem160
        '
        Me.MenuItem160.Index = 1
        Me.MenuItem160.Text = "Minimum unit"
        '
        'MenuItem60
        '
        Me.MenuItem60.Index = 2
        Me.MenuItem60.Text = "Strength"
        '
        'MenuItem56
        '
        Me.MenuItem56.Index = 5
        Me.MenuItem56.Text = "Undo rectangle removal"
        '
        'MenuItem126
        '
        Me.MenuItem126.Index = 15
        Me.MenuItem126.Text = "Redim arrays"
        '
        'MenuItem248
        '
        Me.MenuItem248.Index = 16
        Me.MenuItem248.Text = "Renamed files size"
        '
        'MenuItem249
        '
        Me.MenuItem249.Index = 17
        Me.MenuItem249.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem250, Me.MenuItem251})
        Me.MenuItem249.Text = "Results file format"
        '
        'MenuItem250
        '
        Me.MenuItem250.Checked = True
        Me.MenuItem250.Index = 0
        Me.MenuItem250.Text = "Auto (default)"
        '
        'MenuItem251
        '
        Me.MenuItem251.Index = 1
        Me.MenuItem251.Text = "Force . txt file format"
        '
        'MenuItem54
        '
        Me.MenuItem54.Index = 18
        Me.MenuItem54.Text = "Set active lymphocyte area"
        Me.MenuItem54.Visible = False
        '
        'MenuItem223
        '
        Me.MenuItem223.Index = 19
        Me.MenuItem223.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem224, Me.MenuItem225})
        Me.MenuItem223.Text = "Set lymphocyte area range"
        '
        'MenuItem224
        '
        Me.MenuItem224.Index = 0
        Me.MenuItem224.Text = "Minimum value"
        '
        'MenuItem225
        '
        Me.MenuItem225.Index = 1
        Me.MenuItem225.Text = "Maximum value"
        '
        'MenuItem51
        '
        Me.MenuItem51.Index = 20
        Me.MenuItem51.Text = "Set standard lymphocyte area"
        '
        '_MenuPrin_4
        '
        Me._MenuPrin_4.Index = 6
        Me._MenuPrin_4.Text = "&About"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me._MenuPrin_1, Me.MenuItem252, Me.MenuManageImages, Me.MenuItem231, Me._MenuPrin_3, Me.MenuItem44, Me._MenuPrin_4})
        '
        'MenuItem252
        '
        Me.MenuItem252.Index = 1
        Me.MenuItem252.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem188, Me.MenuItem187})
        Me.MenuItem252.Text = "Start"
        '
        'MenuItem188
        '
        Me.MenuItem188.Index = 0
        Me.MenuItem188.Text = "#1 Set folders and labels"
        '
        'MenuItem187
        '
        Me.MenuItem187.Index = 1
        Me.MenuItem187.Text = "#2 Calibration"
        '
        'MenuManageImages
        '
        Me.MenuManageImages.Index = 2
        Me.MenuManageImages.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem35, Me.MenuItem59, Me.MenuItem34, Me.MenuItem1, Me.MenuItem215})
        Me.MenuManageImages.Text = "Image capture"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 0
        Me.MenuItem35.Text = "Manual processing"
        '
        'MenuItem59
        '
        Me.MenuItem59.Index = 1
        Me.MenuItem59.Text = "-"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 2
        Me.MenuItem34.Text = "Automated processing"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'MenuItem215
        '
        Me.MenuItem215.Index = 4
        Me.MenuItem215.Text = "Capture wizard"
        '
        'MenuItem231
        '
        Me.MenuItem231.Index = 3
        Me.MenuItem231.Text = "Analysis"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 5
        Me.MenuItem44.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem280, Me.MenuItem281, Me.MenuItem47, Me.MenuItem141, Me.MenuItem201, Me.MenuItem48, Me.MenuItem165, Me.MenuItem220, Me.MenuItem46, Me.MenuItem49, Me.MenuItem246, Me.MenuItem247, Me.MenuItem191, Me.MenuItem198, Me.MenuItem190})
        Me.MenuItem44.Text = "&Help"
        '
        'MenuItem280
        '
        Me.MenuItem280.Index = 0
        Me.MenuItem280.Text = "Preliminary test of graphics files"
        '
        'MenuItem281
        '
        Me.MenuItem281.Index = 1
        Me.MenuItem281.Text = "-"
        '
        'MenuItem47
        '
        Me.MenuItem47.Index = 2
        Me.MenuItem47.Text = "Application features"
        '
        'MenuItem141
        '
        Me.MenuItem141.Index = 3
        Me.MenuItem141.Text = "Specifications"
        '
        'MenuItem201
        '
        Me.MenuItem201.Index = 4
        Me.MenuItem201.Text = "Enable analysis"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 5
        Me.MenuItem48.Text = "Image capture overview"
        '
        'MenuItem165
        '
        Me.MenuItem165.Index = 6
        Me.MenuItem165.Text = "-"
        '
        'MenuItem220
        '
        Me.MenuItem220.Index = 7
        Me.MenuItem220.Text = "First steps"
        '
        'MenuItem46
        '
        Me.MenuItem46.Index = 8
        Me.MenuItem46.Text = "Workflow"
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 9
        Me.MenuItem49.Text = "Analysis"
        '
        'MenuItem246
        '
        Me.MenuItem246.Index = 10
        Me.MenuItem246.Text = "-"
        '
        'MenuItem247
        '
        Me.MenuItem247.Index = 11
        Me.MenuItem247.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem200, Me.MenuItem45, Me.MenuItem140, Me.MenuItem253, Me.MenuItem40, Me.MenuItem262, Me.MenuItem202, Me.MenuItem189})
        Me.MenuItem247.Text = "Details"
        '
        'MenuItem200
        '
        Me.MenuItem200.Index = 0
        Me.MenuItem200.Text = "Preliminary settings"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 1
        Me.MenuItem45.Text = "Calibration"
        '
        'MenuItem140
        '
        Me.MenuItem140.Index = 2
        Me.MenuItem140.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem36, Me.MenuItem58, Me.MenuItem33, Me.MenuItem37, Me.MenuItem38})
        Me.MenuItem140.Text = "Image capture"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 0
        Me.MenuItem36.Text = "Manual processing"
        '
        'MenuItem58
        '
        Me.MenuItem58.Index = 1
        Me.MenuItem58.Text = "-"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 2
        Me.MenuItem33.Text = "Automated processing"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 3
        Me.MenuItem37.Text = "-"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 4
        Me.MenuItem38.Text = "Capture wizard"
        '
        'MenuItem253
        '
        Me.MenuItem253.Index = 3
        Me.MenuItem253.Text = "Batch analysis vs Visual analysis"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 4
        Me.MenuItem40.Text = "Visual analysis"
        '
        'MenuItem262
        '
        Me.MenuItem262.Index = 5
        Me.MenuItem262.Text = "A.O.I."
        '
        'MenuItem202
        '
        Me.MenuItem202.Index = 6
        Me.MenuItem202.Text = "Location of files"
        '
        'MenuItem189
        '
        Me.MenuItem189.Enabled = False
        Me.MenuItem189.Index = 7
        Me.MenuItem189.Text = "Lymphocyte area"
        Me.MenuItem189.Visible = False
        '
        'MenuItem191
        '
        Me.MenuItem191.Index = 12
        Me.MenuItem191.Text = "-"
        '
        'MenuItem198
        '
        Me.MenuItem198.Index = 13
        Me.MenuItem198.Text = "Legal statement"
        '
        'MenuItem190
        '
        Me.MenuItem190.Index = 14
        Me.MenuItem190.Text = "Copy help to Windows clipboard"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(190, 150)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'AutoMorf
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(784, 340)
        Me.Controls.Add(Me.PictureBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(10, 10)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "AutoMorf"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem53 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem185 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem57 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem232 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem164 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem216 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem217 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem55 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem242 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem243 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem142 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem230 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem254 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem257 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem268 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem259 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem237 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem261 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem258 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem236 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem211 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem143 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem180 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem182 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem183 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem192 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem227 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem181 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem193 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem194 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem195 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem196 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem218 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem199 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem240 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemImageAdjustments As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem197 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem228 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem229 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem238 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTilesNumber As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem274 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem219 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem205 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem60 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem248 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem249 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem250 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem251 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem54 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem223 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem224 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem225 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem252 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem188 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem187 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem59 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem215 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem280 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem281 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem141 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem165 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem220 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem246 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem247 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem200 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem140 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem58 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem253 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem262 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem202 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem189 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem191 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem198 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem190 As System.Windows.Forms.MenuItem
End Class
