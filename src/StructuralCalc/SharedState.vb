' Holds process-wide state as public fields of one module, so any code in the project can read or
' write them without qualifying the module name and without creating an instance. No method here
' initializes them. Each field starts at its type's default until other code assigns it: 0 for
' Integer and Single, False for Boolean, and Nothing for String and for fields declared with no As
' clause, which are typed Object and resolved by late binding. Every value is shared, so a write
' by one caller is seen by every later reader. The order in which code sets and reads a field
' therefore decides what it sees.
Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' This flag is an Integer rather than a Boolean, so tests against it compare to a specific
    ''' number. It starts at 0.
    ''' </summary>
    Public ThreeStoryNCheck As Integer
    ''' <summary>
    ''' Visual Basic accepts non-ASCII identifiers, so this name is referenced exactly as written.
    ''' Like the other counters it defaults to 0.
    ''' </summary>
    Public 積雪算定No As Integer
    ''' <summary>
    ''' This and the next two String fields default to Nothing. In Visual Basic, Nothing compares
    ''' equal to an empty string with =, so a test such as EavesRFloorWallNote = "" is True before
    ''' any assignment.
    ''' </summary>
    Public EavesRFloorWallNote As String
    Public EavesThreeFloorWallNote As String
    Public EavesTwoFloorWallNote As String
    Public TaiyoPsentakuNo As Integer
    ''' <summary>
    ''' Single keeps about seven significant digits, so a value stored here can differ in its low
    ''' digits from a Double it is compared with; for example 0.1 stored as Single widens to about
    ''' 0.100000001 as Double.
    ''' </summary>
    Public TaiyoPmenseki As Single
    Public SolarPanelPresentChk As Boolean
    Public 柱低減係数Chk As Boolean
    ''' <summary>
    ''' The three counters numbered 1 to 3 are separate Integer fields rather than an array, so code
    ''' that walks them has to name each one.
    ''' </summary>
    Public KabeTeigen1Count As Integer
    Public KabeTeigen2Count As Integer
    Public KabeTeigen3Count As Integer
    Public FileHozonChk As Boolean
    Public KetaHyojiChk As Boolean
    ''' <summary>
    ''' These are Integer fields, so a fractional value assigned under implicit conversion is
    ''' rounded to the nearest even integer at halves: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public HyojiKakudairitu As Integer
    Public HyojiGamenW As Integer
    Public HyojiGamenH As Integer
    Public KOJIFOLDACount As Integer
    Public SitumeiHyoHaba As Integer
    Public TextSentakuChk As Boolean
    Public HAYAIMONOGATI As Boolean
    ''' <summary>
    ''' These four String fields start as Nothing. Len of Nothing is 0, so length checks treat an
    ''' unset value as empty.
    ''' </summary>
    Public KanriPCname As String
    Public Hostname As String
    Public KidoTime As String
    Public KIdoDate As String
    Public YomikomiFileName As String
    Public MensekiCount As Integer
    Public KobetuMensekiCount As Integer
    Public KabetyoCount As Integer
    Public SubPaneiHyoji As Boolean
    Public KeisanNo1 As Integer
    Public KeisanNo2 As Integer
    Public RG1REED As String
    Public RG2REED As String
    Public RG3REED As String
    Public RG4REED As String
    Public FozonHenkoChk As Boolean
    Public FozonHenkoChk2 As Boolean
    Public KabeSujiHoseiChk As Boolean
    Public KaikokabeKeisanChk As Boolean
    Public KaikokabeKeisanChk2 As Boolean
    Public KihonFolder As String
    Public NanameMojiHyojiChk As Boolean
    Public YWallTextDisplayChk As Boolean
    Public RekkaTeigenChk As Boolean
    Public RekkaHokyoChk As Boolean
    Public DataSeiriChk As Boolean
    Public SonotaTrykChk As Boolean
    ''' <summary>
    ''' This is the first of many fields with no As clause. Each is Object and holds whatever value
    ''' was last assigned, with that value's own runtime type. Operators on it are resolved at run
    ''' time, so a field holding "6" multiplied by 2 gives 12 because the string is converted to a
    ''' number then.
    ''' </summary>
    Public KaikoKijunTairyoku
    Public TaityokuRitu
    Public TaikenbanChk As Boolean
    Public KaikoKijunTairyokuChk
    Public SetugoHeimenChk
    Public KeijoWarimasiChk
    Public HorizontalFloorNo As Integer
    Public KisoSiyoPrnChk
    Public GetTempChk As Boolean
    Public MsgHelpChk
    Public GoPrintChk As Boolean
    Public TatamiMai
    Public YukamensekiKoryoChk As Boolean
    Public FormNameChk As Boolean
    Public ParallelBChk As Boolean
    Public KaitenChk As Boolean
    Public HooiKaiten
    Public SutiNyurokuDataCount As Integer
    Public KabeHotomeChk As Boolean
    Public KabeIroChk As Boolean
    Public WallUsageDisplay
    Public FloorDisplayChk As Boolean
    Public FloorDisplayNo
    Public TyokuYukaMensekiChk As Boolean
    Public TyokuKaberituMensekiChk As Boolean
    Public HituyouTairyokuChk As Boolean
    Public SindanNaiyoChk
    Public BalconyPrintChk As Boolean
    Public KisoSiyoHenkoChk
    Public ZokuHenkoChk As Boolean
    Public DFJokaiChk As Boolean
    Public JokaiChk1 As Boolean
    Public JokaiChk2 As Boolean
    Public DFOuterChk As Boolean
    Public Renkabe As Boolean
    Public DFRenkabe As Boolean
    Public DFRenkabeMoto As Boolean
    Public HaspChkHoho
    Public HaspDojiSyuryoChk As Boolean
    Public USBumuChk As Boolean
    Public USBID
    Public KakuMensekiKeisan As Boolean
    Public TairyokuKeisan
    ''' <summary>
    ''' This Integer sits next to the untyped TairyokuKeisan, so the two hold values of different
    ''' types and are not interchangeable without conversion.
    ''' </summary>
    Public 耐力低減計算 As Integer
    Public HokokusyoBango
    Public TaiShindan
    Public TaiShindanKOHO
    Public KisoBunRui
    Public WKisoBunRui
    Public WWKisoBunRui
    Public JisinTiikiKeisu
    Public JisinTiikiKeisuButton
    Public Kouzoutai As Single
    ''' <summary>
    ''' These Single fields always hold a number and read as 0 before assignment, unlike the untyped
    ''' neighbors that follow them.
    ''' </summary>
    Public RekkaTairyokuFw元 As Single
    Public LintelStrengthFw As Single
    Public LintelStrengthSw As Single
    Public RekkaRanku As Integer
    Public RekkaSetugokDj As Single
    Public RekkaHasiraSetugoT0
    Public RekkaSetugoTeigenKj
    ''' <summary>
    ''' From here through WWWRekaTeigen most fields are untyped, so any of them may hold a scalar or
    ''' an array. The declaration alone does not fix which.
    ''' </summary>
    Public WHasiraSetugoTa
    Public WHasiraSetugoT0
    Public WKabeTiryoku
    Public WKabeNagasa
    Public WSetugoNo
    Public WKaikoHaba
    Public WKaikoBetu
    Public WRekaNo
    Public WSetugoTeigen
    Public WRekaTeigen
    Public WKaikoTeigen
    Public WWOpeningWidth
    Public WWOpeningSeparate
    Public WWRekaNo
    Public WWCount
    Public W2SetugoNo
    Public W2RekaNo
    Public W2RekaNo1
    Public W2RekaNo2
    Public W2RekaNo3
    Public W2RekaNo4
    Public W2KaikoHaba
    Public W2KaikoBetu
    Public W2KisoBunRui
    ''' <summary>
    ''' This is one of the few String fields in this group. It reads as Nothing until set, as do its
    ''' Object neighbors, but it can only ever hold text.
    ''' </summary>
    Public WW部分階数検討 As String
    Public WWWRekaTeigen
    Public WW開口部耐力計算Chk As Boolean
    Public TasetuTiku
    Public SekisetuHukasa
    Public SekisetuTairyoku
    Public SekisetuTuika
    Public SekisetuTaniJ
    Public SekisetuYane
    Public SekisetuNoki
    Public SekisetuJisin
    Public WFloorUse
    Public WYukaSiyoHukinuke As Boolean
    ''' <summary>
    ''' This Integer counter sits among untyped fields. Unset, it reads 0 rather than Nothing.
    ''' </summary>
    Public HiutiSeinoMCount As Integer
    Public SaikoTakasa
    Public TemporarySupport
    Public RatioT
    Public C0sendanryoku
    Public Region10YearChk
    Public KonKozoWarimasi
    Public FaceMaterial
    Public Opening
    Public ReadChk
    Public SaisyoYomiChk As Boolean
    Public KabeRyoSanteiCHK As Boolean
    Public YukaMensekiSanteiCHK As Boolean
    ''' <summary>
    ''' These two are untyped even though they are named as counts, so they read as Nothing rather
    ''' than 0 until set, and a numeric conversion of that Nothing gives 0.
    ''' </summary>
    Public HyoList1Count
    Public HyoList2Count
    Public ReferenceDrawing
    Public SankoFormChk As Boolean
    Public GaiyoSetteiCHK As Boolean
    Public KabeColor
    Public KabeBairitu
    Public TagWidth As Integer
    Public SankakuDataCount As Integer
    ''' <summary>
    ''' These two Single fields are declared next to SankakuDataCount and start at 0 until assigned.
    ''' </summary>
    Public SankakuDataWX As Single
    Public SankakuDataWY As Single
    Public DfGRIDReg
    Public DfGRID
    Public GRID
    Public GRIDONCHK As Boolean
    Public TdgWidth As Integer
    Public GRIDColorUpCHK As Boolean
    Public GridColor
    Public GridBunkatu As Integer
    Public Gosa As Integer
    Public Miman900Chk As Boolean
    Public NanameGosa
    ''' <summary>
    ''' Nine Boolean flags follow the pattern X, Y and N, each numbered 1 to 3, and all start False.
    ''' Converting one to Integer gives -1 for True, not 1.
    ''' </summary>
    Public Sujikai900MimanChkX1 As Boolean
    Public Sujikai900MimanChkX2 As Boolean
    Public Sujikai900MimanChkX3 As Boolean
    Public Sujikai900MimanChkY1 As Boolean
    Public Sujikai900MimanChkY2 As Boolean
    Public Sujikai900MimanChkY3 As Boolean
    Public Sujikai900MimanChkN1 As Boolean
    Public Sujikai900MimanChkN2 As Boolean
    Public Sujikai900MimanChkN3 As Boolean
    Public TcgWidth As Integer
    Public IdoKakuninCHK As Boolean
    Public DATEinsatuCHK
    Public DATEinsatu
    Public DisplayCoords
    Public WorkKabeLineCount As Integer
    Public WorkLineCount As Integer
    Public LineCount As Integer
    Public KabeCount As Integer
    Public YukaGoseiCount As Integer
    Public SentakuYukaGoseiCount As Integer
    Public YukaKukakuCount As Integer
    Public SentakuYukaKukakuCount As Integer
    Public FloorPartitionDirection As Integer
    Public Kaku4Count As Integer
    Public SentakuKaku4Count As Integer
    Public Kaku3Count As Integer
    Public SentakuKaku3Count As Integer
    ''' <summary>
    ''' These are six untyped slots, three X and three Y. Each stays Nothing until assigned, and a
    ''' numeric conversion of Nothing yields 0.
    ''' </summary>
    Public WCoordX1
    Public WCoordX2
    Public WCoordX3
    Public WCoordY1
    Public WCoordY2
    Public WCoordY3
    Public WWorkLine As Integer
    Public SinWorkLine As Integer
    ''' <summary>
    ''' This is the same six-slot layout as the WCoord fields above, kept as a second, independent
    ''' set. Writing one set does not change the other.
    ''' </summary>
    Public WWCoordX1
    Public WWCoordX2
    Public WWCoordX3
    Public WWCoordY1
    Public WWCoordY2
    Public WWCoordY3
    Public TegWidth As Integer
    Public Situmei As String
    Public Situmei1 As String
    Public Situmei2 As String
    Public SitumeiHyoji
    Public SitumeiHyoji1
    Public FloorAttribute
    Public TbgWidth As Integer
    Public NanameKabeUMU As Boolean
    Public FloorDuplicatePresent As Boolean
    Public DuplicatePresentChk As Boolean
    Public KaberyoSaiKeisanChk As Boolean
    Public SetugoKekkaHyoji
    Public SumiKadoCount
    ''' <summary>
    ''' Zoom is an Integer, while ZoomBaiRitu, HyojunBairitu and BaiRitu are untyped. A fractional
    ''' ratio can be held in the latter but is rounded if copied into Zoom; for example 1.5 becomes
    ''' 2.
    ''' </summary>
    Public Zoom As Integer
    Public ZoomBaiRitu
    Public HyojunBairitu
    Public BaiRitu
    Public ScaleHyoji
    Public GenTenSousaCHK As Boolean
    Public GenTenSousaX
    Public GenTenSousaY
    Public GenTenIDO_AllCHK As Boolean
    ''' <summary>
    ''' SinCount and the X, Y and diagonal counts below are separate Integer fields. Nothing here
    ''' keeps them consistent with one another.
    ''' </summary>
    Public SinCount As Integer

    Public XSinCount As Integer
    Public YSinCount As Integer
    Public XAxisLabel As Integer
    Public YAxisLabel As Integer
    Public AxisDirection As Integer
    Public AxisNameNumber As Integer

    Public NanameSinCount As Integer

    Public SinGenten As Integer

    Public SetugoKekkaFormChk As Boolean
    Public SetugoKekkaKeisanCHK As Boolean
    Public SetugoTenX
    Public SetugoTenY
    Public KanaKanriCHK As Boolean


    Public NFloorLineChk As Boolean
    Public TantyuKeisanCHK As Boolean
    Public L1HasiraCHK As Boolean
    Public TSBairitudataChk As Boolean
    Public TSdataChk1
    Public TSdataChk2
    Public TSdataChk3
    Public DFTSBairitudataChk As Boolean
    Public DFTSdataChk1
    Public DFTSdataChk2
    Public DFTSdataChk3
    Public KanaHyojiCHK
    Public KanaKeisanCHK
    Public AxisDisplay As Integer
    Public HelpFormChk As Boolean
    Public ZokuseiHensyuFormChk As Boolean
    Public ZokuseiHensyu1FormChk As Boolean
    Public FromZokuseiHensyu1 As Integer

    Public GentenIDOX
    Public GentenIDOY
    Public GentenIDOChk As Boolean
    Public Kijunten As Integer
    Public PointStyle As Integer
    Public WorkStyle As Integer
    Public WorkSentakuSyile As Integer
    Public SankakuChk As Integer
    Public KankyoChk As Boolean
    ''' <summary>
    ''' These two fields are typed as Point rather than Object, so only Point values can be assigned
    ''' to them.
    ''' </summary>
    Public ptStart As Point
    Public ptEnd As Point
    Public SentakuZumiChk As Boolean
    Public JusokuChk As Boolean
    Public PTypeChk As Integer
    Public KeisanKekkaFormChk As Boolean
    Public YomikomiFormChk As Boolean
    Public KankyoFormChk As Boolean
    Public DriveFormChk As Boolean
    Public VersionFormChk As Boolean
    Public UserFormChk As Boolean
    Public InsatuFormChk As Boolean
    Public SekeiFormChk As Boolean
    Public OffsetFormChk As Boolean
    Public ParallelCopyChk As Boolean
    Public HiutiChk
    Public HiutiNO
    Public HiutiSyurui
    Public Oset

    Public CopyMoveChk As Integer
    Public DanperNo
    Public Yhaba
    Public YHeight
    Public Ykiten
    Public Ybunkatu
    Public DanperName
    Public DanperBairitu
    Public DanperBairitu1
    Public DanperUMUchk As Boolean
    Public Danper2UMUchk As Boolean
    Public KekkaFormChk

    Public KabeNyoryokuNO

    Public JidoHozonChk As Boolean
    Public JidoHozonTime
    Public HozonTime
    Public KoyaTakasa
    Public KyoyoHensinRitu
    Public KyoyoHensinChk As Boolean

    ''' <summary>
    ''' Kaisu is one Integer. The numbered Kaisu11 to Kaisu33 fields near the end are separate and
    ''' do not change when it does.
    ''' </summary>
    Public Kaisu As Integer

    Public RoofFactor1
    Public RoofFactor2
    Public FloorLoad
    Public FloorLoad2
    Public YaneJuryo
    Public JuYaneSyurui
    Public JuTasetuTiku
    Public JuSekisetu
    Public JibanSyurui
    Public JibanBairitu
    Public YaneSyurui
    Public Kaidate
    Public YaneSyuruiKaju

    Public Jusoku31Chk As Boolean

    Public JusokuCount As Integer

    Public JusokuKobetuCount As Integer

    Public TakakuCount


    Public KenkokuTakaChk1 As Boolean
    Public KenkokuTakaChk2 As Boolean
    Public KenkokuSetugoCount


    Public SetugoSiyoChk As Boolean

    Public FileChk
    Public SubFileChk

    ''' <summary>
    ''' These six String fields are Nothing until assigned. Concatenation with &amp; treats Nothing
    ''' as empty, so joining one with a file name before assignment yields just the file name.
    ''' </summary>
    Public DATADRIVE As String
    Public WallstatDRIVE As String
    Public DxfDrive As String
    Public WEEDRIVE As String
    Public T3DATADRIVE As String
    Public TaihiDRIVE As String

    Public FileName As String
    Public YomiFileName As String
    Public FileDXFName As String

    Public Pinsatu As String
    Public Pinsatu2 As String

    Public PLeft
    Public PTop

    Public PrinetSetteiChk As Boolean
    Public InsatuFont As String

    Public GRIDinsatuCHK As Boolean

    Public E_drive As String
    Public PASSWORD1 As String
    Public PASSWORD3 As String
    Public VERSION As String

    Public VERSIONSUB As String
    Public Siyoban As String
    ''' <summary>
    ''' Before assignment this Date equals Date.MinValue, so an unset check can compare against that
    ''' value.
    ''' </summary>
    Public Datechk As Date

    Public HozonCHK As Boolean

    ''' <summary>
    ''' These six Boolean flags are lettered A to F and all start False.
    ''' </summary>
    Public ExtraFlagA As Boolean
    Public ExtraFlagB As Boolean
    Public ExtraFlagC As Boolean
    Public ExtraFlagD As Boolean
    Public ExtraFlagE As Boolean
    Public ExtraFlagF As Boolean

    Public DxfMoveChk As Boolean
    Public DxfDisplayChk As Boolean
    Public DxfLoadChk As Boolean
    ''' <summary>
    ''' DXF_GentenIchi through DxfCharCount are untyped, so the counts may hold any numeric type and
    ''' arithmetic on them is done by late binding.
    ''' </summary>
    Public DXF_GentenIchi
    Public DxfDataXcount
    Public DxfDataYcount
    Public DxfData1count
    Public DxfData2count
    Public DxfData3count
    Public DxfHasiraHaba
    Public DxfSankakuTeihen
    Public DxfSankakuTakasa
    Public DxfCADType
    Public DxfCharCount

    Public SaisyoChk As Boolean
    Public Saisyo1Chk As Boolean
    Public SaisyoScaleChk As Boolean

    ''' <summary>
    ''' This Boolean lives in the module rather than a local, so its value persists between calls
    ''' until some code resets it.
    ''' </summary>
    Public bDown As Boolean
    Public TansenSakujoChk As Boolean
    Public EriaSerchChk As Boolean
    Public DrawstyleChk As Boolean
    Public ShiftDownChk As Boolean
    Public FromLoadChk As Boolean
    Public MoveCopyChk As Boolean
    Public Sankaku
    Public PairChk
    ''' <summary>
    ''' LLength and MMeasure are Integer, while L1Length to L4Length and LCount are untyped. Values
    ''' copied into the Integer fields are converted and rounded, for example 7.5 becomes 8.
    ''' </summary>
    Public LLength As Integer
    Public MMeasure As Integer
    Public L1Length
    Public L2Length
    Public L3Length
    Public L4Length
    Public LCount
    Public SumiKakuChk As Boolean
    Public XTori
    Public YTori
    Public NTori
    Public HariXWidth2
    Public HariYWidth2
    Public JikuNameHen As String

    Public SanteiKai As Integer
    Public WallMultipleDisplay As Integer

    Public HiutiBangoIN
    Public HiutiBangoOUT
    Public HiutiMenseki
    Public HiutiYukaBairitu
    Public YukaNagasa
    Public FloorDisplay As Integer
    Public FocusCHK As Boolean

    Public ZokuseiHensyuChk

    ''' <summary>
    ''' This Integer counter is declared separately from SinCount, and each keeps its own value.
    ''' </summary>
    Public DFSinCount As Integer

    Public TorisinHenNO As Integer

    ''' <summary>
    ''' These five Integer fields are numbered 11, 21, 31, 32 and 33, and all start at 0. There is
    ''' no 12, 13, 22 or 23 field, so code choosing one by these digits can only use the names
    ''' present.
    ''' </summary>
    Public Kaisu11 As Integer
    Public Kaisu21 As Integer
    Public Kaisu31 As Integer
    Public Kaisu32 As Integer
    Public Kaisu33 As Integer
End Module
End Namespace
