' Stand-in: members of maincad and of its message classes (Tmsg_…) that no piece declared; the
' message members return their own names, except where the code's use dictates a value (commented).
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ' Fields that maincad's pieces assign and read, and that no piece declared.
    Private ezo, ezp, ezq, ezr As Integer
    ''' <summary>
    ''' Declared with no initialiser, so each holds 0.0 until some routine assigns it. Dividing by
    ''' one of them before that gives Infinity or NaN rather than an exception, as Double division
    ''' does.
    ''' </summary>
    Private ezs, ezt, ezu, ezv As Double
    ''' <summary>
    ''' Each starts as False, so a routine that tests one before any assignment takes the False
    ''' branch.
    ''' </summary>
    Private eso, esp As Boolean
    ''' <summary>
    ''' These start at 0 until assigned, like the other Integer fields here that have no
    ''' initialiser.
    ''' </summary>
    Private esu, esv As Integer
    ' euw is set to 250 before use; euy and euz are read only, and no code gives them a value:
    ' steps like the fixed ones beside them (300).
    Private euw As Integer
    ''' <summary>
    ''' A field initialiser runs when the form object is constructed, so the 300 is in place before
    ''' Load or any drawing handler can read it.
    ''' </summary>
    Private euy As Integer = 300
    ''' <summary>
    ''' This is set to the same 300 as euy, in the same way at construction, so the two read equal
    ''' until something assigns one of them.
    ''' </summary>
    Private euz As Integer = 300
    ''' <summary>
    ''' This starts as Nothing, so a member call through it before a Graphics object is assigned
    ''' throws NullReferenceException. Nothing in this file disposes it.
    ''' </summary>
    Private exo As Graphics
    Private fan As Integer
    ''' <summary>
    ''' These Doubles start at 0.0. The base and reduced figures are separate fields, so assigning
    ''' one does not update its partner.
    ''' </summary>
    Private baseScore, reducedScore, baseValue, reducedValue As Double
    ''' <summary>
    ''' These start at 0 until assigned.
    ''' </summary>
    Private gradeRank, pitchRank, variantRank, scoreTableType As Integer
    Private Kello As Integer
    Private _axisFrameMode As Integer
    ''' <summary>
    ''' Point is a structure, so these start at (0,0) rather than Nothing. Assigning one Point to
    ''' another copies X and Y, so later changes to the copy leave the source as it was.
    ''' </summary>
    Private Sptk, Sptk1, Sptk2 As Point
    ''' <summary>
    ''' These are value types like Sptk. A Point read out of one of these fields into a variable is
    ''' a copy, so changing X or Y on that copy needs the result written back to the field.
    ''' </summary>
    Private _axisPoint1, _axisPoint2, _startMarkerPoint, _lineStartPoint, _lineEndPoint, _markerStart, _markerEnd As Point
    ''' <summary>
    ''' _cornerX is a Double, so turning it into a pixel coordinate needs Int, Fix or CInt, and they
    ''' differ. Int(-2.5) is -3, Fix(-2.5) is -2 and CInt(2.5) is 2. The drawing routines use Int
    ''' and Fix.
    ''' </summary>
    Private _cornerX As Double
    ''' <summary>
    ''' Typed Object, so each field keeps whatever is assigned with its own runtime type and starts
    ''' as Nothing.
    ''' </summary>
    Private _openingKey, _invertedPiX, _lowerRightX, _upperRightX, _verticalWidth, _horizontalWidth As Object
    Private _diagonalWallRow As Integer
    ' Excel is not available: these hold whatever the code assigns.
    Private _excelApp1, _excelApp2, _excelApp3 As Object
    ''' <summary>
    ''' Each starts as False until some routine sets it.
    ''' </summary>
    Private _firstScaleCheck, _modeSwitchDone, _selectionStarted, _skipRedraw, Tuukasi_Siti, SakuzuTaisyouchk As Boolean
    Private _inputStep As Integer
    Private _pendingFilePath As String = ""
    Private CMDname As String
    ''' <summary>
    ''' Integer fields, so a fractional value assigned here is converted with VB's banker's
    ''' rounding. For example, 2.5 is stored as 2 and 3.5 as 4.
    ''' </summary>
    Private hCrX, hCrY2, hCrY3, hCrY4 As Integer

    ' The current floor, as the other drawing routines compare CadData column 8 with it.
    Private ReadOnly Property fCd As Integer
        Get
            ' Kaisu is read on every access, not cached, so a floor change made through
            ' SharedState is seen at once, and being ReadOnly it cannot be used to change the
            ' floor. For example, with Kaisu = 2, DrawFloorPolygons matches lines whose column 8
            ' is 2, and DrawLowerFloorLines matches those whose column 8 is 1.
            Return SharedState.Kaisu
        End Get
    End Property

    ' Bounds are stored only for this window state (maincad.MainFormEvents.vb, FormClosing).
    Private Const MainWindowNM As Integer = FormWindowState.Normal
    ' Follows each line that LoadRoomNameText appends to the multi-line box.
    Private Const RC_CODE As String = vbCrLf

    ' The room list: Load writes the same file under this literal name.
    Private Function KankyoFile1() As String
        ' The name is relative, with no folder part, so it resolves against the process's current
        ' directory when opened. RoomlistWord296 and MokujiF both return this value, so editing it
        ' renames the file for all three.
        Return "室名一覧.csv"
    End Function

    ' The settings file that SaveStoreyHeightDefaults writes with FilePut(KankyoSettei).
    Private Function TekuWinFileName() As String
        ' This returns whatever Messages.EnvironmentSettingFN gives, evaluated on every call. A
        ' change there changes the file written without any edit to this form.
        Return Messages.EnvironmentSettingFN()
    End Function

    ' The file that WriteDefaultChitairyokuFile writes (ChitairyokuKankyo, then ChitairyokuSiyo).
    Private Function ChikairyokuKankyoFile() As String
        ' The Messages value is passed through unchanged on each call. Nothing here caches or
        ' checks it.
        Return Messages.ºΜ()
    End Function

    ' A dialog filter needs text|pattern; the building files are *.ltc (the command-line check).
    Private Function KosiFileName() As String
        ' In a dialog filter, the part before the bar is the label shown and the part after is the
        ' match pattern, so only names ending in .ltc are listed. Adding another filter needs
        ' another label|pattern pair, joined by a further bar.
        Return "KosiFileName|*.ltc"
    End Function

    ' A dialog filter needs text|pattern; the building files are *.ltc (the command-line check).
    Private Function TC1FileName() As String
        ' This is the same filter as KosiFileName, kept as its own function so that either can
        ' change without the other.
        Return "TC1FileName|*.ltc"
    End Function

    ' The lock file's extension, as Load writes it for the same lock file.
    Private Function fileX() As String
        ' The leading dot is included, so the result can be joined straight onto a base name. For
        ' example, a base of plan gives plan.zaj.
        Return ".zaj"
    End Function

    ' Cuts the file name before its extension; SaveFileAsSimple needs it present.
    Private Function mojiretu_kugiri() As String
        ' The separator is one character long, so the position where it is found marks the end of
        ' the base name directly. A name with several dots has several such positions, and which
        ' one is used depends on whether the caller searches from the left or from the right.
        Return "."
    End Function

    ' The path separator: each pass drops one folder level.
    Private Function suuji_kumimoji() As String
        ' A single backslash, the Windows path separator. Cutting at the last one drops one level:
        ' C:\a\b\c becomes C:\a\b.
        Return "\"
    End Function

    ' The one-character separator of the wall-spec list lines (the -1/+1 offsets in maincad.ApplyWallSpecChanges need one).
    Private Function MSG62() As String
        ' Because the separator is a comma, a field that itself contains a comma splits into two
        ' fields when a line is cut at this separator.
        Return ","
    End Function

    ' Areas rounded to two decimals, read back with Val.
    Private Function 数値ﾌｫｰﾏｯﾄ() As String
        ' Format pads and rounds to exactly two decimals, so 3.1 gives 3.10 and 12 gives 12.00.
        ' Format follows the current culture's decimal separator, while Val reads only a period,
        ' so the round trip holds only where the separator is a period.
        Return "0.00"
    End Function

    ' Ratios truncated to two decimals, read back with Val.
    Private Function 許容壁倍率() As String
        ' This is the same pattern as the area format. The pattern rounds rather than cuts, so
        ' cutting to two places has to happen before Format is called. For example, Fix(x * 100) /
        ' 100 turns 1.239 into 1.23.
        Return "0.00"
    End Function

    ' Lengths in metres from whole millimetres, read back with Val.
    Private Function MMMLTR() As String
        ' The result always has at least one and at most three decimals. For example, 2000 mm
        ' gives 2.0, 910 mm gives 0.91 and 1234 mm gives 1.234, so a whole number of millimetres
        ' never loses a digit.
        Return "0.0##"
    End Function

    ''' <summary>
    ''' The &amp; operator turns n into its decimal text, so n = 3 gives KeyWordCHK3 and a negative
    ''' n keeps its minus sign. Distinct values of n always give distinct strings.
    ''' </summary>
    Private Function KeyWordCHK(ByVal n As Integer) As String
        Return "KeyWordCHK" & n
    End Function

    ''' <summary>
    ''' Each Kisoword and KihonWord function returns its own name as fixed text, so all results in
    ''' this group differ from one another.
    ''' </summary>
    Private Function Kisoword264() As String
        Return "Kisoword264"
    End Function

    Private Function Kisoword91() As String
        Return "Kisoword91"
    End Function

    Private Function Kisoword169() As String
        Return "Kisoword169"
    End Function

    Private Function Kisoword204() As String
        Return "Kisoword204"
    End Function

    Private Function Kisoword354() As String
        Return "Kisoword354"
    End Function

    Private Function KihonWord350() As String
        Return "KihonWord350"
    End Function

    Private Function KihonWord63() As String
        Return "KihonWord63"
    End Function

    ' The room list file, as KankyoFile1.
    Private Function RoomlistWord296() As String
        ' This delegates instead of repeating the literal, so both functions always give the same
        ' file.
        Return KankyoFile1()
    End Function

    ''' <summary>
    ''' Every Title function returns the text of its own name, so the Suffix, Default and FileSuffix
    ''' variants of each kind never compare equal to one another.
    ''' </summary>
    Private Function TitleKyoyoryoku() As String
        Return "TitleKyoyoryoku"
    End Function

    Private Function TitleHomeSuffix() As String
        Return "TitleHomeSuffix"
    End Function

    Private Function TitleHomeDefault() As String
        Return "TitleHomeDefault"
    End Function

    Private Function TitleHomeFileSuffix() As String
        Return "TitleHomeFileSuffix"
    End Function

    Private Function TitleRegionSuffix() As String
        Return "TitleRegionSuffix"
    End Function

    Private Function TitleRegionDefault() As String
        Return "TitleRegionDefault"
    End Function

    Private Function TitleRegionFileSuffix() As String
        Return "TitleRegionFileSuffix"
    End Function

    Private Function TitleFacilitySuffix() As String
        Return "TitleFacilitySuffix"
    End Function

    Private Function TitleFacilityDefault() As String
        Return "TitleFacilityDefault"
    End Function

    Private Function TitleFacilityFileSuffix() As String
        Return "TitleFacilityFileSuffix"
    End Function

    Private Function TitleGeneralSuffix() As String
        Return "TitleGeneralSuffix"
    End Function

    Private Function TitleGeneralDefault() As String
        Return "TitleGeneralDefault"
    End Function

    Private Function TitleGeneralFileSuffix() As String
        Return "TitleGeneralFileSuffix"
    End Function

    Private Function TitleGeneralHomeSuffix() As String
        Return "TitleGeneralHomeSuffix"
    End Function

    Private Function TitleGeneralHomeDefault() As String
        Return "TitleGeneralHomeDefault"
    End Function

    Private Function TitleGeneralHomeFileSuffix() As String
        Return "TitleGeneralHomeFileSuffix"
    End Function

    Private Function TitleDefaultSuffix() As String
        Return "TitleDefaultSuffix"
    End Function

    ''' <summary>
    ''' The mes, yobidasi, hozonfile and OwnerBord functions each return their own name, so callers
    ''' comparing results can rely on them being distinct.
    ''' </summary>
    Private Function mes23_3() As String
        Return "mes23_3"
    End Function

    Private Function mes26_1() As String
        Return "mes26_1"
    End Function

    Private Function mes34_4() As String
        Return "mes34_4"
    End Function

    Private Function mes34_5() As String
        Return "mes34_5"
    End Function

    Private Function mes34_6() As String
        Return "mes34_6"
    End Function

    Private Function yobidasi_name() As String
        Return "yobidasi_name"
    End Function

    Private Function yobidasi_name2() As String
        Return "yobidasi_name2"
    End Function

    Private Function hozonfile_name() As String
        Return "hozonfile_name"
    End Function

    Private Function OwnerBordFileName() As String
        Return "OwnerBordFileName"
    End Function

    ' The room list file, as KankyoFile1.
    Private Function MokujiF() As String
        ' As with RoomlistWord296, delegating keeps this equal to KankyoFile1 after any edit to
        ' that literal.
        Return KankyoFile1()
    End Function

    ''' <summary>
    ''' The og, oh and ou functions return three-letter texts equal to their names, so each result
    ''' is unique among them.
    ''' </summary>
    Private Function ogf() As String
        Return "ogf"
    End Function

    Private Function ogg() As String
        Return "ogg"
    End Function

    Private Function ogh() As String
        Return "ogh"
    End Function

    Private Function ogi() As String
        Return "ogi"
    End Function

    Private Function ogj() As String
        Return "ogj"
    End Function

    Private Function ogk() As String
        Return "ogk"
    End Function

    Private Function ogl() As String
        Return "ogl"
    End Function

    Private Function ogm() As String
        Return "ogm"
    End Function

    Private Function ogn() As String
        Return "ogn"
    End Function

    Private Function ogo() As String
        Return "ogo"
    End Function

    Private Function ogp() As String
        Return "ogp"
    End Function

    Private Function ogq() As String
        Return "ogq"
    End Function

    Private Function ogs() As String
        Return "ogs"
    End Function

    Private Function ogt() As String
        Return "ogt"
    End Function

    Private Function ogu() As String
        Return "ogu"
    End Function

    Private Function ogv() As String
        Return "ogv"
    End Function

    Private Function ogw() As String
        Return "ogw"
    End Function

    Private Function ogx() As String
        Return "ogx"
    End Function

    Private Function ogy() As String
        Return "ogy"
    End Function

    Private Function ogz() As String
        Return "ogz"
    End Function

    Private Function oha() As String
        Return "oha"
    End Function

    Private Function ohb() As String
        Return "ohb"
    End Function

    Private Function ohc() As String
        Return "ohc"
    End Function

    Private Function ohd() As String
        Return "ohd"
    End Function

    Private Function ohe() As String
        Return "ohe"
    End Function

    Private Function ohf() As String
        Return "ohf"
    End Function

    Private Function ohg() As String
        Return "ohg"
    End Function

    Private Function ohh() As String
        Return "ohh"
    End Function

    Private Function ohi() As String
        Return "ohi"
    End Function

    Private Function ohj() As String
        Return "ohj"
    End Function

    Private Function oup() As String
        Return "oup"
    End Function

    Private Function ouq() As String
        Return "ouq"
    End Function

    Private Function our() As String
        Return "our"
    End Function

    Private Function ous() As String
        Return "ous"
    End Function

    Private Function ouu() As String
        Return "ouu"
    End Function

    Private Function ouv() As String
        Return "ouv"
    End Function

    Private Function ouw() As String
        Return "ouw"
    End Function

    Private Function oux() As String
        Return "oux"
    End Function

    Private Function ouy() As String
        Return "ouy"
    End Function

    Private Function ouz() As String
        Return "ouz"
    End Function

    Private Function nyf() As String
        Return "nyf"
    End Function

    ''' <summary>
    ''' The functions from CadInfo through Msg4RaKsH each return their own name as fixed text. None
    ''' depends on form state, so calling them in any order, or repeatedly, gives the same result.
    ''' </summary>
    Private Function CadInfo() As String
        Return "CadInfo"
    End Function

    Private Function ksDim() As String
        Return "ksDim"
    End Function

    Private Function hsDim() As String
        Return "hsDim"
    End Function

    Private Function ilumsg() As String
        Return "ilumsg"
    End Function

    Private Function imsg1() As String
        Return "imsg1"
    End Function

    Private Function imsg2() As String
        Return "imsg2"
    End Function

    Private Function kmsg22016() As String
        Return "kmsg22016"
    End Function

    Private Function Msg1KeC() As String
        Return "Msg1KeC"
    End Function

    Private Function Msg1KeY1() As String
        Return "Msg1KeY1"
    End Function

    Private Function Msg1KeY2() As String
        Return "Msg1KeY2"
    End Function

    Private Function Msg1NasiAfter() As String
        Return "Msg1NasiAfter"
    End Function

    Private Function Msg1NasiBefore() As String
        Return "Msg1NasiBefore"
    End Function

    Private Function Msg1NoWallTest() As String
        Return "Msg1NoWallTest"
    End Function

    Private Function Msg1UP1() As String
        Return "Msg1UP1"
    End Function

    Private Function Msg1UP2() As String
        Return "Msg1UP2"
    End Function

    Private Function Msg1UP3() As String
        Return "Msg1UP3"
    End Function

    Private Function Msg4KeKeH() As String
        Return "Msg4KeKeH"
    End Function

    Private Function Msg4KeKeY() As String
        Return "Msg4KeKeY"
    End Function

    Private Function Msg4RaKeC() As String
        Return "Msg4RaKeC"
    End Function

    Private Function Msg4RaKeH() As String
        Return "Msg4RaKeH"
    End Function

    Private Function Msg4RaKeK() As String
        Return "Msg4RaKeK"
    End Function

    Private Function Msg4RaKoC() As String
        Return "Msg4RaKoC"
    End Function

    Private Function Msg4RaKsH() As String
        Return "Msg4RaKsH"
    End Function

    ''' <summary>
    ''' Each 耐力壁_ function returns the text of its own name. The numbered ones from 1 to 40 differ
    ''' only in the trailing number, so "耐力壁_" &amp; 5 builds the same text that 耐力壁_5 returns.
    ''' </summary>
    Private Function 耐力壁_通り芯() As String
        Return "耐力壁_通り芯"
    End Function

    Private Function 耐力壁_二階通り芯() As String
        Return "耐力壁_二階通り芯"
    End Function

    Private Function 耐力壁_三階通り芯() As String
        Return "耐力壁_三階通り芯"
    End Function

    Private Function 耐力壁_1() As String
        Return "耐力壁_1"
    End Function

    Private Function 耐力壁_2() As String
        Return "耐力壁_2"
    End Function

    Private Function 耐力壁_3() As String
        Return "耐力壁_3"
    End Function

    Private Function 耐力壁_4() As String
        Return "耐力壁_4"
    End Function

    Private Function 耐力壁_5() As String
        Return "耐力壁_5"
    End Function

    Private Function 耐力壁_6() As String
        Return "耐力壁_6"
    End Function

    Private Function 耐力壁_7() As String
        Return "耐力壁_7"
    End Function

    Private Function 耐力壁_8() As String
        Return "耐力壁_8"
    End Function

    Private Function 耐力壁_9() As String
        Return "耐力壁_9"
    End Function

    Private Function 耐力壁_10() As String
        Return "耐力壁_10"
    End Function

    Private Function 耐力壁_11() As String
        Return "耐力壁_11"
    End Function

    Private Function 耐力壁_12() As String
        Return "耐力壁_12"
    End Function

    Private Function 耐力壁_13() As String
        Return "耐力壁_13"
    End Function

    Private Function 耐力壁_14() As String
        Return "耐力壁_14"
    End Function

    Private Function 耐力壁_15() As String
        Return "耐力壁_15"
    End Function

    Private Function 耐力壁_16() As String
        Return "耐力壁_16"
    End Function

    Private Function 耐力壁_17() As String
        Return "耐力壁_17"
    End Function

    Private Function 耐力壁_18() As String
        Return "耐力壁_18"
    End Function

    Private Function 耐力壁_19() As String
        Return "耐力壁_19"
    End Function

    Private Function 耐力壁_20() As String
        Return "耐力壁_20"
    End Function

    Private Function 耐力壁_21() As String
        Return "耐力壁_21"
    End Function

    Private Function 耐力壁_22() As String
        Return "耐力壁_22"
    End Function

    Private Function 耐力壁_23() As String
        Return "耐力壁_23"
    End Function

    Private Function 耐力壁_24() As String
        Return "耐力壁_24"
    End Function

    Private Function 耐力壁_25() As String
        Return "耐力壁_25"
    End Function

    Private Function 耐力壁_26() As String
        Return "耐力壁_26"
    End Function

    Private Function 耐力壁_27() As String
        Return "耐力壁_27"
    End Function

    Private Function 耐力壁_28() As String
        Return "耐力壁_28"
    End Function

    Private Function 耐力壁_29() As String
        Return "耐力壁_29"
    End Function

    Private Function 耐力壁_30() As String
        Return "耐力壁_30"
    End Function

    Private Function 耐力壁_31() As String
        Return "耐力壁_31"
    End Function

    Private Function 耐力壁_32() As String
        Return "耐力壁_32"
    End Function

    Private Function 耐力壁_33() As String
        Return "耐力壁_33"
    End Function

    Private Function 耐力壁_34() As String
        Return "耐力壁_34"
    End Function

    Private Function 耐力壁_35() As String
        Return "耐力壁_35"
    End Function

    Private Function 耐力壁_36() As String
        Return "耐力壁_36"
    End Function

    Private Function 耐力壁_37() As String
        Return "耐力壁_37"
    End Function

    Private Function 耐力壁_38() As String
        Return "耐力壁_38"
    End Function

    Private Function 耐力壁_39() As String
        Return "耐力壁_39"
    End Function

    Private Function 耐力壁_40() As String
        Return "耐力壁_40"
    End Function

    ' The wall-kind codes of the storey-height reduction rows, which ReorderWallRows sorts by.
    Private Function 耐力壁_中() As String
        ' Unlike the functions around it, this value comes from StructuralCalc.Messages at call
        ' time, so the order used by ReorderWallRows follows whatever that library defines.
        Return StructuralCalc.Messages.KindCodeA
    End Function

    Private Function 耐力壁_右() As String
        ' This is read from the same StructuralCalc.Messages class as 耐力壁_中, so the three kind
        ' codes come from one source.
        Return StructuralCalc.Messages.KindCodeB
    End Function

    Private Function 耐力壁_無し() As String
        ' This is the third kind code, again taken from StructuralCalc.Messages on every call
        ' rather than stored in the form.
        Return StructuralCalc.Messages.KindCodeC
    End Function

    ''' <summary>
    ''' The KABE_TEIGEN and KAIDAN functions return their own names. The MIN, MIN3 and MAX error
    ''' variants are separate functions, so each text can change on its own.
    ''' </summary>
    Private Function KABE_TEIGEN_KAIDAN_SOROE() As String
        Return "KABE_TEIGEN_KAIDAN_SOROE"
    End Function

    Private Function KABE_TEIGEN_KAIDAN_SOROE_ERR() As String
        Return "KABE_TEIGEN_KAIDAN_SOROE_ERR"
    End Function

    Private Function KABE_TEIGEN_KAIDAN_SOROE_MIN_ERR() As String
        Return "KABE_TEIGEN_KAIDAN_SOROE_MIN_ERR"
    End Function

    Private Function KABE_TEIGEN_KAIDAN_SOROE_MIN_ERR3() As String
        Return "KABE_TEIGEN_KAIDAN_SOROE_MIN_ERR3"
    End Function

    Private Function KABE_TEIGEN_KAIDAN_SOROE_MAX_ERR() As String
        Return "KABE_TEIGEN_KAIDAN_SOROE_MAX_ERR"
    End Function

    Private Function KABE_TEIGEN_KEKKA_NONE() As String
        Return "KABE_TEIGEN_KEKKA_NONE"
    End Function

    Private Function KAIDAN_ERR() As String
        Return "KAIDAN_ERR"
    End Function

    ''' <summary>
    ''' The three caption functions return their names, and the result does not vary with the
    ''' message a caption accompanies.
    ''' </summary>
    Private Function POP_CAPTION_MSG() As String
        Return "POP_CAPTION_MSG"
    End Function

    Private Function STOP_CAPTION_MSG() As String
        Return "STOP_CAPTION_MSG"
    End Function

    Private Function NONE_CAPTION_MSG() As String
        Return "NONE_CAPTION_MSG"
    End Function

    ''' <summary>
    ''' Each MSG function returns MSG followed by its own number, so MSG63 gives MSG63 and MSG2680
    ''' gives MSG2680.
    ''' </summary>
    Private Function MSG63() As String
        Return "MSG63"
    End Function

    Private Function MSG67() As String
        Return "MSG67"
    End Function

    Private Function MSG72() As String
        Return "MSG72"
    End Function

    Private Function MSG77() As String
        Return "MSG77"
    End Function

    Private Function MSG2680() As String
        Return "MSG2680"
    End Function

    Private Function MSG2681() As String
        Return "MSG2681"
    End Function

    Private Function MSG2682() As String
        Return "MSG2682"
    End Function

    Private Function MSG2683() As String
        Return "MSG2683"
    End Function

    Private Function MSG2684() As String
        Return "MSG2684"
    End Function

    Private Function MSG2685() As String
        Return "MSG2685"
    End Function

    Private Function MSG2686() As String
        Return "MSG2686"
    End Function

    Private Function MSG2687() As String
        Return "MSG2687"
    End Function

    Private Function MSG2688() As String
        Return "MSG2688"
    End Function

    Private Function MSG2689() As String
        Return "MSG2689"
    End Function

    Private Function MSG2690() As String
        Return "MSG2690"
    End Function

    Private Function MSG3003() As String
        Return "MSG3003"
    End Function

    Private Function MSG3004() As String
        Return "MSG3004"
    End Function

    Private Function MSG3005() As String
        Return "MSG3005"
    End Function

    Private Function MSG3006() As String
        Return "MSG3006"
    End Function

    Private Function MSG3007() As String
        Return "MSG3007"
    End Function

    Private Function MSG3008() As String
        Return "MSG3008"
    End Function

    Private Function MSG3009() As String
        Return "MSG3009"
    End Function

    Private Function MSG3010() As String
        Return "MSG3010"
    End Function

    Private Function MSG4076() As String
        Return "MSG4076"
    End Function

    Private Function MSG4078() As String
        Return "MSG4078"
    End Function

    ''' <summary>
    ''' The MB_M, TEKU and m functions return their names unchanged.
    ''' </summary>
    Private Function MB_M2() As String
        Return "MB_M2"
    End Function

    Private Function MB_M3() As String
        Return "MB_M3"
    End Function

    Private Function MB_M4() As String
        Return "MB_M4"
    End Function

    Private Function TEKU() As String
        Return "TEKU"
    End Function

    Private Function m2() As String
        Return "m2"
    End Function

    Private Function m3() As String
        Return "m3"
    End Function

    Private Function m428() As String
        Return "m428"
    End Function

    Private Function m46() As String
        Return "m46"
    End Function

    ''' <summary>
    ''' The Japanese-named functions return their own names, so the text they return is in the same
    ''' script as the name.
    ''' </summary>
    Private Function メッセージ_誤差補正有効1() As String
        Return "メッセージ_誤差補正有効1"
    End Function

    Private Function メッセージ_誤差補正有効2() As String
        Return "メッセージ_誤差補正有効2"
    End Function

    Private Function メッセージタイトル_実行前確認() As String
        Return "メッセージタイトル_実行前確認"
    End Function

    Private Function スキップ() As String
        Return "スキップ"
    End Function

    Private Function 試用_印刷() As String
        Return "試用_印刷"
    End Function

    Private Function 試用一覧表示_タイトル() As String
        Return "試用一覧表示_タイトル"
    End Function

    Private Function 試用一覧表示_セット() As String
        Return "試用一覧表示_セット"
    End Function

    ''' <summary>
    ''' The remaining message functions down to BaseAREAinside18 follow the same rule: each returns
    ''' the exact text of its name.
    ''' </summary>
    Private Function csy_insatu_taikentira() As String
        Return "csy_insatu_taikentira"
    End Function

    Private Function kainyu_msg5() As String
        Return "kainyu_msg5"
    End Function

    Private Function hizai() As String
        Return "hizai"
    End Function

    Private Function hizai1() As String
        Return "hizai1"
    End Function

    Private Function keisan_meirei3() As String
        Return "keisan_meirei3"
    End Function

    Private Function keisan_meirei5() As String
        Return "keisan_meirei5"
    End Function

    Private Function keisan_meirei6() As String
        Return "keisan_meirei6"
    End Function

    Private Function keisan_meirei12() As String
        Return "keisan_meirei12"
    End Function

    Private Function keisan_meirei16() As String
        Return "keisan_meirei16"
    End Function

    Private Function keisan_meirei17() As String
        Return "keisan_meirei17"
    End Function

    Private Function max_msg1() As String
        Return "max_msg1"
    End Function

    Private Function max_msg2() As String
        Return "max_msg2"
    End Function

    Private Function max_msg3() As String
        Return "max_msg3"
    End Function

    Private Function max_msg44() As String
        Return "max_msg44"
    End Function

    Private Function max_msg5() As String
        Return "max_msg5"
    End Function

    Private Function max_msg6() As String
        Return "max_msg6"
    End Function

    Private Function max_msg7() As String
        Return "max_msg7"
    End Function

    Private Function max_msg8() As String
        Return "max_msg8"
    End Function

    Private Function max_msg9() As String
        Return "max_msg9"
    End Function

    Private Function max_msg10() As String
        Return "max_msg10"
    End Function

    Private Function checkmsg100() As String
        Return "checkmsg100"
    End Function

    Private Function checkmsg101() As String
        Return "checkmsg101"
    End Function

    Private Function sindan_naiyo48() As String
        Return "sindan_naiyo48"
    End Function

    Private Function sindan_naiyo49() As String
        Return "sindan_naiyo49"
    End Function

    Private Function kabe_setti() As String
        Return "kabe_setti"
    End Function

    Private Function kabesetti1() As String
        Return "kabesetti1"
    End Function

    Private Function kabesetti2() As String
        Return "kabesetti2"
    End Function

    Private Function messe0003() As String
        Return "messe0003"
    End Function

    Private Function messe20003() As String
        Return "messe20003"
    End Function

    Private Function messe0004() As String
        Return "messe0004"
    End Function

    Private Function printmsg() As String
        Return "printmsg"
    End Function

    Private Function printmsg1() As String
        Return "printmsg1"
    End Function

    Private Function printmsg_taitoru() As String
        Return "printmsg_taitoru"
    End Function

    Private Function printhyou1() As String
        Return "printhyou1"
    End Function

    Private Function printhyou2() As String
        Return "printhyou2"
    End Function

    Private Function printhyou3() As String
        Return "printhyou3"
    End Function

    Private Function printhyou4() As String
        Return "printhyou4"
    End Function

    Private Function printhyou10() As String
        Return "printhyou10"
    End Function

    Private Function printhyou11() As String
        Return "printhyou11"
    End Function

    Private Function kencyou1() As String
        Return "kencyou1"
    End Function

    Private Function kencyou2() As String
        Return "kencyou2"
    End Function

    Private Function 振る舞いチェック_越前() As String
        Return "振る舞いチェック_越前"
    End Function

    Private Function TenkaiKasyo() As String
        Return "TenkaiKasyo"
    End Function

    Private Function TenkaiYobi() As String
        Return "TenkaiYobi"
    End Function

    Private Function KEN_SYUSOU() As String
        Return "KEN_SYUSOU"
    End Function

    Private Function InsatuSEITA() As String
        Return "InsatuSEITA"
    End Function

    Private Function MadoTenkyoMemori() As String
        Return "MadoTenkyoMemori"
    End Function

    Private Function ShindokeiKakudo() As String
        Return "ShindokeiKakudo"
    End Function

    Private Function ShindokeiTenstyle() As String
        Return "ShindokeiTenstyle"
    End Function

    Private Function PrinterName() As String
        Return "PrinterName"
    End Function

    Private Function PrinterKamiSize() As String
        Return "PrinterKamiSize"
    End Function

    Private Function PrinterYok() As String
        Return "PrinterYok"
    End Function

    Private Function InsatuTateYoko() As String
        Return "InsatuTateYoko"
    End Function

    ''' <summary>
    ''' BaseAREAinside1 to BaseAREAinside18 differ only in their trailing number. For any n from 1
    ''' to 18, "BaseAREAinside" &amp; n produces the same text as the matching function.
    ''' </summary>
    Private Function BaseAREAinside1() As String
        Return "BaseAREAinside1"
    End Function

    Private Function BaseAREAinside2() As String
        Return "BaseAREAinside2"
    End Function

    Private Function BaseAREAinside3() As String
        Return "BaseAREAinside3"
    End Function

    Private Function BaseAREAinside4() As String
        Return "BaseAREAinside4"
    End Function

    Private Function BaseAREAinside5() As String
        Return "BaseAREAinside5"
    End Function

    Private Function BaseAREAinside6() As String
        Return "BaseAREAinside6"
    End Function

    Private Function BaseAREAinside7() As String
        Return "BaseAREAinside7"
    End Function

    Private Function BaseAREAinside8() As String
        Return "BaseAREAinside8"
    End Function

    Private Function BaseAREAinside9() As String
        Return "BaseAREAinside9"
    End Function

    Private Function BaseAREAinside10() As String
        Return "BaseAREAinside10"
    End Function

    Private Function BaseAREAinside11() As String
        Return "BaseAREAinside11"
    End Function

    Private Function BaseAREAinside12() As String
        Return "BaseAREAinside12"
    End Function

    Private Function BaseAREAinside13() As String
        Return "BaseAREAinside13"
    End Function

    Private Function BaseAREAinside14() As String
        Return "BaseAREAinside14"
    End Function

    Private Function BaseAREAinside15() As String
        Return "BaseAREAinside15"
    End Function

    Private Function BaseAREAinside16() As String
        Return "BaseAREAinside16"
    End Function

    Private Function BaseAREAinside17() As String
        Return "BaseAREAinside17"
    End Function

    Private Function BaseAREAinside18() As String
        Return "BaseAREAinside18"
    End Function

    ''' <summary>
    ''' Public constants inside a Private nested class can be reached only from maincad code,
    ''' written as Win3FD_9000.wsicad. Being Const, they cannot be assigned at run time.
    ''' </summary>
    Private Class Win3FD_9000
        Public Const wsicad As String = "wsicad"
        Public Const wsdwc As String = "wsdwc"
        Public Const wsdxf As String = "wsdxf"
        Public Const wsmxt As String = "wsmxt"
        Public Const wsdw1 As String = "wsdw1"
    End Class

    ''' <summary>
    ''' Each constant's value is the same text as its identifier, including the half-width katakana
    ''' forms. A comparison matches only that exact text, because full-width and half-width katakana
    ''' are different characters.
    ''' </summary>
    Private Class MSG_ID
        Public Const ｺﾔｳﾗﾒﾝｾｷｹｲｻﾝｴﾗｰ As String = "ｺﾔｳﾗﾒﾝｾｷｹｲｻﾝｴﾗｰ"
        Public Const CADｶｲｾｷｹｲｻﾝｺﾝﾌｧｰﾑ As String = "CADｶｲｾｷｹｲｻﾝｺﾝﾌｧｰﾑ"
        Public Const ｶｸﾆﾝ As String = "ｶｸﾆﾝ"
        Public Const 屋根太陽光数値ｴﾗｰ As String = "屋根太陽光数値ｴﾗｰ"
        Public Const 再入力 As String = "再入力"
        Public Const 小屋ﾗｰｸﾞ3数値ｴﾗｰ As String = "小屋ﾗｰｸﾞ3数値ｴﾗｰ"
        Public Const ｿﾄｶﾍﾞﾅｼ As String = "ｿﾄｶﾍﾞﾅｼ"
        Public Const ﾁｭｳｶﾍﾞﾅｼ As String = "ﾁｭｳｶﾍﾞﾅｼ"
        Public Const ﾃｲｶﾍﾞﾅｼ As String = "ﾃｲｶﾍﾞﾅｼ"
    End Class

    ''' <summary>
    ''' This follows the same layout as MSG_ID: every value is its identifier text, and the
    ''' j-numbered constants differ only in their digits.
    ''' </summary>
    Private Class umekoms
        Public Const error1 As String = "error1"
        Public Const gamen As String = "gamen"
        Public Const j0326 As String = "j0326"
        Public Const j0617 As String = "j0617"
        Public Const j0618 As String = "j0618"
        Public Const j0619 As String = "j0619"
        Public Const j0620 As String = "j0620"
        Public Const j0621 As String = "j0621"
        Public Const j0622 As String = "j0622"
        Public Const j0623 As String = "j0623"
        Public Const j0624 As String = "j0624"
        Public Const j0625 As String = "j0625"
        Public Const modori As String = "modori"
        Public Const ok As String = "ok"
        Public Const shohou As String = "shohou"
        Public Const teikyou1 As String = "teikyou1"
        Public Const teikyou2 As String = "teikyou2"
    End Class

    ''' <summary>
    ''' Four Tmsg constants, each holding its own identifier as its value.
    ''' </summary>
    Private Class 特殊壁
        Public Const Tmsg_02420 As String = "Tmsg_02420"
        Public Const Tmsg_02421 As String = "Tmsg_02421"
        Public Const Tmsg_02422 As String = "Tmsg_02422"
        Public Const Tmsg_02423 As String = "Tmsg_02423"
    End Class

    ' maincad.WallRadioSetHandlers: the format of the snow addition cut to two decimals, and the numbers written
    ' into the boxes beside SekisetuTaniJ's default 3 (maincad.WeightDefaultsAndRoofSlope) and SekisetuJisin = 0.35.
    Private Class 積雪
        ''' <summary>
        ''' As a Format pattern it always shows two decimals, so 0.5 becomes 0.50 and 1 becomes
        ''' 1.00.
        ''' </summary>
        Public Const Tmsg_01358 As String = "0.00"
        ''' <summary>
        ''' Unlike the other three members of this class, this value is its own identifier text
        ''' rather than a number or a pattern.
        ''' </summary>
        Public Const Tmsg_01359 As String = "Tmsg_01359"
        ''' <summary>
        ''' The number is stored as text, so Val turns it back into the number 3.
        ''' </summary>
        Public Const Tmsg_01361 As String = "3"
        ''' <summary>
        ''' Val reads this text as 0.35 under every culture, because Val accepts only a period as
        ''' the decimal point.
        ''' </summary>
        Public Const Tmsg_01364 As String = "0.35"
    End Class

End Class
End Namespace
