' Holds the calculation's shared working state as public module fields: fixed-size arrays of
' Single, String, Boolean and untyped values, a few flags, origin and scale values, and strings
' filled from Messages calls. A module's members are shared and public, so any code in the program
' reads and writes these directly, and a value written by one routine stays there for the next
' until it is overwritten. VB array bounds are inclusive upper indices, so (3) gives indices 0 to
' 3 and (100, 9) gives 101 by 10 slots. Nothing here resets the arrays, so values from an earlier
' run remain unless callers clear them.
Namespace StructuralCalc
Partial Module SharedState

    ''' <summary>
    ''' Single elements start at 0, and bound 2 gives three elements, indices 0 to 2.
    ''' </summary>
    Public Def建物高さ(2) As Single
    ''' <summary>
    ''' Each of the three KabeTeigen tables holds 101 by 36 String slots, and every slot stays
    ''' Nothing until something assigns it.
    ''' </summary>
    Public KabeTeigen1(100, 35) As String
    Public KabeTeigen2(100, 35) As String
    Public KabeTeigen3(100, 35) As String
    ''' <summary>
    ''' The explicit False initialisers match the Boolean default, and each flag keeps its value
    ''' until some routine sets it again.
    ''' </summary>
    Public 出隅柱１階２階Chk As Boolean = False
    Public 出隅柱１階２階Chk2 As Boolean = False
    Public 体験版Chk As Boolean = False
    Public AP終了Chk As Boolean = False
    Public 接続稼働Chk As Boolean = False

    ''' <summary>
    ''' Each has four Single slots, indices 0 to 3, all zero until assigned.
    ''' </summary>
    Public 構造階高(3) As Single
    Public 構造横階高(3) As Single

    Public 構造Ｎ値(3) As Single
    Public 構造横架(3) As Single
    Public 床面必耐係数(3) As Single

    ''' <summary>
    ''' Bound 5 gives six slots, indices 0 to 5.
    ''' </summary>
    Public 接合部KN(5) As Single

    Public DokurituHenkoChk As Boolean = False

    Public KOJIFOLDA(19) As String
    Public RirekiName As String = ""
    Public GyokanChk As Boolean = False
    Public UtiwakeYukaSiyoChk As Boolean = False
    Public KaberituSiyoChk As Boolean = False

    ''' <summary>
    ''' Declared without As, so these arrays hold Object; elements are Nothing until assigned, and
    ''' arithmetic on them is resolved by late binding at run time, where Nothing converts to zero.
    ''' </summary>
    Public MensekiData(100, 9)
    Public KabetyoData(100, 9)
    Public ChitairyokuKankyo(100) As Single
    Public ChitairyokuSiyo(20) As String
    Public SeimituSinKai As Integer = 0
    Public ProbeBounds(5) As Single
    Public UtinoriKabeTaka(3)

    Public MukaikoKabeRitu(1, 2)
    Public MukaikoKabeYoNagasa(1, 5)

    ''' <summary>
    ''' An untyped field set from Messages.nnb() when the module's fields are initialised, which
    ''' happens on first access to any member; an exception in any Messages call here would surface
    ''' as a TypeInitializationException at that first access.
    ''' </summary>
    Public CbrDestination = Messages.nnb()
    Public KataSujiHonsu(3)
    Public ZoGenChi(2)

    Public SetugoKekkaGamen(4)
    Public SankozuGamen(1)
    Public SankozuGamen2(2)

    Public KoFormSettei(17, 1)
    Public KoFormWH(17, 1)
    Public HDhyojiChk(5)
    Public SutiNyurokuData(50)
    Public SutiNyurokuZahyo(3, 1)
    Public Sekoreikaju(66)

    ''' <summary>
    ''' Like the other Work and Workbook strings below, it is set once from a Messages call during
    ''' module initialisation; it is public and not ReadOnly, so any code can replace it later.
    ''' </summary>
    Public WorkPasswordA As String = Messages.nnc()
    Public WorkKeyB As String = Messages.nnd()
    '長期床面積⇒鉛直
    Public TyokuYukaMenseki(3)
    Public TyokuBalMenseki(3)
    Public TyokuKoyaMenseki(3)
    Public TyokuOHMenseki(3)
    Public TyokuPochMenseki(3)
    Public TyokuHukiMenseki(3)
    Public TyokuKoryoMenseki(3)
    Public TyokuKoryoHoseiMenseki(3)
    Public TyokuSinseiMenseki(3)

    Public WorkPasswordK As String = Messages.nne()
    Public SumYukaMensekiB(3) As Single
    Public SumHukiMenseki(3) As Single
    Public SumBalMenseki(3) As Single
    Public SumOHMenseki(3) As Single
    Public SumPochMenseki(3) As Single
    Public SumKoyauraMenseki(3) As Single
    Public SumKoyauraSakujoMenseki(3) As Single
    Public SumKoryoMenseki(3) As Single
    Public SumKoryoHoseiMenseki(3) As Single
    Public SumSinseiMenseki(3) As Single
    ''' <summary>
    ''' A two-dimensional Object array of 4 by 4 slots.
    ''' </summary>
    Public MaxKaberituMenseki(3, 3)

    Public WorkKeyF As String = Messages.nnd()
    Public KabeSiyoHenkoChk(3)
    Public GaisyuChk(3) As Boolean
    Public RenkabeDATAChk(10)

    Public WorkPasswordD As String = Messages.nnf()

    Public SumKakuMenseki(3, 9)
    Public SyokiGoseiTeigen(3, 3)

    Public WorkKeyC As String = Messages.nnd()
    ' 壁仕様
    Public KabeYoso(39, 22)
    ''' <summary>
    ''' 501 Object slots, indices 0 to 500.
    ''' </summary>
    Public EhimeSyosiki(500)

    Public WorkPasswordE As String = Messages.nng()
    '柱頭柱脚
    Public HashiraTeigen(40)
    Public WWSetugoNo(3)
    Public HaitiTeigenX(3)
    Public HaitiTeigenY(3)
    Public FepHensinX(3)
    Public FepHensinY(3)
    Public FefYukaX(3)
    Public FefYukaY(3)
    Public FeeeX(3)
    Public FeeeY(3)
    ''' <summary>
    ''' 4 by 5 slots, whose first index shares the 0 to 3 range of the neighbouring (3) arrays.
    ''' </summary>
    Public Yukabairitu(3, 4)
    Public YukaBango(3)
    Public YukaGoseiBairitu(3)
    Public YukabaiMenseki(3)

    Public YukaSeinoM1(3, 20)
    Public YukaSeinoM2(3, 20)
    Public YukaSeinoM3(3, 20)
    ''' <summary>
    ''' HiutiSeinoM1 has 21 columns like the YukaSeino tables, while M2 and M3 below have 11, so a
    ''' column index above 10 fits only M1.
    ''' </summary>
    Public HiutiSeinoM1(3, 20)
    Public HiutiSeinoM2(3, 10)
    Public HiutiSeinoM3(3, 10)
    Public GoseiTeigenX(3, 3)
    Public GoseiTeigenY(3, 3)

    Public WorkPasswordF As String = Messages.nnh()
    ' 必耐力
    Public HituyoQD(3, 23)
    Public JusokuKabeHantei(3, 1)

    Public KabeColorNO(60)

    Public SujikaiZusi(10)
    Public TairyokuSenUMU(2)
    Public HiutiUMU(2)
    Public YukaGoseiUMU(2)
    Public YukaKukakuUMU(2)

    Public TagWorkbook As String = Messages.nni()

    Public SankakuData(100, 2)

    Public WorkPasswordI As String = Messages.nnj()
    ''' <summary>
    ''' 1001 by 80 Object slots, just over 80,000 references, all allocated at module initialisation
    ''' whether or not any data is loaded.
    ''' </summary>
    Public CadData(1000, 79)

    Public TdgWorkbook As String = Messages.mgr()
    Public WorkPasswordH As String = Messages.lfu()

    Public KyokaiData(4, 4)

    Public TcgWorkbook As String = Messages.mgn()
    Public WorkPasswordG As String = Messages.nnk()
    Public TegWorkbook As String = Messages.nnl()

    Public HiutiSiyoBango(20)
    Public YukaSiyoBango(26)
    Public TokuYukaSiyo(4, 1)

    Public TbgWorkbook As String = Messages.mgh()
    Public WorkPasswordJ As String = Messages.nnm()
    Public TyokaHasiraRitu(2)
    Public TyokaKabeRituX(2)
    Public TyokaKabeRituY(2)
    ''' <summary>
    ''' Bound 101 gives 102 rows, one more than the 100-bound tables above, with 11 columns.
    ''' </summary>
    Public SumiKadoData(101, 10)
    Public SumiKadoKasyo0(3)
    Public SumiKadoKasyo1(3)

    ''' <summary>
    ''' The origin coordinates start at 0 and stay there until assigned.
    ''' </summary>
    Public GentenX As Double = 0
    Public GentenY As Double = 0
    ''' <summary>
    ''' 変数が縮尺
    ''' </summary>
    Public scaleFactor As Double = 0
    Public SinData(100, 18)
    Public NanameSinData(20, 9)
    Public KanaITIRAN(3, 10)
    ''' <summary>
    ''' These 53 by 53 tables all share the same bounds, so an index pair valid in one is valid in
    ''' all.
    ''' </summary>
    Public SetugoKekka1(52, 52)
    Public SetugoKekka2(52, 52)
    Public Table3Result1(52, 52)
    Public Table3Result2(52, 52)
    Public ToshiHasira(52, 52)
    Public SumiHashira1(52, 52)
    Public SumiHashira2(52, 52)

    Public SetugoSiyo1(52, 52)
    Public SetugoSiyo2(52, 52)

    Public Kanamono(10) As String

    Public drawFlag As Boolean = False
    ''' <summary>
    ''' Point is a structure, so all 101 elements exist from the start with zero coordinates and no
    ''' entry is Nothing.
    ''' </summary>
    Public ptSakuzu(100) As Point
    Public OsetHiuti(1)
    Public DumperKasyo(1, 3)

    Public KoyauraMenseki(3)
    Public MaxKoyaTakasa(3)

    Public YukaSyuturyokuData1(100, 9)
    Public YukaSyuturyokuData2(100, 9)
    Public YukaSyuturyokuData3(100, 9)
    Public YukaMaisu(3)
    Public KoyauraSakujoMenseki(3)


    ''' <summary>
    ''' Six Object tables of 201 by 71, which is 14,271 slots each.
    ''' </summary>
    Public KabeSyuturyokuData1X(200, 70)
    Public KabeSyuturyokuData1Y(200, 70)
    Public KabeSyuturyokuData2X(200, 70)
    Public KabeSyuturyokuData2Y(200, 70)
    Public KabeSyuturyokuData3X(200, 70)
    Public KabeSyuturyokuData3Y(200, 70)
    Public KabeMaisuDataX(3)
    Public KabeMaisuDataY(3)

    ''' <summary>
    ''' Each X, Y, XK and YK group from here on shares bound 3, so one index addresses matching
    ''' entries across a group.
    ''' </summary>
    Public SumKabeNejiriX(3)
    Public SumKabeNejiriY(3)
    Public SumKabeNejiriXK(3)
    Public SumKabeNejiriYK(3)

    Public DanryokuHankeiX(3) As Single
    Public DanryokuHankeiY(3) As Single
    Public DanryokuHankeiXK(3) As Single
    Public DanryokuHankeiYK(3) As Single

    Public SumKabeKryoriX(3)
    Public SumKabeKryoriY(3)
    Public SumKabeKryoriXK(3)
    Public SumKabeKryoriYK(3)


    Public HensinKyoriX(3)
    Public HensinKyoriY(3)
    Public HensinKyoriXK(3)
    Public HensinKyoriYK(3)

    Public HensinRituX(3)
    Public HensinRituY(3)
    Public HensinRituXK(3)
    Public HensinRituYK(3)

    Public KyoyoHensinKyoriX(3)
    Public KyoyoHensinKyoriY(3)
    Public KyoyoHensinKyoriXK(3)
    Public KyoyoHensinKyoriYK(3)

    Public SumYukaMensekiSub(3)

    Public JusinXSub(3)
    Public JusinYSub(3)
    Public SumNXSub(3)
    Public SumNYSub(3)
    Public SumYukaMensekiDSub(3)
    Public SumNXDSub(3)
    Public SumNYDSub(3)

    Public SumYukaMenseki(3)
    Public SumKoyaBalMenseki(3)

    Public SumNX(3)
    Public SumNY(3)
    Public SumKabeRyoX(3)
    Public SumKabeRyoY(3)
    Public SumKabeRyoXK(3)
    Public SumKabeRyoYK(3)

    Public HanteiKabeRyoXK(3)
    Public HanteiKabeRyoYK(3)

    Public SumKabeRyoXMU(3)
    Public SumKabeRyoYMU(3)

    Public SumHasiraRyoX(3)
    Public SumHasiraRyoY(3)
    Public SumHasiraRyoXK(3)
    Public SumHasiraRyoYK(3)

    Public SumZatuKabeRyoX(3)
    Public SumZatuKabeRyoY(3)
    Public SumZatuKabeRyoXK(3)
    Public SumZatuKabeRyoYK(3)


    Public SumKabeRyoX1(3)
    Public SumKabeRyoY1(3)
    Public SumKabeRyoXK1(3)
    Public SumKabeRyoYK1(3)

    Public JusinX(3)
    Public JusinY(3)

    Public HituyoTairyoku(3) As Single
    Public HituyoTAK(3) As Single
    ''' <summary>
    ''' Bound 6 gives seven slots, unlike the four-slot arrays around it.
    ''' </summary>
    Public HituyoTK(6) As Single
    Public TanpenWarimasi(3)
    Public DfTanpenWarimasi(3)
    Public DfTanpenWarimasi2(3)
    Public TKHituyoTAK(3)
    Public Jukaidaka(3)
    Public 重床面積(3)
    Public 重ＢＡＬ面積(3)
    Public 重小屋裏面積(3)
    Public 重太陽Ｐ面積(3)

    Public Af用床面積(3) As Single
    Public Af用元床面積(3) As Single

    Public GosinX(3)
    Public GosinY(3)
    Public GosinXK(3)
    Public GosinYK(3)

    Public Komoku(19)
    Public SonotaJisinRyoku(3, 2)
    Public HoseiSonotaJisinRyoku(3, 2)

    Public SonotaJisinRyoku31(3, 2)
    Public HoseiSonotaJisinRyoku31(3, 2)

    ''' <summary>
    ''' 201 by 11 slots.
    ''' </summary>
    Public JusokuData(200, 10)
    Public TakakuX(100)
    Public TakakuY(100)

    Public TakakuMenseki(3, 3)
    Public JusokuTakakuMenseki(3, 3)
    Public MaxTakakuMenseki(3, 3)
    Public JusikuKoyaMenseki(3, 3)
    Public JusikuKoyaMensekiTA1(3, 3)
    Public JusikuKoyaMensekiTA2(3, 3)

    Public JusikuBalMenseki(3, 3)

    Public JusikuKaiMenseki1(1, 3)
    Public JusikuKaiMenseki2(1, 3)

    Public SumKabe1P4X(3, 1)
    Public SumKabe1P4Y(3, 1)
    Public HituyoKabe1P4X(3, 1)
    Public HituyoKabe1P4Y(3, 1)

    Public JusokuRituX(3, 1)
    Public JusokuRituY(3, 1)
    Public JusokuKabeRitu(3, 1)

    Public KabeJusokuData1UX(100, 3)
    Public KabeJusokuData1DX(100, 3)
    Public KabeJusokuData1LY(100, 3)
    Public KabeJusokuData1RY(100, 3)
    Public KabeJusokuData2UX(100, 3)
    Public KabeJusokuData2DX(100, 3)
    Public KabeJusokuData2LY(100, 3)
    Public KabeJusokuData2RY(100, 3)
    Public KabeJusokuData3UX(100, 3)
    Public KabeJusokuData3DX(100, 3)
    Public KabeJusokuData3LY(100, 3)
    Public KabeJusokuData3RY(100, 3)

    ''' <summary>
    ''' 54 by 36 slots, which is one row more than the 53 by 53 SetugoKekka tables.
    ''' </summary>
    Public KenkokuSetugo1(53, 35)
    Public KenkokuSetugo2(53, 35)

    Public MaxWidthX1(3)
    Public MaxWidthX2(3)
    Public MaxWidthY1(3)
    Public MaxWidthY2(3)

    Public Time_PASSWORD(3)

    ''' <summary>
    ''' Five tables of 1001 by 10 Object slots.
    ''' </summary>
    Public DxfDataX(1000, 9)
    Public DxfDataY(1000, 9)
    Public DxfData1(1000, 9)
    Public DxfData2(1000, 9)
    Public DxfData3(1000, 9)

    Public DxfWidthX(1)
    Public DxfHeightX(1)
    Public DxfWidthY(1)
    Public DxfHeightY(1)
    ''' <summary>
    ''' Boolean elements start False.
    ''' </summary>
    Public SaisyoHyoji(3) As Boolean
    Public SaisyoHyoji1(3) As Boolean
    Public XWidth1(3)
    Public XWidth2(3)
    Public XWidth3(3)

    Public YWidth1(3)
    Public YWidth2(3)
    Public YWidth3(3)

    Public KabeKyodo1 As String = ""
    Public KabeKyodo2 As String = ""
    ''' <summary>
    ''' 501 String slots, each Nothing until assigned.
    ''' </summary>
    Public KankyoSettei(500) As String

    Public ToriSinHen As String = ""
    ''' <summary>
    ''' Starts False, like the other flags.
    ''' </summary>
    Public SetugoKeisanChk As Boolean = False

End Module
End Namespace
