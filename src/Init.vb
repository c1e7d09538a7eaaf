''' <summary>
''' Holds the shared state of a panorama editor and the code that localizes its main form MiriDex
''' and keeps its settings in the registry. sprache builds the msg text table for every language
''' column and then copies the current lang's texts into the tab pages, labels, buttons, tool tips
''' and the language list. RegistryLoad and RegistrySave read and write the form's settings under
''' HKCU\Software\regsoft\regprog, each calling RegCreate first so that key can be opened.
''' RegistryLoad asks RegistryCountry for a default language when none is stored. sprache reads
''' lang, which RegistryLoad sets, so running RegistryLoad first makes the controls use the stored
''' language.
''' </summary>
Module Init

    Public Const version = "0.9.52"
    Public Const exbat = "panotool.bat"
    Public Const exlog = "panotool.log"
    ''' <summary>
    ''' regsoft and regprog name the two key levels under HKCU\Software that RegCreate makes and
    ''' RegistryLoad and RegistrySave open.
    ''' </summary>
    Public Const regsoft = "SymeRio"
    Public Const regprog = "PanoramaProgram"
    Public Const tempsubdir = "MiriDex"
    Public Const crecom = "This work is licensed to the public under the Creative Commons Attribution-ShareAlike license http://creativecommons.org/licenses/by-sa/4.0/"
    ''' <summary>
    ''' The 800 x 400 preview keeps the 2:1 ratio also used for maxw and maxh.
    ''' </summary>
    Public Const pw = 800
    Public Const ph = 400
    ''' <summary>
    ''' maxmaps is the upper bound, not the count: WorkMap and the first dimension of blure are
    ''' declared with it, giving indices 0 to 9, so ten slots.
    ''' </summary>
    Public Const maxmaps = 9

    ''' <summary>
    ''' exiftool, exifbat, exiflog, tempdir, currdir, fi and fo are not assigned in this module and
    ''' start as Nothing.
    ''' </summary>
    Public exiftool As String
    Public exifbat As String
    Public exiflog As String
    Public tempdir As String
    Public currdir As String
    Public fi As String
    Public fo As String
    Public LoadImage As System.Drawing.Image
    Public WorkImage As System.Drawing.Image
    ''' <summary>
    ''' lang is the 1-based language column of msg: 1 for english, 2 for deutsch. RegistryLoad fills
    ''' it, RegistrySave stores it, and sprache uses it as the column index.
    ''' </summary>
    Public lang As Integer
    ''' <summary>
    ''' maxh is computed once from maxw when the module is initialized: 6000 / 2 gives 3000. Later
    ''' changes to maxw do not update maxh, and sprache shows maxh in Label23.
    ''' </summary>
    Public maxw As Integer = 6000
    Public maxh As Integer = maxw / 2
    ''' <summary>
    ''' msg is indexed (text number, language number). Language columns 1 and 2 are filled, and
    ''' column 0 is used only at row 0, which holds the language count. Row 0 of each language
    ''' column is the name shown in ListLanguage. A new language needs msg(0, 0) raised and a column
    ''' no higher than 9.
    ''' </summary>
    Public msg(119, 9) As String
    ''' <summary>
    ''' Flag is the one shared instance; in this module only busy is set, around the refill of
    ''' ListLanguage in sprache.
    ''' </summary>
    Public Structure FLAGS
        Dim busy As Boolean
        Dim imgload As Boolean
        Dim movehv As String
        Dim change As String
        Dim conv As Integer
        Dim currtab As Integer
        Dim staytab As Integer
        Dim errorstat As Integer
        Dim delete As Boolean
    End Structure
    Public Flag As FLAGS

    Public Structure MOVARS
        Dim xm As Integer
        Dim ym As Integer
        Dim xp As Integer
        Dim yp As Integer
        Dim xv As Integer
        Dim yv As Integer
        Dim xg As Integer
        Dim yg As Integer
        Dim xt As String
        Dim yt As String
    End Structure
    Public shift As MOVARS

    Public Structure HIMM
        Dim ho As Integer
        Dim hu As Integer
        Dim fo As Color
        Dim fu As Color
        Dim eh As Integer
    End Structure
    Public himmel As HIMM

    ''' <summary>
    ''' Color is a structure, so skyo, skyu, eartho and earthu get copies of the starting sky and
    ''' ground colors; changing skyo later leaves himmo holding the starting value.
    ''' </summary>
    Public himmo As Color = Color.FromArgb(255, 105, 155, 255)
    Public himmu As Color = Color.FromArgb(255, 165, 194, 253)
    Public erdo As Color = Color.FromArgb(255, 15, 91, 15)
    Public erdu As Color = Color.FromArgb(255, 81, 11, 11)
    Public skyo As Color = himmo
    Public skyu As Color = himmu
    Public eartho As Color = erdo
    Public earthu As Color = erdu

    Public Structure HIST
        Dim td As String
        Dim ro As Integer
        Dim gr As Integer
        Dim bl As Integer
        Dim he As Integer
        Dim ko As Integer
        Dim sa As Integer
        Dim ga As Integer
        Dim co As Integer
        Dim cu As Integer
        Dim fo As Color
        Dim fu As Color
        Dim sx As Integer
        Dim sy As Integer
        Dim el As String
    End Structure
    ''' <summary>
    ''' history(99) gives 100 slots, indices 0 to 99.
    ''' </summary>
    Public history(99) As HIST
    Public wmapz As Integer = 0
    Public WorkMap(maxmaps) As Bitmap
    ''' <summary>
    ''' blure has the same first bound as WorkMap, so one row per WorkMap slot, with six integers
    ''' per row at indices 0 to 5.
    ''' </summary>
    Public blure(maxmaps, 5) As Integer
    Public vaeri As COLCHANGE
    ''' <summary>
    ''' korrform uses indices 1 to 4, which RegistryLoad and RegistrySave map to KoLe, KoTo, KoWi
    ''' and KoHe; index 0 is not touched here.
    ''' </summary>
    Public korrform(4) As Integer

    ''' <summary>
    ''' Has the same seven field names as HIST's ro to ga, but as Single; vaeri is the one shared
    ''' instance.
    ''' </summary>
    Public Structure COLCHANGE
        Dim ro As Single
        Dim gr As Single
        Dim bl As Single
        Dim he As Single
        Dim ko As Single
        Dim sa As Single
        Dim ga As Single
    End Structure


    ''' <summary>
    ''' Rebuilds the whole table and then assigns every control text again, so calling it after lang
    ''' changes relabels the form in the new language.
    ''' </summary>
    Public Sub sprache()
        'languages
        Init.msg(0, 0) = "2"
        ' msg(0, 0) holds the language count as text and is read back with Val, so "2" gives 2 and
        ' the loop covers columns 1 and 2.
        Dim lmax As Integer = Val(Init.msg(0, 0))
        'english ======================================================
        For i = 1 To lmax
            ' Rows 10 to 24 are the same in every language column, so a new column gets them
            ' without more code.
            Init.msg(10, i) = "Make"
            Init.msg(11, i) = "Model"
            Init.msg(12, i) = "ExifImageWidth"
            Init.msg(13, i) = "ExifImageHeight"
            Init.msg(14, i) = "GPSLatitudeRef"
            Init.msg(15, i) = "GPSLatitude"
            Init.msg(16, i) = "GPSLongitudeRef"
            Init.msg(17, i) = "GPSLongitude"
            Init.msg(18, i) = "GPSAltitudeRef"
            Init.msg(19, i) = "GPSAltitude"
            Init.msg(20, i) = "FileCreationDate"
            Init.msg(21, i) = "FileCreationTime"
            Init.msg(22, i) = "Artist"
            Init.msg(23, i) = "ImageDescription"
            Init.msg(24, i) = "Copyright: Creative Commons"
        Next
        '------------------------------------------------------------------------
        Init.msg(0, 1) = "english"
        ' Assignment order does not matter here; only the row index ties a text to the control
        ' that sprache later gives it, as row 68 feeding Button5 shows.
        Init.msg(1, 1) = "EXIF"
        Init.msg(2, 1) = "Move"
        Init.msg(3, 1) = "Sky"
        Init.msg(4, 1) = "Ground"
        Init.msg(5, 1) = "Colors"
        Init.msg(6, 1) = "Blur"
        Init.msg(7, 1) = "ToDo"
        Init.msg(8, 1) = "Settings"

        Init.msg(26, 1) = "Horizon"
        ' Chr(13) inserts a carriage return, so the text is split over two lines on the control.
        Init.msg(27, 1) = "Estimated Sun Position" & Chr(13) & "at "
        Init.msg(28, 1) = "back"
        Init.msg(29, 1) = "OK"
        Init.msg(30, 1) = "read EXIF source"
        Init.msg(31, 1) = "select Panorama source"
        Init.msg(68, 1) = "correct stitching mistakes"
        Init.msg(32, 1) = "manipulate EXIF"
        Init.msg(33, 1) = "save Panorama"

        Init.msg(34, 1) = "Original Picture"
        Init.msg(35, 1) = "Status: ready"
        Init.msg(36, 1) = "Status: analyzing..."
        Init.msg(37, 1) = "Status: saving..."
        Init.msg(38, 1) = "Status: finished"

        Init.msg(39, 1) = "aspect ratio"
        Init.msg(40, 1) = "Language"
        Init.msg(41, 1) = "Location of ExifTool"
        Init.msg(42, 1) = "Panorama Width"
        Init.msg(43, 1) = "Panorama Height"
        Init.msg(44, 1) = "delete temporary work files"
        Init.msg(45, 1) = "delete original picture"
        Init.msg(46, 1) = "artist"
        Init.msg(47, 1) = "additional informations"

        Init.msg(49, 1) = "blurring"

        Init.msg(51, 1) = "red"
        Init.msg(52, 1) = "green"
        Init.msg(53, 1) = "blue"
        Init.msg(54, 1) = "saturation"
        Init.msg(55, 1) = "brightness"
        Init.msg(56, 1) = "contrast"
        Init.msg(57, 1) = "gamma"
        Init.msg(59, 1) = "detect horizon"

        Init.msg(60, 1) = "Turn by"
        Init.msg(61, 1) = "Upper Sky"
        Init.msg(62, 1) = "Lower Sky"
        Init.msg(64, 1) = "Auto Borders"
        Init.msg(65, 1) = "colorize"
        Init.msg(66, 1) = "enhance"
        Init.msg(69, 1) = "NSWE"

        Init.msg(70, 1) = "Picture has been changed."
        Init.msg(71, 1) = "discard changes"
        Init.msg(72, 1) = "stay here"
        Init.msg(73, 1) = "changed"
        Init.msg(74, 1) = "saved"
        Init.msg(75, 1) = "Creating picture, please wait"

        Init.msg(81, 1) = "New Ellipse"
        Init.msg(82, 1) = "New Rectangle"
        Init.msg(83, 1) = "Delete"
        Init.msg(84, 1) = "Standard"
        Init.msg(85, 1) = "Ellipse + Rectangle"
        Init.msg(86, 1) = "Width"
        Init.msg(87, 1) = "Height"
        Init.msg(88, 1) = "Transition width"
        Init.msg(89, 1) = "Blur Radius"

        Init.msg(91, 1) = "Upper Ground"
        Init.msg(92, 1) = "Lower Ground"
        Init.msg(94, 1) = "Auto Borders"
        Init.msg(95, 1) = "colorize"
        Init.msg(96, 1) = "enhance"

        Init.msg(110, 1) = "Correct Stitching Mistakes"
        Init.msg(111, 1) = "New"
        Init.msg(112, 1) = "straight"
        Init.msg(113, 1) = "reset"
        Init.msg(114, 1) = "cancel"
        Init.msg(115, 1) = "OK"
        Init.msg(116, 1) = "revert"
        Init.msg(119, 1) = "save picture" & Chr(13) & "as..."
        Init.msg(101, 1) = "Out of memory, please reduce the size to width = 6000...10000 pixel!"

        'deutsch ======================================================
        Init.msg(0, 2) = "deutsch"
        Init.msg(1, 2) = "EXIF"
        Init.msg(2, 2) = "Schieben"
        Init.msg(3, 2) = "Himmel"
        Init.msg(4, 2) = "Grund"
        Init.msg(5, 2) = "Farben"
        Init.msg(6, 2) = "Unscharf"
        Init.msg(7, 2) = "Aufgaben"
        Init.msg(8, 2) = "Einstellungen"

        Init.msg(26, 2) = "Horizont"
        Init.msg(27, 2) = "geschätzter Sonnenstand" & Chr(13) & "um"
        Init.msg(28, 2) = "zurück"
        Init.msg(29, 2) = "OK"
        Init.msg(30, 2) = "EXIF Quelle lesen"
        Init.msg(31, 2) = "Panorama Quelle wählen"
        Init.msg(68, 2) = "Stitching-Fehler korrigieren"
        Init.msg(32, 2) = "EXIF manipulieren"
        Init.msg(33, 2) = "Panorama speichern"

        Init.msg(34, 2) = "Ursprungsbild"
        Init.msg(35, 2) = "Status: bereit"
        Init.msg(36, 2) = "Status: analysieren..."
        Init.msg(37, 2) = "Status: speichern..."
        Init.msg(38, 2) = "Status: fertig"

        Init.msg(39, 2) = "Seitenverhältnis"
        Init.msg(40, 2) = "Sprache"
        Init.msg(41, 2) = "Speicherort ExifTool"
        Init.msg(42, 2) = "Panoramabreite"
        Init.msg(43, 2) = "Panoramahöhe"
        Init.msg(44, 2) = "temporäre Arbeitsdateien löschen"
        Init.msg(45, 2) = "Originalbild löschen"
        Init.msg(46, 2) = "Ersteller"
        Init.msg(47, 2) = "zusätzliche Informationen"

        Init.msg(49, 2) = "Unschärfe"

        Init.msg(51, 2) = "rot"
        Init.msg(52, 2) = "grün"
        Init.msg(53, 2) = "blau"
        Init.msg(54, 2) = "Sättigung"
        Init.msg(55, 2) = "Helligkeit"
        Init.msg(56, 2) = "Kontrast"
        Init.msg(57, 2) = "Gamma"
        Init.msg(59, 2) = "Horizont suchen"

        Init.msg(60, 2) = "Drehen um"
        Init.msg(61, 2) = "Himmel oben"
        Init.msg(62, 2) = "Himmel unten"
        Init.msg(64, 2) = "Auto Grenzen"
        Init.msg(65, 2) = "färben"
        Init.msg(66, 2) = "erweitern"
        Init.msg(69, 2) = "NSWO"

        Init.msg(70, 2) = "Das Bild wurde verändert!"
        Init.msg(71, 2) = "Änderungen verwerfen"
        Init.msg(72, 2) = "hier bleiben"
        Init.msg(73, 2) = "geändert"
        Init.msg(74, 2) = "gespeichert"
        Init.msg(75, 2) = "Bild wird erstellt, bitte warten"

        Init.msg(81, 2) = "Neue" & Chr(13) & "Ellipse"
        Init.msg(82, 2) = "Neues Rechteck"
        Init.msg(83, 2) = "Löschen"
        Init.msg(84, 2) = "Standard"
        Init.msg(85, 2) = "Ellipsen + Rechtecke"
        Init.msg(86, 2) = "Breite"
        Init.msg(87, 2) = "Höhe"
        Init.msg(88, 2) = "Übergangsbreite"
        Init.msg(89, 2) = "Unschärfenradius"

        Init.msg(91, 2) = "Grund oben"
        Init.msg(92, 2) = "Grund unten"
        Init.msg(94, 2) = "Auto Grenzen"
        Init.msg(95, 2) = "färben"
        Init.msg(96, 2) = "erweitern"

        Init.msg(110, 2) = "Stitching-Fehler korrigieren"
        Init.msg(111, 2) = "Neu"
        Init.msg(112, 2) = "gerade"
        Init.msg(113, 2) = "zurücksetzen"
        Init.msg(114, 2) = "abbrechen"
        Init.msg(115, 2) = "OK"
        Init.msg(116, 2) = "rückgängig"
        Init.msg(119, 2) = "Bild speichern" & Chr(13) & "unter..."
        Init.msg(101, 2) = "Ungenügender Speicherplatz, bitte die Breite des Bildes auf 6000...10000 Pixel reduzieren!"

        ' Tab pages 0 to 7 take rows 1 to 8, so TabControl must have at least 8 pages.
        For i = 0 To 7
            MiriDex.TabControl.TabPages.Item(i).Text = Init.msg(i + 1, lang)
        Next

        ' Rows 10 to 23 go to the EXIF labels in order; Label5 and Label12 are skipped, so label
        ' numbers do not follow row numbers.
        MiriDex.Label1.Text = Init.msg(10, lang)
        MiriDex.Label2.Text = Init.msg(11, lang)
        MiriDex.Label3.Text = Init.msg(12, lang)
        MiriDex.Label4.Text = Init.msg(13, lang)
        MiriDex.Label6.Text = Init.msg(14, lang)
        MiriDex.Label7.Text = Init.msg(15, lang)
        MiriDex.Label8.Text = Init.msg(16, lang)
        MiriDex.Label9.Text = Init.msg(17, lang)
        MiriDex.Label10.Text = Init.msg(18, lang)
        MiriDex.Label11.Text = Init.msg(19, lang)
        MiriDex.Label13.Text = Init.msg(20, lang)
        MiriDex.Label14.Text = Init.msg(21, lang)
        MiriDex.Label15a.Text = Init.msg(22, lang)
        MiriDex.Label15b.Text = Init.msg(23, lang)
        MiriDex.StatusStatus.Text = Init.msg(35, lang)
        MiriDex.Button1.Text = Init.msg(30, lang)
        MiriDex.Button2.Text = Init.msg(31, lang)
        MiriDex.Button3.Text = Init.msg(32, lang)
        MiriDex.Button4.Text = Init.msg(33, lang)
        MiriDex.Button5.Text = Init.msg(68, lang)
        MiriDex.Label16.Text = Init.msg(26, lang)
        MiriDex.Button15.Text = Init.msg(59, lang)
        MiriDex.CheckSun.Text = Init.msg(27, lang)
        MiriDex.Button23.Text = Init.msg(61, lang)
        MiriDex.Button24.Text = Init.msg(62, lang)
        MiriDex.Button25.Text = Init.msg(64, lang)
        MiriDex.CheckSkyFarb.Text = Init.msg(65, lang)
        MiriDex.CheckSkyOben.Text = Init.msg(66, lang)
        MiriDex.Label20.Text = Init.msg(40, lang)
        MiriDex.Label21.Text = Init.msg(41, lang)
        MiriDex.Label22.Text = Init.msg(42, lang)
        ' Str puts a leading space before a positive number, so with maxh 3000 this reads
        ' "Panorama Height 3000 px.".
        MiriDex.Label23.Text = Init.msg(43, lang) & Str(maxh) & " px."
        MiriDex.Label24.Text = Init.msg(44, lang)
        MiriDex.Label25.Text = Init.msg(45, lang)
        MiriDex.Label26.Text = Init.msg(46, lang)
        MiriDex.Label27.Text = Init.msg(47, lang)
        MiriDex.Label28.Text = Init.msg(24, lang)

        ' Each color track bar has its own ToolTip component, fed by rows 51 to 57 in order red,
        ' green, blue, saturation, brightness, contrast, gamma.
        MiriDex.ToolTip1.SetToolTip(MiriDex.TrackR, Init.msg(51, lang))
        MiriDex.ToolTip2.SetToolTip(MiriDex.TrackG, Init.msg(52, lang))
        MiriDex.ToolTip3.SetToolTip(MiriDex.TrackB, Init.msg(53, lang))
        MiriDex.ToolTip4.SetToolTip(MiriDex.TrackS, Init.msg(54, lang))
        MiriDex.ToolTip5.SetToolTip(MiriDex.TrackH, Init.msg(55, lang))
        MiriDex.ToolTip6.SetToolTip(MiriDex.TrackK, Init.msg(56, lang))
        MiriDex.ToolTip7.SetToolTip(MiriDex.TrackGam, Init.msg(57, lang))

        MiriDex.Button39.Text = Init.msg(58, lang)
        ' Rows 28 and 29 alternate over Button10 to Button59, giving each of these buttons the
        ' back or the OK text.
        MiriDex.Button10.Text = Init.msg(28, lang)
        MiriDex.Button19.Text = Init.msg(29, lang)
        MiriDex.Button20.Text = Init.msg(28, lang)
        MiriDex.Button29.Text = Init.msg(29, lang)
        MiriDex.Button30.Text = Init.msg(28, lang)
        MiriDex.Button39.Text = Init.msg(29, lang)
        MiriDex.Button40.Text = Init.msg(28, lang)
        MiriDex.Button49.Text = Init.msg(29, lang)
        MiriDex.Button50.Text = Init.msg(28, lang)
        MiriDex.Button59.Text = Init.msg(29, lang)

        MiriDex.Button42.Text = Init.msg(81, lang)
        MiriDex.Button43.Text = Init.msg(82, lang)
        MiriDex.Button47.Text = Init.msg(83, lang)
        MiriDex.ButtonBlurS.Text = Init.msg(84, lang)
        MiriDex.GroupBox1.Text = Init.msg(85, lang)
        MiriDex.Label86.Text = Init.msg(86, lang)
        MiriDex.Label87.Text = Init.msg(87, lang)
        MiriDex.Label88.Text = Init.msg(88, lang)
        MiriDex.Label89.Text = Init.msg(89, lang)

        MiriDex.Button53.Text = Init.msg(91, lang)
        MiriDex.Button54.Text = Init.msg(92, lang)
        MiriDex.Button55.Text = Init.msg(94, lang)
        MiriDex.CheckEarthFarb.Text = Init.msg(95, lang)
        MiriDex.CheckEarthUnten.Text = Init.msg(96, lang)

        ' Flag.busy is held True while the list is refilled and its selection set, so code that
        ' checks the flag can tell these changes from a user choice.
        Init.Flag.busy = True
        MiriDex.ListLanguage.Items.Clear()
        For i = 1 To Val(Init.msg(0, 0))
            MiriDex.ListLanguage.Items.Add(Init.msg(0, i))
        Next
        ' lang is raised to at least 1 so the index lang - 1 is not negative; lang 2 selects index
        ' 1, the deutsch entry.
        If Init.lang < 1 Then Init.lang = 1
        MiriDex.ListLanguage.SelectedIndex = Init.lang - 1
        Init.Flag.busy = False
    End Sub

    ''' <summary>
    ''' Makes sure HKCU\Software\name\prog exists so RegistryLoad and RegistrySave can open it. Each
    ''' level is created only when it is not found among the existing subkey names.
    ''' </summary>
    Public Sub RegCreate(ByVal name As String, ByVal prog As String)
        'Create a reg-key
        Dim subKey As String
        Dim regnameGF As Microsoft.Win32.RegistryKey
        Dim regnameUF As Microsoft.Win32.RegistryKey
        Dim rname As String
        Dim flg As Boolean

        ' Only HKCU\Software is opened here, read-only; GetSubKeyNames lists its direct children,
        ' and flg records whether name is among them.
        subKey = "Software"
        regnameGF = Microsoft.Win32.Registry.CurrentUser
        regnameUF = regnameGF.OpenSubKey(subKey)
        flg = False
        For Each rname In regnameUF.GetSubKeyNames
            If rname = name Then
                flg = True
            End If
        Next
        regnameUF.Close()
        subKey = subKey & "\" & name
        ' An existing key is left untouched, so settings saved earlier survive this call.
        If Not flg Then
            ' CreateSubKey is called on the root with the full path, and the key it returns is
            ' closed at once, since only its existence is needed.
            regnameGF.CreateSubKey(subKey).Close()
        End If
        ' Opened after the possible creation, so the name level is found either way and the prog
        ' level is checked the same way below.
        regnameUF = regnameGF.OpenSubKey(subKey)
        flg = False
        For Each rname In regnameUF.GetSubKeyNames
            If rname = prog Then
                flg = True
            End If
        Next
        regnameUF.Close()
        subKey = subKey & "\" & prog
        If Not flg Then
            regnameGF.CreateSubKey(subKey).Close()
        End If
        regnameGF.Close()
    End Sub

    ''' <summary>
    ''' Reads LocaleName under HKCU\Control Panel\International; RegistryLoad uses the result only
    ''' to choose German when no language is stored.
    ''' </summary>
    Public Function RegistryCountry() As String
        Dim subKey As String
        Dim regnameGF As Microsoft.Win32.RegistryKey
        Dim regnameUF As Microsoft.Win32.RegistryKey
        Dim Country As String

        'Find country
        subKey = "Control Panel\International"
        regnameGF = Microsoft.Win32.Registry.CurrentUser
        regnameUF = regnameGF.OpenSubKey(subKey)
        Country = regnameUF.GetValue("LocaleName")
        regnameUF.Close()
        regnameGF.Close()
        ' Returns the first two letters of LocaleName in lower case; for example "de-DE" gives
        ' "de".
        Return LCase(Country.Substring(0, 2))
    End Function

    ''' <summary>
    ''' Restores window position, language and the settings controls from the values RegistrySave
    ''' writes; each GetValue supplies a first-run default, except the four korrform values.
    ''' </summary>
    Public Sub RegistryLoad()
        Dim subKey As String
        Dim regnameGF As Microsoft.Win32.RegistryKey
        Dim regnameUF As Microsoft.Win32.RegistryKey
        Dim onoff As Integer
        Dim deflang As Integer

        'Read the registry
        RegCreate(regsoft, regprog)
        subKey = "Software\" & regsoft & "\" & regprog
        regnameGF = Microsoft.Win32.Registry.CurrentUser
        regnameUF = regnameGF.OpenSubKey(subKey)
        MiriDex.Top = regnameUF.GetValue("MainFormTop", 10)
        MiriDex.Left = regnameUF.GetValue("MainFormLeft", 10)
        ' -1 is returned only when no Language value is stored yet, and it marks that case.
        lang = regnameUF.GetValue("Language", -1)
        ' A country of "de" gives language 2, any other country gives 1.
        If lang < 0 Then deflang = IIf(RegistryCountry() = "de", 2, 1)
        If lang < 0 Then lang = deflang
        MiriDex.Label31.Text = regnameUF.GetValue("EXIFlocation", "???")
        ' A stored location shorter than four characters, such as an empty string, is shown as
        ' "???", the same as a missing value.
        If Len(MiriDex.Label31.Text) < 4 Then MiriDex.Label31.Text = "???"
        ' The default "6000" equals the starting value of maxw.
        MiriDex.TextBoxBreite.Text = regnameUF.GetValue("PanoWidth", "6000")
        ' Check boxes are stored as integers; any nonzero value checks the box, and only 0 leaves
        ' it clear.
        onoff = regnameUF.GetValue("DelWork", 0)
        If onoff = 0 Then
            MiriDex.CheckDelWork.Checked = False
        Else
            MiriDex.CheckDelWork.Checked = True
        End If
        onoff = regnameUF.GetValue("DelOrig", 0)
        If onoff = 0 Then
            MiriDex.CheckDelOrig.Checked = False
        Else
            MiriDex.CheckDelOrig.Checked = True
        End If
        MiriDex.TextBoxDescr.Text = regnameUF.GetValue("Description", "")
        MiriDex.TextBoxArtist.Text = regnameUF.GetValue("Artist", "")
        ' CheckRight defaults to 1, so it starts checked when nothing is stored, unlike DelWork
        ' and DelOrig, which default to 0.
        onoff = regnameUF.GetValue("CheckRight", 1)
        If onoff = 0 Then
            MiriDex.CheckRight.Checked = False
        Else
            MiriDex.CheckRight.Checked = True
        End If
        ' Blur fields are stored and restored as text, so whatever was typed is put back unparsed.
        MiriDex.TextBox86.Text = regnameUF.GetValue("BlurW", "40")
        MiriDex.TextBox87.Text = regnameUF.GetValue("BlurH", "80")
        MiriDex.TextBox88.Text = regnameUF.GetValue("BlurU", "40")
        MiriDex.TextBox89.Text = regnameUF.GetValue("BlurD", "3")
        ' korrform(1) to korrform(4) come from KoLe, KoTo, KoWi and KoHe, the same names
        ' RegistrySave writes.
        korrform(1) = regnameUF.GetValue("KoLe")
        korrform(2) = regnameUF.GetValue("KoTo")
        korrform(3) = regnameUF.GetValue("KoWi")
        korrform(4) = regnameUF.GetValue("KoHe")
        regnameUF.Close()

    End Sub 'RegistryLoad

    ''' <summary>
    ''' Writes one value under the same name for each value RegistryLoad reads, so a setting added
    ''' to one method needs a matching line in the other.
    ''' </summary>
    Public Sub RegistrySave()
        Dim subKey As String
        Dim regnameGF As Microsoft.Win32.RegistryKey
        Dim regnameUT As Microsoft.Win32.RegistryKey
        Dim onoff As Integer

        'Write to registry
        RegCreate(regsoft, regprog)
        subKey = "Software\" & regsoft & "\" & regprog
        regnameGF = Microsoft.Win32.Registry.CurrentUser
        ' The True argument opens the key writable, which SetValue needs.
        regnameUT = regnameGF.OpenSubKey(subKey, True)
        regnameUT.SetValue("MainFormTop", MiriDex.Top)
        regnameUT.SetValue("MainFormLeft", MiriDex.Left)
        regnameUT.SetValue("Language", lang)
        regnameUT.SetValue("EXIFlocation", MiriDex.Label31.Text)
        regnameUT.SetValue("PanoWidth", MiriDex.TextBoxBreite.Text)
        ' Check box states are written as 0 or 1 integers, the form RegistryLoad turns back into
        ' Checked.
        onoff = 0
        If MiriDex.CheckDelWork.Checked Then onoff = 1
        regnameUT.SetValue("DelWork", onoff)
        onoff = 0
        If MiriDex.CheckDelOrig.Checked Then onoff = 1
        regnameUT.SetValue("DelOrig", onoff)
        onoff = 0
        If MiriDex.CheckRight.Checked Then onoff = 1
        regnameUT.SetValue("CheckRight", onoff)
        regnameUT.SetValue("Description", MiriDex.TextBoxDescr.Text)
        regnameUT.SetValue("Artist", MiriDex.TextBoxArtist.Text)
        regnameUT.SetValue("BlurW", MiriDex.TextBox86.Text)
        regnameUT.SetValue("BlurH", MiriDex.TextBox87.Text)
        regnameUT.SetValue("BlurU", MiriDex.TextBox88.Text)
        regnameUT.SetValue("BlurD", MiriDex.TextBox89.Text)
        regnameUT.SetValue("KoLe", korrform(1))
        regnameUT.SetValue("KoTo", korrform(2))
        regnameUT.SetValue("KoWi", korrform(3))
        regnameUT.SetValue("KoHe", korrform(4))
        regnameUT.Close()

    End Sub 'RegistrySave

End Module
