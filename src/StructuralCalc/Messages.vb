' Stand-in for StructuralCalc.Messages, the module behind which the program hides its own strings.
' The hidden texts are not recovered here: each member returns its own name, so that what the program
' writes under a member it reads back under the same one. Where outside code or a file format dictates a
' value (a .NET member or control name, a format pattern, a DXF code ...), the member returns that value,
' with a comment naming the use.
Namespace StructuralCalc

    Public Module Messages

        ' numeric format pattern for Format(): two decimals, as the values cut to hundredths just before it (Fix(x * 100) / 100) dictate
        Public Function ieo() As String
            Return "0.00"
        End Function

        ' Tag value / stored code compared as a number
        Public Function hnq() As String
            Return "1"
        End Function

        ' Tag value / stored code compared as a number
        Public Function П() As String
            Return "0"
        End Function

        ' numeric format pattern for Format(): three decimals, for heights such as 2.895
        Public Function ihk() As String
            Return "0.000"
        End Function

        Public Function imb() As String
            Return "imb"
        End Function

        ' Boolean text: compared with and assigned to Booleans (CheckBox.Checked, file flags)
        Public Function jue() As String
            Return "True"
        End Function

        ' numeric format pattern for Format()
        Public Function idb() As String
            Return "0.00"
        End Function

        Public Function isr() As String
            Return "isr"
        End Function

        ' field separator, split again with InStr/Mid
        Public Function ilj() As String
            Return ","
        End Function

        ' DXF group code 20 (Y)
        Public Function obw() As String
            Return " 20"
        End Function

        Public Function imu() As String
            Return "imu"
        End Function

        Public Function ila() As String
            Return "ila"
        End Function

        ' DXF group code 10 (X)
        Public Function obv() As String
            Return " 10"
        End Function

        ' Control property read by CallByName
        Public Function ilo() As String
            Return "Tag"
        End Function

        Public Function ә() As String
            Return "ә"
        End Function

        Public Function inp() As String
            Return "inp"
        End Function

        Public Function juw() As String
            Return "juw"
        End Function

        Public Function kxm() As String
            Return "kxm"
        End Function

        Public Function kxn() As String
            Return "kxn"
        End Function

        Public Function jfo() As String
            Return "jfo"
        End Function

        ' field separator, split again with InStr/Mid
        Public Function FieldSeparator() As String
            Return ","
        End Function

        Public Function imf() As String
            Return "imf"
        End Function

        Public Function imm() As String
            Return "imm"
        End Function

        ' DXF group code 62 (colour number)
        Public Function ocf() As String
            Return " 62"
        End Function

        ' DXF group code 0 (entity start/end)
        Public Function ocj() As String
            Return "  0"
        End Function

        ' numeric format pattern for Format()
        Public Function ValueFormat() As String
            Return "0.00"
        End Function

        ' numeric format pattern for Format()
        Public Function KmFMTcm() As String
            Return "0.00"
        End Function

        ' DXF group code 11 (end X)
        Public Function och() As String
            Return " 11"
        End Function

        ' DXF group code 21 (end Y)
        Public Function oci() As String
            Return " 21"
        End Function

        ' DXF group code 8 (layer)
        Public Function occ() As String
            Return "  8"
        End Function

        ' DXF group code 6 (linetype)
        Public Function ocd() As String
            Return "  6"
        End Function

        ' DXF standard linetype name
        Public Function oce() As String
            Return "CONTINUOUS"
        End Function

        ' DXF entity name
        Public Function ocb() As String
            Return "LINE"
        End Function

        ' numeric format pattern for Format()
        Public Function 解析寸法の表示フォーマット() As String
            Return "0.00"
        End Function

        ' caption before a file name: begins with the title lvb that Load activates by AppActivate(lvb)
        Public Function nqg() As String
            Return lvb() & "nqg"
        End Function

        ' DXF group code 40 (height/radius)
        Public Function obx() As String
            Return " 40"
        End Function

        Public Function jzj() As String
            Return "jzj"
        End Function

        Public Function jzk() As String
            Return "jzk"
        End Function

        Public Function hqg() As String
            Return "hqg"
        End Function

        ' DXF group code 1 (text value)
        Public Function obz() As String
            Return "  1"
        End Function

        ' numeric format pattern for Format()
        Public Function jqt() As String
            Return "0.00"
        End Function

        ' System.Math member called late-bound
        Public Function idw() As String
            Return "Abs"
        End Function

        Public Function iky() As String
            Return "iky"
        End Function

        ' numeric format pattern for Format()
        Public Function WeightFormat() As String
            Return "0.00"
        End Function

        ' DXF colour number (62), one of the 1 to 6 the DXF reader maps
        Public Function qjp() As String
            Return "1"
        End Function

        ' Tag value / stored code compared as a number
        Public Function hno() As String
            Return "2"
        End Function

        ' Tag value / stored code compared as a number
        Public Function hnl() As String
            Return "3"
        End Function

        ' numeric format pattern for Format()
        Public Function CoefficientFormat() As String
            Return "0.00"
        End Function

        ' numeric format pattern for Format()
        Public Function AmountFormat() As String
            Return "0.00"
        End Function

        Public Function isc() As String
            Return "isc"
        End Function

        Public Function idx() As String
            Return "idx"
        End Function

        ' one-character prefix of an axis name, cut off again with Mid(name, 2) to read the axis number
        Public Function ist() As String
            Return "t"
        End Function

        ' one-character prefix of an axis name, cut off again with Mid(name, 2) to read the axis number
        Public Function isu() As String
            Return "u"
        End Function

        Public Function DLGT(ByVal value As Integer) As String
            Return "DLGT" & value
        End Function

        ' The factor 1 that factor labels start from and read back with Val (deterioration, ground, 割増).
        Public Function ioz() As String
            Return "1.00"
        End Function

        Public Function ifj() As String
            Return "ifj"
        End Function

        Public Function ilu() As String
            Return "ilu"
        End Function

        ' numeric format pattern for Format()
        Public Function 数値の表示フォーマット() As String
            Return "0.00"
        End Function

        Public Function ihu() As String
            Return "ihu"
        End Function

        Public Function irz() As String
            Return "irz"
        End Function

        Public Function isa() As String
            Return "isa"
        End Function

        Public Function jql() As String
            Return "jql"
        End Function

        ' digit compared with a character of a number
        Public Function hrp() As String
            Return "9"
        End Function

        Public Function ilb() As String
            Return "ilb"
        End Function

        Public Function ikw() As String
            Return "ikw"
        End Function

        ' decimal point in Str() of a number
        Public Function iln() As String
            Return "."
        End Function

        Public Function ªΞ() As String
            Return "ªΞ"
        End Function

        Public Function ªΟ() As String
            Return "ªΟ"
        End Function

        ' Backspace: the key the numeric boxes let through besides digits and the point (e.KeyChar)
        Public Function ilm() As String
            Return ChrW(8)
        End Function

        Public Function ikx() As String
            Return "ikx"
        End Function

        Public Function ikz() As String
            Return "ikz"
        End Function

        Public Function ilc() As String
            Return "ilc"
        End Function

        Public Function ild() As String
            Return "ild"
        End Function

        Public Function ile() As String
            Return "ile"
        End Function

        Public Function ilf() As String
            Return "ilf"
        End Function

        Public Function ilg() As String
            Return "ilg"
        End Function

        Public Function iqy() As String
            Return "iqy"
        End Function

        Public Function iqz() As String
            Return "iqz"
        End Function

        Public Function ªΥ() As String
            Return "ªΥ"
        End Function

        Public Function ªΦ() As String
            Return "ªΦ"
        End Function

        Public Function npj() As String
            Return "npj"
        End Function

        ' Boolean text: compared with and assigned to Booleans (CheckBox.Checked, file flags)
        Public Function iss() As String
            Return "False"
        End Function

        Public Function ira() As String
            Return "ira"
        End Function

        Public Function ilh() As String
            Return "ilh"
        End Function

        Public Function ili() As String
            Return "ili"
        End Function

        Public Function iqx() As String
            Return "iqx"
        End Function

        Public Function inq() As String
            Return "inq"
        End Function

        Public Function KomokuFont4() As String
            Return "KomokuFont4"
        End Function

        ' numeric format pattern for Format()
        Public Function NumberFormat() As String
            Return "0.00"
        End Function

        Public Function irb() As String
            Return "irb"
        End Function

        Public Function irc() As String
            Return "irc"
        End Function

        Public Function ird() As String
            Return "ird"
        End Function

        Public Function ire() As String
            Return "ire"
        End Function

        Public Function irf() As String
            Return "irf"
        End Function

        Public Function irg() As String
            Return "irg"
        End Function

        Public Function irh() As String
            Return "irh"
        End Function

        Public Function iri() As String
            Return "iri"
        End Function

        Public Function irj() As String
            Return "irj"
        End Function

        Public Function irk() As String
            Return "irk"
        End Function

        Public Function qib() As String
            Return "qib"
        End Function

        Public Function irl() As String
            Return "irl"
        End Function

        Public Function irm() As String
            Return "irm"
        End Function

        Public Function hrj() As String
            Return "hrj"
        End Function

        Public Function irn() As String
            Return "irn"
        End Function

        Public Function iro() As String
            Return "iro"
        End Function

        Public Function KomokuFont() As String
            Return "KomokuFont"
        End Function

        Public Function isb() As String
            Return "isb"
        End Function

        ' numeric format pattern for Format(): three decimals, as 階高_書式 (階高登録呼出 fills the same boxes)
        Public Function FormatKV1() As String
            Return "0.000"
        End Function

        Public Function OutMsg(ByVal value As String) As String
            Return "OutMsg" & value
        End Function

        Public Function iup() As String
            Return "iup"
        End Function

        Public Function iuq() As String
            Return "iuq"
        End Function

        Public Function iur() As String
            Return "iur"
        End Function

        Public Function ius() As String
            Return "ius"
        End Function

        Public Function iut() As String
            Return "iut"
        End Function

        Public Function iuu() As String
            Return "iuu"
        End Function

        Public Function iuv() As String
            Return "iuv"
        End Function

        Public Function iuw() As String
            Return "iuw"
        End Function

        Public Function iux() As String
            Return "iux"
        End Function

        Public Function iuy() As String
            Return "iuy"
        End Function

        Public Function iuz() As String
            Return "iuz"
        End Function

        Public Function iva() As String
            Return "iva"
        End Function

        Public Function ivb() As String
            Return "ivb"
        End Function

        Public Function ivc() As String
            Return "ivc"
        End Function

        Public Function ivd() As String
            Return "ivd"
        End Function

        Public Function ive() As String
            Return "ive"
        End Function

        Public Function ivf() As String
            Return "ivf"
        End Function

        Public Function ivg() As String
            Return "ivg"
        End Function

        Public Function ivh() As String
            Return "ivh"
        End Function

        Public Function ivi() As String
            Return "ivi"
        End Function

        Public Function ivj() As String
            Return "ivj"
        End Function

        Public Function ivk() As String
            Return "ivk"
        End Function

        ' minus key let through by the move-offset and brace boxes (e.KeyChar); also the minus put before a number
        Public Function isd() As String
            Return "-"
        End Function

        Public Function WarningTitle() As String
            Return "WarningTitle"
        End Function

        Public Function isz() As String
            Return "isz"
        End Function

        Public Function jpy() As String
            Return "jpy"
        End Function

        Public Function ªΩ() As String
            Return "ªΩ"
        End Function

        Public Function ªΪ() As String
            Return "ªΪ"
        End Function

        ' DXF integer: element count (73) of a four-element linetype, colour 4
        Public Function ocg() As String
            Return "4"
        End Function

        ' separator of the x and y of a point list entry, split again with InStr/Mid one character on
        Public Function CoordinateSeparator() As String
            Return ","
        End Function

        Public Function hqc() As String
            Return "hqc"
        End Function

        Public Function hqa() As String
            Return "hqa"
        End Function

        Public Function ivl() As String
            Return "ivl"
        End Function

        Public Function ivm() As String
            Return "ivm"
        End Function

        Public Function ivn() As String
            Return "ivn"
        End Function

        Public Function ocz() As String
            Return "ocz"
        End Function

        ' Control property read by CallByName
        Public Function SenderIndexProperty() As String
            Return "Tag"
        End Function

        Public Function jdy() As String
            Return "jdy"
        End Function

        Public Function jnp() As String
            Return "jnp"
        End Function

        Public Function hpy() As String
            Return "hpy"
        End Function

        ' the one-character separator of the wall-spec list lines in the bundled files (as MSG62)
        Public Function jta() As String
            Return ","
        End Function

        Public Function Kmk128() As String
            Return "Kmk128"
        End Function

        Public Function SelectedMark() As String
            Return "SelectedMark"
        End Function

        ' numeric format pattern for Format(): three decimals, as ihk (階高呼出 fills the boxes 階高設定 formats)
        Public Function 階高_書式() As String
            Return "0.000"
        End Function

        Public Function ShortBraceTitle() As String
            Return "ShortBraceTitle"
        End Function

        ' the number 1 written beside SekisetuHukasa = 1 (snow-depth clamp) and JisinTiikiKeisu = 1
        Public Function jvs() As String
            Return "1.0"
        End Function

        Public Function iyv() As String
            Return "iyv"
        End Function

        Public Function iep() As String
            Return "iep"
        End Function

        Public Function ixd() As String
            Return "ixd"
        End Function

        Public Function jnu() As String
            Return "jnu"
        End Function

        ' the system's path separator, split off the folder of an opened file
        Public Function nqf() As String
            Return IO.Path.DirectorySeparatorChar
        End Function

        ' DXF integer: LTYPE entry count (70), element count (73) of a two-element linetype, colour 2
        Public Function oda() As String
            Return "2"
        End Function

        Public Function ijr() As String
            Return "ijr"
        End Function

        Public Function ijn() As String
            Return "ijn"
        End Function

        ' the region factor 0.8 (JisinTiikiKeisu = 0.8, maincad.CalcConditionRadios); also the DXF text width factor (_labelText = 0.8)
        Public Function jvu() As String
            Return "0.8"
        End Function

        Public Function ixn() As String
            Return "ixn"
        End Function

        Public Function ohx() As String
            Return "ohx"
        End Function

        ' numeric format pattern for Format(): the precise-load subtotals keep their boxes' two decimals, and are read back with Val (no grouping)
        Public Function LoadNumberFormat() As String
            Return "0.00"
        End Function

        ' Tag value / stored code compared as a number
        Public Function ª() As String
            Return "4"
        End Function

        Public Function iqj() As String
            Return "iqj"
        End Function

        Public Function ilp() As String
            Return "ilp"
        End Function

        Public Function jnv() As String
            Return "jnv"
        End Function

        Public Function jnw() As String
            Return "jnw"
        End Function

        Public Function jse() As String
            Return "jse"
        End Function

        Public Function jsf() As String
            Return "jsf"
        End Function

        Public Function ige() As String
            Return "ige"
        End Function

        Public Function ixe() As String
            Return "ixe"
        End Function

        Public Function ConfirmTitle() As String
            Return "ConfirmTitle"
        End Function

        Public Function SetugoAri() As String
            Return "SetugoAri"
        End Function

        ' Graphics method called by CallByName(g, ..., x1, y1, x2, y2)
        Public Function iek() As String
            Return "DrawLine"
        End Function

        ' DXF group code 49 (linetype element length)
        Public Function oeg() As String
            Return " 49"
        End Function

        ' DXF colour number (62), one of the 1 to 6 the DXF reader maps
        Public Function ock() As String
            Return "5"
        End Function

        ' soft-ground factor written into the box beside JibanBairitu = 1.5 (maincad.CalcConditionRadios)
        Public Function nuc() As String
            Return "1.5"
        End Function

        ' numeric format pattern for Format()
        Public Function 桁指定() As String
            Return "0.00"
        End Function

        Public Function jth() As String
            Return "jth"
        End Function

        Public Function jti() As String
            Return "jti"
        End Function

        Public Function jtj() As String
            Return "jtj"
        End Function

        Public Function jtk() As String
            Return "jtk"
        End Function

        Public Function Kmk142() As String
            Return "Kmk142"
        End Function

        Public Function jns() As String
            Return "jns"
        End Function

        Public Function jyu() As String
            Return "jyu"
        End Function

        Public Function jjw() As String
            Return "jjw"
        End Function

        Public Function iwp() As String
            Return "iwp"
        End Function

        Public Function FormTitlePrefix() As String
            Return "FormTitlePrefix"
        End Function

        Public Function CaptionKaidanMsg2() As String
            Return "CaptionKaidanMsg2"
        End Function

        Public Function ksn() As String
            Return "ksn"
        End Function

        Public Function iry() As String
            Return "iry"
        End Function

        Public Function kdg() As String
            Return "kdg"
        End Function

        Public Function kdh() As String
            Return "kdh"
        End Function

        Public Function kdi() As String
            Return "kdi"
        End Function

        ' DXF entity name
        Public Function ocv() As String
            Return "TEXT"
        End Function

        ' file name, same file as the literal in maincad.HandleFormLoad
        Public Function RoomNameFile() As String
            Return "室名一覧.csv"
        End Function

        Public Function MSGTitle() As String
            Return "MSGTitle"
        End Function

        Public Function lvo() As String
            Return "lvo"
        End Function

        ' numeric format pattern for Format()
        Public Function Wari() As String
            Return "0.00"
        End Function

        Public Function jmw() As String
            Return "jmw"
        End Function

        Public Function jmx() As String
            Return "jmx"
        End Function

        Public Function igg() As String
            Return "igg"
        End Function

        Public Function hzq() As String
            Return "hzq"
        End Function

        Public Function jfm() As String
            Return "jfm"
        End Function

        Public Function jfn() As String
            Return "jfn"
        End Function

        Public Function hzo() As String
            Return "hzo"
        End Function

        ' numeric format pattern for Format()
        Public Function 耐力壁の表示フォーマット() As String
            Return "0.00"
        End Function

        Public Function InfoTitle() As String
            Return "InfoTitle"
        End Function

        ' numeric format pattern for Format()
        Public Function FactorFormat() As String
            Return "0.00"
        End Function

        ' DXF group code 41 (text width factor: 0 or jvu, as _labelText = 0.8 'Fac)
        Public Function oct() As String
            Return " 41"
        End Function

        ' DXF group code 50 (text rotation)
        Public Function ocu() As String
            Return " 50"
        End Function

        Public Function AppTitle() As String
            Return "AppTitle"
        End Function

        Public Function kxr() As String
            Return "kxr"
        End Function

        Public Function 年() As String
            Return "年"
        End Function

        Public Function SpecialRoomName() As String
            Return "SpecialRoomName"
        End Function

        Public Function CoefficientText() As String
            ' The factor the slope and eaves boxes start from, read back with Val (as ioz, which their first options write).
            Return "1.00"
        End Function

        ' numeric format pattern for Format()
        Public Function Ｈ15D() As String
            Return "0.00"
        End Function

        Public Function lzu() As String
            Return "lzu"
        End Function

        Public Function knv() As String
            Return "knv"
        End Function

        ' DXF text height: the code centres these labels at 200 per character
        Public Function ocx() As String
            Return "200"
        End Function

        Public Function kxt() As String
            Return "kxt"
        End Function

        Public Function kxu() As String
            Return "kxu"
        End Function

        Public Function kxv() As String
            Return "kxv"
        End Function

        ' Tag value / stored code compared as a number
        Public Function hng() As String
            Return "5"
        End Function

        ' numeric format pattern for Format()
        Public Function KazuF() As String
            Return "0"
        End Function

        Public Function jss() As String
            Return "jss"
        End Function

        Public Function Kmk144() As String
            Return "Kmk144"
        End Function

        Public Function kaa() As String
            Return "kaa"
        End Function

        Public Function kab() As String
            Return "kab"
        End Function

        Public Function jde() As String
            Return "jde"
        End Function

        Public Function jdf() As String
            Return "jdf"
        End Function

        Public Function jro() As String
            Return "jro"
        End Function

        Public Function jrp() As String
            Return "jrp"
        End Function

        Public Function hyg() As String
            Return "hyg"
        End Function

        Public Function iwu() As String
            Return "iwu"
        End Function

        Public Function ivw() As String
            Return "ivw"
        End Function

        ' DXF group code 2 (section, table and entry name)
        Public Function odf() As String
            Return "  2"
        End Function

        Public Function nrv() As String
            Return "nrv"
        End Function

        Public Function DialogTitle() As String
            Return "DialogTitle"
        End Function

        Public Function ixj() As String
            Return "ixj"
        End Function

        ' The copy panel's first target, spec A: Label231 holds 21 to 40 beside nvh, the label text of Tag 21
        Public Function ixk() As String
            Return "21"
        End Function

        Public Function 確認() As String
            Return "確認"
        End Function

        Public Function ipt() As String
            Return "ipt"
        End Function

        Public Function ªζ() As String
            Return "ªζ"
        End Function

        Public Function ªы() As String
            Return "ªы"
        End Function

        Public Function jdh() As String
            Return "jdh"
        End Function

        Public Function ixm() As String
            Return "ixm"
        End Function

        Public Function ivo() As String
            Return "ivo"
        End Function

        ' DXF group code 20 after $INSBASE; also the settings default 20 that kankyo sets (KankyoSettei 41)
        Public Function lgs() As String
            Return "20"
        End Function

        ' DXF colour number (62), one of the 1 to 6 the DXF reader maps
        Public Function ocw() As String
            Return "3"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nso() As String
            Return "\nso"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nsp() As String
            Return "\nsp"
        End Function

        Public Function jtb() As String
            Return "jtb"
        End Function

        Public Function joe() As String
            Return "joe"
        End Function

        Public Function NonWoodScore() As String
            Return "NonWoodScore"
        End Function

        Public Function Kmk139() As String
            Return "Kmk139"
        End Function

        Public Function Kmk145() As String
            Return "Kmk145"
        End Function

        Public Function Kmk114() As String
            Return "Kmk114"
        End Function

        Public Function kfx() As String
            Return "kfx"
        End Function

        Public Function ªη() As String
            Return "ªη"
        End Function

        Public Function jsd() As String
            Return "jsd"
        End Function

        Public Function jdz() As String
            Return "jdz"
        End Function

        Public Function jbk() As String
            Return "jbk"
        End Function

        Public Function nub() As String
            Return "nub"
        End Function

        Public Function nta() As String
            Return "nta"
        End Function

        Public Function ntb() As String
            Return "ntb"
        End Function

        Public Function ntc() As String
            Return "ntc"
        End Function

        Public Function ntd() As String
            Return "ntd"
        End Function

        Public Function nte() As String
            Return "nte"
        End Function

        Public Function ntf() As String
            Return "ntf"
        End Function

        Public Function ntg() As String
            Return "ntg"
        End Function

        Public Function nth() As String
            Return "nth"
        End Function

        Public Function nti() As String
            Return "nti"
        End Function

        Public Function ntj() As String
            Return "ntj"
        End Function

        Public Function npv() As String
            Return "npv"
        End Function

        ' numeric format pattern for Format(): "0." and the given number of decimals
        Public Function OutPutKeta(ByVal value As Integer) As String
            Return "0." & StrDup(value, "0"c)
        End Function

        Public Function Msg022() As String
            Return "Msg022"
        End Function

        Public Function nnt() As String
            Return "nnt"
        End Function

        Public Function nnu() As String
            Return "nnu"
        End Function

        Public Function nnr() As String
            Return "nnr"
        End Function

        Public Function nns() As String
            Return "nns"
        End Function

        Public Function hwy() As String
            Return "hwy"
        End Function

        ' adjustment factor written into Text調整係数 beside Kouzoutai = 1.5 (maincad.CalcConditionRadios)
        Public Function iph() As String
            Return "1.50"
        End Function

        Public Function 明治警告表示文２() As String
            Return "明治警告表示文２"
        End Function

        Public Function JudgeAtLeast10() As String
            Return "JudgeAtLeast10"
        End Function

        Public Function JudgeAtLeast07() As String
            Return "JudgeAtLeast07"
        End Function

        Public Function JudgeBelow07() As String
            Return "JudgeBelow07"
        End Function

        Public Function ins() As String
            Return "ins"
        End Function

        ' base weight written beside YaneJuryo = 2 (maincad.SimpleWeightPanel)
        Public Function iox() As String
            Return "2.00"
        End Function

        Public Function ipk() As String
            Return "ipk"
        End Function

        Public Function Kmk199() As String
            Return "Kmk199"
        End Function

        Public Function ªΙ() As String
            Return "ªΙ"
        End Function

        Public Function ªΚ() As String
            Return "ªΚ"
        End Function

        Public Function ifl() As String
            Return "ifl"
        End Function

        Public Function kae() As String
            Return "kae"
        End Function

        Public Function kaf() As String
            Return "kaf"
        End Function

        Public Function jmu() As String
            Return "jmu"
        End Function

        Public Function jmv() As String
            Return "jmv"
        End Function

        Public Function ixc() As String
            Return "ixc"
        End Function

        Public Function ixb() As String
            Return "ixb"
        End Function

        Public Function jnq() As String
            Return "jnq"
        End Function

        Public Function kla() As String
            Return "kla"
        End Function

        Public Function klb() As String
            Return "klb"
        End Function

        Public Function klc() As String
            Return "klc"
        End Function

        Public Function ivq() As String
            Return "ivq"
        End Function

        Public Function iwd() As String
            Return "iwd"
        End Function

        Public Function nqh() As String
            Return "nqh"
        End Function

        ' caption of a loaded file: begins with the title lvb that Load activates by AppActivate(lvb)
        Public Function nqi() As String
            Return lvb() & "nqi"
        End Function

        Public Function nqj() As String
            Return "nqj"
        End Function

        Public Function nqk() As String
            Return "nqk"
        End Function

        ' caption of a loaded file: begins with the title lvb that Load activates by AppActivate(lvb)
        Public Function nql() As String
            Return lvb() & "nql"
        End Function

        Public Function nqm() As String
            Return "nqm"
        End Function

        Public Function nqn() As String
            Return "nqn"
        End Function

        ' caption of a loaded file: begins with the title lvb that Load activates by AppActivate(lvb)
        Public Function nqo() As String
            Return lvb() & "nqo"
        End Function

        Public Function nqp() As String
            Return "nqp"
        End Function

        Public Function nqq() As String
            Return "nqq"
        End Function

        ' caption of a loaded file: begins with the title lvb that Load activates by AppActivate(lvb)
        Public Function nqr() As String
            Return lvb() & "nqr"
        End Function

        Public Function nqs() As String
            Return "nqs"
        End Function

        Public Function nqt() As String
            Return "nqt"
        End Function

        ' caption of a loaded file: begins with the title lvb that Load activates by AppActivate(lvb)
        Public Function nqu() As String
            Return lvb() & "nqu"
        End Function

        Public Function nqv() As String
            Return "nqv"
        End Function

        ' numeric format pattern for Format()
        Public Function AreaFormat() As String
            Return "0.00"
        End Function

        Public Function nss() As String
            Return "nss"
        End Function

        Public Function nst() As String
            Return "nst"
        End Function

        Public Function kyh() As String
            Return "kyh"
        End Function

        Public Function ºЉ() As String
            Return "ºЉ"
        End Function

        Public Function メッセージ標題表示() As String
            Return "メッセージ標題表示"
        End Function

        ' numeric format pattern for Format()
        Public Function 数値表示書式() As String
            Return "0.00"
        End Function

        Public Function 情報() As String
            Return "情報"
        End Function

        Public Function nuj() As String
            Return "nuj"
        End Function

        Public Function oxc() As String
            Return "oxc"
        End Function

        Public Function SHZS() As String
            Return "SHZS"
        End Function

        Public Function NoticePrefix() As String
            Return "NoticePrefix"
        End Function

        Public Function PageLabel() As String
            Return "PageLabel"
        End Function

        Public Function DefaultFontName() As String
            Return "DefaultFontName"
        End Function

        Public Function ºκ() As String
            Return "ºκ"
        End Function

        Public Function ºν() As String
            Return "ºν"
        End Function

        Public Function kxy() As String
            Return "kxy"
        End Function

        Public Function kyi() As String
            Return "kyi"
        End Function

        ' numeric format pattern for Format(); also the text of a zero field
        Public Function ZeroFormat() As String
            Return "0"
        End Function

        Public Function MSGLIT44() As String
            Return "MSGLIT44"
        End Function

        Public Function MSGLIT43() As String
            Return "MSGLIT43"
        End Function

        ' numeric format pattern for Format()
        Public Function ReductionFormat() As String
            Return "0.00"
        End Function

        Public Function ReinforcedLabel() As String
            Return "ReinforcedLabel"
        End Function

        Public Function Report3RatingBelow07() As String
            Return "Report3RatingBelow07"
        End Function

        Public Function Report3RatingBelow10() As String
            Return "Report3RatingBelow10"
        End Function

        Public Function Report3RatingAbove10() As String
            Return "Report3RatingAbove10"
        End Function

        Public Function RatingBelow07() As String
            Return "RatingBelow07"
        End Function

        Public Function RatingBelow10() As String
            Return "RatingBelow10"
        End Function

        Public Function RatingBelow15() As String
            Return "RatingBelow15"
        End Function

        Public Function RatingAbove15() As String
            Return "RatingAbove15"
        End Function

        Public Function strKensakuKekkax() As String
            Return "strKensakuKekkax"
        End Function

        Public Function lvm() As String
            Return "lvm"
        End Function

        Public Function lvn() As String
            Return "lvn"
        End Function

        Public Function FontGyo() As String
            Return "FontGyo"
        End Function

        Public Function XDirectionCaption() As String
            Return "XDirectionCaption"
        End Function

        Public Function YDirectionCaption() As String
            Return "YDirectionCaption"
        End Function

        Public Function CheckedMark() As String
            Return "CheckedMark"
        End Function

        Public Function UncheckedMark() As String
            Return "UncheckedMark"
        End Function

        ' The deterioration factor floor 0.7 that maincad.DeteriorationChecklist shows below 0.7 and reads back with Val.
        Public Function ipc() As String
            Return "0.70"
        End Function

        Public Function FormPrefix() As String
            Return "FormPrefix"
        End Function

        Public Function PagePrefix() As String
            Return "PagePrefix"
        End Function

        ' PrintPreviewDialog's print button, ToolStrip Items(key)
        Public Function PrintButtonKey() As String
            Return "printToolStripButton"
        End Function

        ' Control property read by CallByName
        Public Function TagMemberName() As String
            Return "Tag"
        End Function

        Public Function InputRequiredTitle() As String
            Return "InputRequiredTitle"
        End Function

        Public Function kam() As String
            Return "kam"
        End Function

        Public Function kan() As String
            Return "kan"
        End Function

        Public Function jzc() As String
            Return "jzc"
        End Function

        Public Function jzd() As String
            Return "jzd"
        End Function

        Public Function jtc() As String
            Return "jtc"
        End Function

        Public Function jph() As String
            Return "jph"
        End Function

        Public Function jtd() As String
            Return "jtd"
        End Function

        Public Function jte() As String
            Return "jte"
        End Function

        Public Function jtf() As String
            Return "jtf"
        End Function

        Public Function jtg() As String
            Return "jtg"
        End Function

        Public Function INSModelKame() As String
            Return "INSModelKame"
        End Function

        Public Function INSMultiModel3() As String
            Return "INSMultiModel3"
        End Function

        Public Function jnf() As String
            Return "jnf"
        End Function

        Public Function jng() As String
            Return "jng"
        End Function

        Public Function jnh() As String
            Return "jnh"
        End Function

        Public Function jni() As String
            Return "jni"
        End Function

        Public Function jnj() As String
            Return "jnj"
        End Function

        Public Function jnk() As String
            Return "jnk"
        End Function

        Public Function jnl() As String
            Return "jnl"
        End Function

        Public Function jnm() As String
            Return "jnm"
        End Function

        Public Function jnn() As String
            Return "jnn"
        End Function

        Public Function jnr() As String
            Return "jnr"
        End Function

        Public Function jnt() As String
            Return "jnt"
        End Function

        Public Function jnx() As String
            Return "jnx"
        End Function

        Public Function jny() As String
            Return "jny"
        End Function

        Public Function jnz() As String
            Return "jnz"
        End Function

        Public Function joa() As String
            Return "joa"
        End Function

        Public Function job() As String
            Return "job"
        End Function

        Public Function joc() As String
            Return "joc"
        End Function

        Public Function DiagnosisPrefix() As String
            Return "DiagnosisPrefix"
        End Function

        Public Function PageLabelPrefix() As String
            Return "PageLabelPrefix"
        End Function

        Public Function MsgHeadInsatu5() As String
            Return "MsgHeadInsatu5"
        End Function

        Public Function insprint() As String
            Return "insprint"
        End Function

        Public Function SP82() As String
            Return "SP82"
        End Function

        Public Function SP27() As String
            Return "SP27"
        End Function

        Public Function jdp() As String
            Return "jdp"
        End Function

        Public Function jdq() As String
            Return "jdq"
        End Function

        Public Function jel() As String
            Return "jel"
        End Function

        Public Function jie() As String
            Return "jie"
        End Function

        Public Function jhq() As String
            Return "jhq"
        End Function

        Public Function kstr0() As String
            Return "kstr0"
        End Function

        Public Function hokaku3() As String
            Return "hokaku3"
        End Function

        Public Function kjtr_tokki_mokuzou() As String
            Return "kjtr_tokki_mokuzou"
        End Function

        Public Function kjqk_pag() As String
            Return "kjqk_pag"
        End Function

        Public Function 節建診1() As String
            Return "節建診1"
        End Function

        Public Function 節丸印() As String
            Return "節丸印"
        End Function

        Public Function 検査表_フルネーム1() As String
            Return "検査表_フルネーム1"
        End Function

        Public Function 連番図面番号() As String
            Return "連番図面番号"
        End Function

        Public Function GetStyleLabel() As String
            Return "GetStyleLabel"
        End Function

        Public Function GetPagePrefix() As String
            Return "GetPagePrefix"
        End Function

        Public Function DiagnosisTitleHead() As String
            Return "DiagnosisTitleHead"
        End Function

        Public Function PageHead() As String
            Return "PageHead"
        End Function

        Public Function ivr() As String
            Return "ivr"
        End Function

        Public Function ivt() As String
            Return "ivt"
        End Function

        Public Function ivu() As String
            Return "ivu"
        End Function

        Public Function ivv() As String
            Return "ivv"
        End Function

        Public Function ilx() As String
            Return "ilx"
        End Function

        Public Function 耐力要素壁() As String
            Return "耐力要素壁"
        End Function

        Public Function 耐力要素筋交３０() As String
            Return "耐力要素筋交３０"
        End Function

        Public Function 耐力要素筋交４５() As String
            Return "耐力要素筋交４５"
        End Function

        Public Function 耐力要素筋交９０() As String
            Return "耐力要素筋交９０"
        End Function

        Public Function 耐力要素真壁() As String
            Return "耐力要素真壁"
        End Function

        Public Function 耐力要素片筋交たすき掛() As String
            Return "耐力要素片筋交たすき掛"
        End Function

        Public Function 耐力要素ローコス１() As String
            Return "耐力要素ローコス１"
        End Function

        Public Function 耐力要素ローコス２() As String
            Return "耐力要素ローコス２"
        End Function

        Public Function 耐力要素ローコス破風() As String
            Return "耐力要素ローコス破風"
        End Function

        Public Function 耐力要素真壁たすき() As String
            Return "耐力要素真壁たすき"
        End Function

        Public Function 耐力要素筋交ザンバラ() As String
            Return "耐力要素筋交ザンバラ"
        End Function

        Public Function 旧規定片筋交い() As String
            Return "旧規定片筋交い"
        End Function

        Public Function 耐力要素筋交たすき() As String
            Return "耐力要素筋交たすき"
        End Function

        Public Function 耐力要素1000kgf1m改定() As String
            Return "耐力要素1000kgf1m改定"
        End Function

        Public Function 耐力要素筋交二重筋() As String
            Return "耐力要素筋交二重筋"
        End Function

        Public Function 耐力要素木造モーメント() As String
            Return "耐力要素木造モーメント"
        End Function

        Public Function 耐力要素鉄筋棒鋼筋交() As String
            Return "耐力要素鉄筋棒鋼筋交"
        End Function

        Public Function 耐力要素木鉄混構造２() As String
            Return "耐力要素木鉄混構造２"
        End Function

        Public Function 片側大開口２点５ｍ未満() As String
            Return "片側大開口２点５ｍ未満"
        End Function

        Public Function 片側大開口２点５ｍ以上() As String
            Return "片側大開口２点５ｍ以上"
        End Function

        Public Function 両側大開口２点５ｍ未満() As String
            Return "両側大開口２点５ｍ未満"
        End Function

        Public Function 両側大開口２点５ｍ以上() As String
            Return "両側大開口２点５ｍ以上"
        End Function

        Public Function 延長１ｍ未満() As String
            Return "延長１ｍ未満"
        End Function

        Public Function 延長１ｍ以上() As String
            Return "延長１ｍ以上"
        End Function

        Public Function 袖壁() As String
            Return "袖壁"
        End Function

        Public Function 袖壁筋交着き() As String
            Return "袖壁筋交着き"
        End Function

        Public Function 二方向筋交い１ｍ未満袖壁() As String
            Return "二方向筋交い１ｍ未満袖壁"
        End Function

        Public Function 二方向筋交い１ｍ以上袖壁() As String
            Return "二方向筋交い１ｍ以上袖壁"
        End Function

        Public Function 袖壁オリジナル筋交い２から３倍() As String
            Return "袖壁オリジナル筋交い２から３倍"
        End Function

        Public Function 袖壁オリジナル筋交い２倍未満() As String
            Return "袖壁オリジナル筋交い２倍未満"
        End Function

        Public Function 柱とまぐさに囲まれた１ｍ以下の腰壁() As String
            Return "柱とまぐさに囲まれた１ｍ以下の腰壁"
        End Function

        Public Function 柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁() As String
            Return "柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁"
        End Function

        Public Function 柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁() As String
            Return "柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁"
        End Function

        Public Function 柱とまぐさにかすがい筋交片方の袖壁オリジナル() As String
            Return "柱とまぐさにかすがい筋交片方の袖壁オリジナル"
        End Function

        Public Function 柱とまぐさに囲まれて筋交二重１ｍ未満() As String
            Return "柱とまぐさに囲まれて筋交二重１ｍ未満"
        End Function

        Public Function 柱とまぐさに囲まれて筋交二重１ｍ以上() As String
            Return "柱とまぐさに囲まれて筋交二重１ｍ以上"
        End Function

        Public Function 軸組筋交二重１ｍ未満() As String
            Return "軸組筋交二重１ｍ未満"
        End Function

        Public Function 軸組筋交二重１ｍ以上() As String
            Return "軸組筋交二重１ｍ以上"
        End Function

        Public Function 土塗壁奥行３０cm() As String
            Return "土塗壁奥行３０cm"
        End Function

        Public Function 土塗壁奥行９０cm() As String
            Return "土塗壁奥行９０cm"
        End Function

        Public Function 名称筋交い左上がり() As String
            Return "名称筋交い左上がり"
        End Function

        Public Function 名称筋交い右上がり() As String
            Return "名称筋交い右上がり"
        End Function

        Public Function 軸力あり筋交い引き側() As String
            Return "軸力あり筋交い引き側"
        End Function

        Public Function 軸力あり筋交い押し側() As String
            Return "軸力あり筋交い押し側"
        End Function

        Public Function 片筋交い押し側() As String
            Return "片筋交い押し側"
        End Function

        Public Function 片筋交い引き側() As String
            Return "片筋交い引き側"
        End Function

        ' numeric format pattern for Format()
        Public Function 梁間隔計算法表示フォーマット() As String
            Return "0.00"
        End Function

        Public Function ohq() As String
            Return "ohq"
        End Function

        ' DXF group code 9 (header variable)
        Public Function odh() As String
            Return "  9"
        End Function

        ' DXF group code 10 after $INSBASE; also the settings default 10 that kankyo clamps to (KankyoSettei 51)
        Public Function hrm() As String
            Return "10"
        End Function

        ' DXF linetype table and entry name
        Public Function odw() As String
            Return "LTYPE"
        End Function

        ' DXF group code 70 (flags / entry count)
        Public Function odx() As String
            Return " 70"
        End Function

        ' DXF gap length (negative): a valid number, the code gives no figure
        Public Function oen() As String
            Return "-0.25"
        End Function

        Public Function nsl() As String
            Return "nsl"
        End Function

        Public Function nrx() As String
            Return "nrx"
        End Function

        Public Function INF1() As String
            Return "INF1"
        End Function

        ' default storey height written into the boxes beside 構造階高(1) = 3.0 (maincad.LoadBuildingFile, maincad.GuideLineAndHeightModes)
        Public Function 階高1_平屋用() As String
            Return "3.0"
        End Function

        ' default storey height written into the boxes beside 構造階高(2) = 2.9 (maincad.LoadBuildingFile, maincad.GuideLineAndHeightModes)
        Public Function 階高２_２階以上() As String
            Return "2.9"
        End Function

        ' numeric format pattern for Format()
        Public Function FormatNTi() As String
            Return "0.0"
        End Function

        Public Function noo() As String
            Return "noo"
        End Function

        ' base weight written beside YaneJuryo = 1.43 (maincad.SimpleWeightPanel)
        Public Function nog() As String
            Return "1.43"
        End Function

        ' base weight written beside YaneJuryo = 3.23 (maincad.SimpleWeightPanel)
        Public Function noh() As String
            Return "3.23"
        End Function

        ' base weight written beside FloorLoad = 2.16 (maincad.SimpleWeightPanel)
        Public Function noi() As String
            Return "2.16"
        End Function

        ' base weight written beside FloorLoad = 2.61 (maincad.SimpleWeightPanel)
        Public Function noj() As String
            Return "2.61"
        End Function

        ' base weight written beside FloorLoad = 2.86 (maincad.SimpleWeightPanel)
        Public Function nok() As String
            Return "2.86"
        End Function

        Public Function nno() As String
            Return "nno"
        End Function

        ' decimal point in Str() of a number
        Public Function RoundingMarker() As String
            Return "."
        End Function

        Public Function ThreeLevelJudgementLow() As String
            Return "ThreeLevelJudgementLow"
        End Function

        Public Function ThreeLevelJudgementMiddle() As String
            Return "ThreeLevelJudgementMiddle"
        End Function

        Public Function ThreeLevelJudgementHigh() As String
            Return "ThreeLevelJudgementHigh"
        End Function

        Public Function FourLevelJudgement1() As String
            Return "FourLevelJudgement1"
        End Function

        Public Function FourLevelJudgement2() As String
            Return "FourLevelJudgement2"
        End Function

        Public Function FourLevelJudgement3() As String
            Return "FourLevelJudgement3"
        End Function

        Public Function FourLevelJudgement4() As String
            Return "FourLevelJudgement4"
        End Function

        Public Function LineBreak() As String
            Return "LineBreak"
        End Function

        Public Function ixg() As String
            Return "ixg"
        End Function

        Public Function ixh() As String
            Return "ixh"
        End Function

        ' DXF entity name
        Public Function ocy() As String
            Return "CIRCLE"
        End Function

        Public Function jqv() As String
            Return "jqv"
        End Function

        Public Function jqw() As String
            Return "jqw"
        End Function

        ' the region settings file: Load tests for it under this literal name
        Public Function ºΜ() As String
            Return "事前調査データ.xls"
        End Function

        Public Function nuh() As String
            Return "nuh"
        End Function

        Public Function nui() As String
            Return "nui"
        End Function

        Public Function kxs() As String
            Return "kxs"
        End Function

        Public Function kxq() As String
            Return "kxq"
        End Function

        Public Function jml() As String
            Return "jml"
        End Function

        Public Function law() As String
            Return "law"
        End Function

        Public Function njz() As String
            Return "njz"
        End Function

        ' Tag value / stored code compared as a number
        Public Function Ϋ() As String
            Return "6"
        End Function

        Public Function Sokuji() As String
            Return "Sokuji"
        End Function

        Public Function ipd() As String
            Return "ipd"
        End Function

        Public Function ipu() As String
            Return "ipu"
        End Function

        Public Function PrintNotSpecifiedTitle() As String
            Return "PrintNotSpecifiedTitle"
        End Function

        Public Function Kmk137() As String
            Return "Kmk137"
        End Function

        Public Function jwb() As String
            Return "jwb"
        End Function

        Public Function ªΣ() As String
            Return "ªΣ"
        End Function

        Public Function ªς() As String
            Return "ªς"
        End Function

        Public Function ªэ() As String
            Return "ªэ"
        End Function

        Public Function ªґ() As String
            Return "ªґ"
        End Function

        Public Function jzu() As String
            Return "jzu"
        End Function

        Public Function jzv() As String
            Return "jzv"
        End Function

        Public Function jzw() As String
            Return "jzw"
        End Function

        Public Function jzx() As String
            Return "jzx"
        End Function

        Public Function kai() As String
            Return "kai"
        End Function

        Public Function kaj() As String
            Return "kaj"
        End Function

        Public Function kak() As String
            Return "kak"
        End Function

        Public Function kal() As String
            Return "kal"
        End Function

        Public Function kaq() As String
            Return "kaq"
        End Function

        Public Function kar() As String
            Return "kar"
        End Function

        Public Function jdg() As String
            Return "jdg"
        End Function

        Public Function jrr() As String
            Return "jrr"
        End Function

        Public Function jrm() As String
            Return "jrm"
        End Function

        Public Function jrn() As String
            Return "jrn"
        End Function

        Public Function jhp() As String
            Return "jhp"
        End Function

        Public Function GetDefaultFontName() As String
            Return "GetDefaultFontName"
        End Function

        Public Function ifn() As String
            Return "ifn"
        End Function

        Public Function iwk() As String
            Return "iwk"
        End Function

        Public Function isq() As String
            Return "isq"
        End Function

        Public Function nzl() As String
            Return "nzl"
        End Function

        Public Function LabelFontName() As String
            Return "LabelFontName"
        End Function

        ' project file extension, same as the literal in maincad.HandleFormLoad (Right(x, 4))
        Public Function npw() As String
            Return ".ltc"
        End Function

        ' DXF number 0: $EXTMIN/$LIMMIN coordinate and the element count (73) of CONTINUOUS
        Public Function odm() As String
            Return "0"
        End Function

        ' DXF LTYPE flags (70)
        Public Function ody() As String
            Return "0"
        End Function

        ' DXF group code 3 (linetype description)
        Public Function odz() As String
            Return "  3"
        End Function

        ' DXF group code 72 (linetype alignment)
        Public Function oeb() As String
            Return " 72"
        End Function

        ' DXF linetype alignment code 65 ("A")
        Public Function oec() As String
            Return "65"
        End Function

        ' DXF group code 73 (number of linetype elements)
        Public Function oed() As String
            Return " 73"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nsx() As String
            Return "\nsx"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nsy() As String
            Return "\nsy"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nsq() As String
            Return "\nsq"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nsr() As String
            Return "\nsr"
        End Function

        Public Function 壁名３_木() As String
            Return "壁名３_木"
        End Function

        Public Function CaptionKaidanMsg3() As String
            Return "CaptionKaidanMsg3"
        End Function

        ' numeric format pattern for Format()
        Public Function FormatLN() As String
            Return "0.00"
        End Function

        Public Function ºЇ() As String
            Return "ºЇ"
        End Function

        Public Function ºЈ() As String
            Return "ºЈ"
        End Function

        ' numeric format pattern for Format()
        Public Function LengthFormat() As String
            Return "0.00"
        End Function

        ' adjustment factor written into Text調整係数 beside Kouzoutai = 1 (maincad.CalcConditionRadios)
        Public Function ipl() As String
            Return "1.00"
        End Function

        Public Function ldl() As String
            Return "ldl"
        End Function

        Public Function WJCP1() As String
            Return "WJCP1"
        End Function

        Public Function WJCP3() As String
            Return "WJCP3"
        End Function

        Public Function WJCP7() As String
            Return "WJCP7"
        End Function

        Public Function WJCP8() As String
            Return "WJCP8"
        End Function

        Public Function irp() As String
            Return "irp"
        End Function

        Public Function irq() As String
            Return "irq"
        End Function

        Public Function irr() As String
            Return "irr"
        End Function

        Public Function irs() As String
            Return "irs"
        End Function

        Public Function irt() As String
            Return "irt"
        End Function

        Public Function ien() As String
            Return "ien"
        End Function

        Public Function knx() As String
            Return "knx"
        End Function

        Public Function koe() As String
            Return "koe"
        End Function

        Public Function jle() As String
            Return "jle"
        End Function

        Public Function HeaderSuffix() As String
            Return "HeaderSuffix"
        End Function

        Public Function HeaderFontName() As String
            Return "HeaderFontName"
        End Function

        Public Function ixi() As String
            Return "ixi"
        End Function

        Public Function ixl() As String
            Return "ixl"
        End Function

        Public Function ipo() As String
            Return "ipo"
        End Function

        Public Function oeo() As String
            Return "oeo"
        End Function

        Public Function InputErrorTitle() As String
            Return "InputErrorTitle"
        End Function

        Public Function ºλ() As String
            Return "ºλ"
        End Function

        Public Function ojs() As String
            Return "ojs"
        End Function

        Public Function ojt() As String
            Return "ojt"
        End Function

        Public Function kyj() As String
            Return "kyj"
        End Function

        Public Function RoofNameN() As String
            Return "RoofNameN"
        End Function

        Public Function kxp() As String
            Return "kxp"
        End Function

        Public Function NonWoodRating() As String
            Return "NonWoodRating"
        End Function

        Public Function maa() As String
            Return "maa"
        End Function

        ' DXF total pattern length (40) shared by the oeo and oer linetypes (oeq + oem + 2 * -oen = oeu + 2 * oem + 3 * -oen)
        Public Function hwk() As String
            Return "4.0"
        End Function

        Public Function SetugoAri2() As String
            Return "SetugoAri2"
        End Function

        Public Function iyd() As String
            Return "iyd"
        End Function

        Public Function jfd() As String
            Return "jfd"
        End Function

        Public Function NonWoodJudge() As String
            Return "NonWoodJudge"
        End Function

        Public Function ipx() As String
            Return "ipx"
        End Function

        Public Function inh() As String
            Return "inh"
        End Function

        Public Function AxisNotFoundLine() As String
            Return "AxisNotFoundLine"
        End Function

        Public Function PrinterErrorTitle() As String
            Return "PrinterErrorTitle"
        End Function

        Public Function iko() As String
            Return "iko"
        End Function

        Public Function ikp() As String
            Return "ikp"
        End Function

        Public Function iks() As String
            Return "iks"
        End Function

        Public Function ikt() As String
            Return "ikt"
        End Function

        Public Function Kmk151() As String
            Return "Kmk151"
        End Function

        Public Function Kmk147() As String
            Return "Kmk147"
        End Function

        Public Function Kmk206() As String
            Return "Kmk206"
        End Function

        Public Function Kmk207() As String
            Return "Kmk207"
        End Function

        Public Function Kmk232() As String
            Return "Kmk232"
        End Function

        Public Function Kmk225() As String
            Return "Kmk225"
        End Function

        Public Function kjx() As String
            Return "kjx"
        End Function

        Public Function kjz() As String
            Return "kjz"
        End Function

        Public Function ªЋ() As String
            Return "ªЋ"
        End Function

        Public Function ªЎ() As String
            Return "ªЎ"
        End Function

        Public Function juk() As String
            Return "juk"
        End Function

        Public Function ªо() As String
            Return "ªо"
        End Function

        Public Function kgp() As String
            Return "kgp"
        End Function

        Public Function ªЬ() As String
            Return "ªЬ"
        End Function

        ' PrintPreviewDialog's print button, ToolStrip Items(key)
        Public Function ils() As String
            Return "printToolStripButton"
        End Function

        Public Function jih() As String
            Return "jih"
        End Function

        Public Function jii() As String
            Return "jii"
        End Function

        Public Function jij() As String
            Return "jij"
        End Function

        Public Function jiy() As String
            Return "jiy"
        End Function

        Public Function jjb() As String
            Return "jjb"
        End Function

        Public Function kas() As String
            Return "kas"
        End Function

        Public Function kat() As String
            Return "kat"
        End Function

        Public Function jjd() As String
            Return "jjd"
        End Function

        Public Function jjx() As String
            Return "jjx"
        End Function

        ' the region factor 1.2 written beside JisinTiikiKeisu = 1.2 (maincad.CalcConditionRadios)
        Public Function jvr() As String
            Return "1.2"
        End Function

        ' the region factor 0.9 written beside JisinTiikiKeisu = 0.9 (maincad.CalcConditionRadios)
        Public Function jvt() As String
            Return "0.9"
        End Function

        ' the region factor 0.7 written beside JisinTiikiKeisu = 0.7 (maincad.CalcConditionRadios)
        Public Function jvv() As String
            Return "0.7"
        End Function

        Public Function iii() As String
            Return "iii"
        End Function

        Public Function jst() As String
            Return "jst"
        End Function

        Public Function jsv() As String
            Return "jsv"
        End Function

        Public Function jsw() As String
            Return "jsw"
        End Function

        Public Function jbf() As String
            Return "jbf"
        End Function

        Public Function jbd() As String
            Return "jbd"
        End Function

        Public Function jff() As String
            Return "jff"
        End Function

        Public Function jex() As String
            Return "jex"
        End Function

        Public Function jdo() As String
            Return "jdo"
        End Function

        Public Function jdr() As String
            Return "jdr"
        End Function

        Public Function jds() As String
            Return "jds"
        End Function

        Public Function jdt() As String
            Return "jdt"
        End Function

        Public Function iip() As String
            Return "iip"
        End Function

        Public Function jei() As String
            Return "jei"
        End Function

        Public Function jem() As String
            Return "jem"
        End Function

        Public Function jho() As String
            Return "jho"
        End Function

        Public Function itk() As String
            Return "itk"
        End Function

        Public Function kol() As String
            Return "kol"
        End Function

        Public Function jbm() As String
            Return "jbm"
        End Function

        Public Function jbn() As String
            Return "jbn"
        End Function

        Public Function jbp() As String
            Return "jbp"
        End Function

        Public Function jbq() As String
            Return "jbq"
        End Function

        Public Function jbv() As String
            Return "jbv"
        End Function

        Public Function BalconyLabel() As String
            Return "BalconyLabel"
        End Function

        Public Function iws() As String
            Return "iws"
        End Function

        Public Function kll() As String
            Return "kll"
        End Function

        Public Function ivp() As String
            Return "ivp"
        End Function

        Public Function ivs() As String
            Return "ivs"
        End Function

        Public Function ivy() As String
            Return "ivy"
        End Function

        Public Function ivz() As String
            Return "ivz"
        End Function

        Public Function iwa() As String
            Return "iwa"
        End Function

        Public Function iwb() As String
            Return "iwb"
        End Function

        Public Function iwe() As String
            Return "iwe"
        End Function

        ' the settings file: Load tests for it under this literal name
        Public Function ºЎ() As String
            Return "事前調査表.csv"
        End Function

        Public Function msg_imm() As String
            Return "msg_imm"
        End Function

        Public Function AreaLabel() As String
            Return "AreaLabel"
        End Function

        Public Function RequiredWallLabel() As String
            Return "RequiredWallLabel"
        End Function

        Public Function ExistingWallLabel() As String
            Return "ExistingWallLabel"
        End Function

        Public Function SufficiencyRatioLabel() As String
            Return "SufficiencyRatioLabel"
        End Function

        Public Function WarningCaption() As String
            Return "WarningCaption"
        End Function

        Public Function nvz() As String
            Return "nvz"
        End Function

        ' DXF dash length; also the upper clamp of the snow depth (SekisetuHukasa = 2.5, maincad.ApplyFormInputs and maincad.SetOutputText)
        Public Function oeh() As String
            Return "2.5"
        End Function

        Public Function nqc() As String
            Return "nqc"
        End Function

        Public Function nqd() As String
            Return "nqd"
        End Function

        Public Function nqw() As String
            Return "nqw"
        End Function

        Public Function nqx() As String
            Return "nqx"
        End Function

        Public Function nqy() As String
            Return "nqy"
        End Function

        ' DXF section start (0/SECTION)
        Public Function ode() As String
            Return "SECTION"
        End Function

        ' DXF section end
        Public Function odt() As String
            Return "ENDSEC"
        End Function

        ' DXF dash length: a valid number, the code gives no figure
        Public Function oem() As String
            Return "0.5"
        End Function

        Public Function hqu() As String
            Return "hqu"
        End Function

        Public Function nzr() As String
            Return "nzr"
        End Function

        Public Function ºъ() As String
            Return "ºъ"
        End Function

        Public Function nsm() As String
            Return "nsm"
        End Function

        Public Function nsw() As String
            Return "nsw"
        End Function

        Public Function nsn() As String
            Return "nsn"
        End Function

        Public Function FUNC吹出(ByVal value As Integer) As String
            Return "FUNC吹出" & value
        End Function

        Public Function nrw() As String
            Return "nrw"
        End Function

        Public Function FoundationSpecClass2Text() As String
            Return "FoundationSpecClass2Text"
        End Function

        Public Function MoveDone() As String
            Return "MoveDone"
        End Function

        Public Function nsv() As String
            Return "nsv"
        End Function

        Public Function 壁大分類３_腰壁() As String
            Return "壁大分類３_腰壁"
        End Function

        Public Function 壁大分類３_垂直() As String
            Return "壁大分類３_垂直"
        End Function

        Public Function 壁大分類３_垂直たすき() As String
            Return "壁大分類３_垂直たすき"
        End Function

        Public Function ºж() As String
            Return "ºж"
        End Function

        Public Function ºз() As String
            Return "ºз"
        End Function

        Public Function ºг() As String
            Return "ºг"
        End Function

        Public Function ºд() As String
            Return "ºд"
        End Function

        Public Function ºв() As String
            Return "ºв"
        End Function

        Public Function ºА() As String
            Return "ºА"
        End Function

        ' numeric format pattern for Format()
        Public Function f_Keta() As String
            Return "0.00"
        End Function

        Public Function nop() As String
            Return "nop"
        End Function

        Public Function oyx() As String
            Return "oyx"
        End Function

        Public Function NonWoodenFloorJudgement() As String
            Return "NonWoodenFloorJudgement"
        End Function

        Public Function qjn() As String
            Return "qjn"
        End Function

        Public Function SaveReminderPrefix() As String
            Return "SaveReminderPrefix"
        End Function

        Public Function SaveReminderSuffix() As String
            Return "SaveReminderSuffix"
        End Function

        Public Function SaveRequiredMessage() As String
            Return "SaveRequiredMessage"
        End Function

        Public Function UnsetWallKeyword() As String
            Return "UnsetWallKeyword"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nnd() As String
            Return "bm5k"
        End Function

        Public Function nmu() As String
            Return "nmu"
        End Function

        Public Function nmv() As String
            Return "nmv"
        End Function

        Public Function nmw() As String
            Return "nmw"
        End Function

        Public Function RekkaNasi() As String
            Return "RekkaNasi"
        End Function

        Public Function Ｈ15E() As String
            Return "Ｈ15E"
        End Function

        Public Function knp() As String
            Return "knp"
        End Function

        Public Function knq() As String
            Return "knq"
        End Function

        Public Function knr() As String
            Return "knr"
        End Function

        Public Function kns() As String
            Return "kns"
        End Function

        Public Function knt() As String
            Return "knt"
        End Function

        Public Function knu() As String
            Return "knu"
        End Function

        Public Function kdo() As String
            Return "kdo"
        End Function

        Public Function juc() As String
            Return "juc"
        End Function

        Public Function kdq() As String
            Return "kdq"
        End Function

        Public Function inj() As String
            Return "inj"
        End Function

        Public Function StandardFontName() As String
            Return "StandardFontName"
        End Function

        Public Function ixf() As String
            Return "ixf"
        End Function

        Public Function jqx() As String
            Return "jqx"
        End Function

        Public Function ofb() As String
            Return "ofb"
        End Function

        Public Function ofc() As String
            Return "ofc"
        End Function

        Public Function oej() As String
            Return "oej"
        End Function

        Public Function oer() As String
            Return "oer"
        End Function

        Public Function RoofChangeConfirmTitle() As String
            Return "RoofChangeConfirmTitle"
        End Function

        Public Function KindCodeA() As String
            Return "KindCodeA"
        End Function

        Public Function KindCodeB() As String
            Return "KindCodeB"
        End Function

        Public Function KindCodeC() As String
            Return "KindCodeC"
        End Function

        Public Function ºι() As String
            Return "ºι"
        End Function

        Public Function njm() As String
            Return "njm"
        End Function

        Public Function kyn() As String
            Return "kyn"
        End Function

        Public Function kyo() As String
            Return "kyo"
        End Function

        Public Function kyp() As String
            Return "kyp"
        End Function

        Public Function kyq() As String
            Return "kyq"
        End Function

        Public Function kyr() As String
            Return "kyr"
        End Function

        Public Function NoticeTitle() As String
            Return "NoticeTitle"
        End Function

        Public Function kxo() As String
            Return "kxo"
        End Function

        Public Function kzo() As String
            Return "kzo"
        End Function

        Public Function kzp() As String
            Return "kzp"
        End Function

        Public Function kzr() As String
            Return "kzr"
        End Function

        Public Function ind() As String
            Return "ind"
        End Function

        Public Function ine() As String
            Return "ine"
        End Function

        Public Function lil() As String
            Return "lil"
        End Function

        Public Function kvy() As String
            Return "kvy"
        End Function

        ' lowest digit key let through (e.KeyChar)
        Public Function 数字下限() As String
            Return "0"
        End Function

        Public Function hws() As String
            Return "hws"
        End Function

        Public Function hwo() As String
            Return "hwo"
        End Function

        Public Function TatePrintFont() As String
            Return "TatePrintFont"
        End Function

        Public Function Anchor() As String
            Return "Anchor"
        End Function

        Public Function Type20H() As String
            Return "Type20H"
        End Function

        Public Function TypeH8() As String
            Return "TypeH8"
        End Function

        Public Function jtm() As String
            Return "jtm"
        End Function

        Public Function lwv() As String
            Return "lwv"
        End Function

        Public Function ScoreColumn() As String
            Return "ScoreColumn"
        End Function

        Public Function ipf() As String
            Return "ipf"
        End Function

        Public Function ipy() As String
            Return "ipy"
        End Function

        Public Function iqd() As String
            Return "iqd"
        End Function

        Public Function iqe() As String
            Return "iqe"
        End Function

        Public Function iqf() As String
            Return "iqf"
        End Function

        Public Function BaseFontName() As String
            Return "BaseFontName"
        End Function

        Public Function HeaderAltFontName() As String
            Return "HeaderAltFontName"
        End Function

        Public Function inf() As String
            Return "inf"
        End Function

        Public Function AxisNameTooLongMessage() As String
            Return "AxisNameTooLongMessage"
        End Function

        Public Function AxisNotFoundMiddle() As String
            Return "AxisNotFoundMiddle"
        End Function

        Public Function AxisNotFoundSuffix() As String
            Return "AxisNotFoundSuffix"
        End Function

        Public Function NoOffsetPrinterName1() As String
            Return "NoOffsetPrinterName1"
        End Function

        Public Function NoOffsetPrinterName2() As String
            Return "NoOffsetPrinterName2"
        End Function

        Public Function ikl() As String
            Return "ikl"
        End Function

        Public Function qia() As String
            Return "qia"
        End Function

        Public Function khz() As String
            Return "khz"
        End Function

        Public Function kju() As String
            Return "kju"
        End Function

        Public Function kkk() As String
            Return "kkk"
        End Function

        Public Function kkn() As String
            Return "kkn"
        End Function

        Public Function kdf() As String
            Return "kdf"
        End Function

        Public Function jul() As String
            Return "jul"
        End Function

        Public Function kff() As String
            Return "kff"
        End Function

        Public Function kgb() As String
            Return "kgb"
        End Function

        Public Function kgd() As String
            Return "kgd"
        End Function

        Public Function kgf() As String
            Return "kgf"
        End Function

        Public Function ªй() As String
            Return "ªй"
        End Function

        Public Function ªи() As String
            Return "ªи"
        End Function

        Public Function ªА() As String
            Return "ªА"
        End Function

        Public Function ªВ() As String
            Return "ªВ"
        End Function

        Public Function ªп() As String
            Return "ªп"
        End Function

        Public Function ªт() As String
            Return "ªт"
        End Function

        Public Function ªу() As String
            Return "ªу"
        End Function

        Public Function ªЈ() As String
            Return "ªЈ"
        End Function

        Public Function ªњ() As String
            Return "ªњ"
        End Function

        Public Function ªΈ() As String
            Return "ªΈ"
        End Function

        Public Function jzp() As String
            Return "jzp"
        End Function

        Public Function jwk() As String
            Return "jwk"
        End Function

        Public Function ªΑ() As String
            Return "ªΑ"
        End Function

        Public Function ªΒ() As String
            Return "ªΒ"
        End Function

        Public Function ªΓ() As String
            Return "ªΓ"
        End Function

        Public Function ªΔ() As String
            Return "ªΔ"
        End Function

        Public Function ªΕ() As String
            Return "ªΕ"
        End Function

        Public Function jzt() As String
            Return "jzt"
        End Function

        Public Function jzy() As String
            Return "jzy"
        End Function

        Public Function jzz() As String
            Return "jzz"
        End Function

        Public Function kac() As String
            Return "kac"
        End Function

        Public Function kad() As String
            Return "kad"
        End Function

        Public Function kbc() As String
            Return "kbc"
        End Function

        Public Function kbd() As String
            Return "kbd"
        End Function

        Public Function kbe() As String
            Return "kbe"
        End Function

        Public Function kbf() As String
            Return "kbf"
        End Function

        Public Function kbu() As String
            Return "kbu"
        End Function

        Public Function kbv() As String
            Return "kbv"
        End Function

        Public Function jwa() As String
            Return "jwa"
        End Function

        Public Function jee() As String
            Return "jee"
        End Function

        Public Function jyp() As String
            Return "jyp"
        End Function

        Public Function jyz() As String
            Return "jyz"
        End Function

        Public Function jrs() As String
            Return "jrs"
        End Function

        Public Function VersionLabel() As String
            Return "VersionLabel"
        End Function

        Public Function EhimeFONT() As String
            Return "EhimeFONT"
        End Function

        Public Function jno() As String
            Return "jno"
        End Function

        Public Function PopFontName() As String
            Return "PopFontName"
        End Function

        Public Function InsatuFont() As String
            Return "InsatuFont"
        End Function

        Public Function gMjFont() As String
            Return "gMjFont"
        End Function

        Public Function jdb() As String
            Return "jdb"
        End Function

        Public Function jdc() As String
            Return "jdc"
        End Function

        Public Function jeb() As String
            Return "jeb"
        End Function

        Public Function jed() As String
            Return "jed"
        End Function

        Public Function jeg() As String
            Return "jeg"
        End Function

        Public Function jej() As String
            Return "jej"
        End Function

        Public Function jek() As String
            Return "jek"
        End Function

        Public Function jes() As String
            Return "jes"
        End Function

        Public Function jet() As String
            Return "jet"
        End Function

        Public Function jeu() As String
            Return "jeu"
        End Function

        Public Function jfa() As String
            Return "jfa"
        End Function

        Public Function jhb() As String
            Return "jhb"
        End Function

        Public Function jhc() As String
            Return "jhc"
        End Function

        Public Function jhd() As String
            Return "jhd"
        End Function

        Public Function kox() As String
            Return "kox"
        End Function

        Public Function MSGOTHIC() As String
            Return "MSGOTHIC"
        End Function

        Public Function MSGothicFnt() As String
            Return "MSGothicFnt"
        End Function

        Public Function MSMinchoFnt() As String
            Return "MSMinchoFnt"
        End Function

        Public Function ehimehokanyobo一() As String
            Return "ehimehokanyobo一"
        End Function

        Public Function kjqk_honbun() As String
            Return "kjqk_honbun"
        End Function

        Public Function フォント厚() As String
            Return "フォント厚"
        End Function

        Public Function 日本フォント標準() As String
            Return "日本フォント標準"
        End Function

        Public Function iyc() As String
            Return "iyc"
        End Function

        Public Function GetMSGOTHICFont() As String
            Return "GetMSGOTHICFont"
        End Function

        Public Function GetOCRBFont() As String
            Return "GetOCRBFont"
        End Function

        Public Function iwx() As String
            Return "iwx"
        End Function

        Public Function kmj() As String
            Return "kmj"
        End Function

        Public Function kmk() As String
            Return "kmk"
        End Function

        Public Function kml() As String
            Return "kml"
        End Function

        Public Function iwf() As String
            Return "iwf"
        End Function

        Public Function iuk() As String
            Return "iuk"
        End Function

        Public Function ism() As String
            Return "ism"
        End Function

        ' numeric format pattern for Format()
        Public Function WallHeightFormat() As String
            Return "0.00"
        End Function

        Public Function ohr() As String
            Return "ohr"
        End Function

        Public Function ohs() As String
            Return "ohs"
        End Function

        Public Function ogb() As String
            Return "ogb"
        End Function

        Public Function ogd() As String
            Return "ogd"
        End Function

        Public Function npt() As String
            Return "npt"
        End Function

        Public Function lvb() As String
            Return "lvb"
        End Function

        Public Function nra() As String
            Return "nra"
        End Function

        Public Function kwo() As String
            Return "kwo"
        End Function

        Public Function oaq() As String
            Return "oaq"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nwa() As String
            Return "\nwa"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nwb() As String
            Return "\nwb"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nwc() As String
            Return "\nwc"
        End Function

        Public Function FoundationSpecClass3Text() As String
            Return "FoundationSpecClass3Text"
        End Function

        ' the system's path separator, split off the folder of a dropped file
        Public Function PathSeparator() As String
            Return IO.Path.DirectorySeparatorChar
        End Function

        Public Function nsi() As String
            Return "nsi"
        End Function

        Public Function 平屋_未設定() As String
            Return "平屋_未設定"
        End Function

        ' default N value written into the boxes beside 構造Ｎ値 = 1.0 (maincad.GuideLineAndHeightModes)
        Public Function 初期_N値() As String
            Return "1.0"
        End Function

        ' numeric format pattern for Format()
        Public Function N値_書式() As String
            Return "0.0"
        End Function

        ' default beam span written into the boxes beside 構造横架(2) = 2.795 (maincad.LoadBuildingFile, maincad.GuideLineAndHeightModes)
        Public Function 横架材2_２階用() As String
            Return "2.795"
        End Function

        Public Function KaidanMsg2() As String
            Return "KaidanMsg2"
        End Function

        Public Function KaidanMsg4() As String
            Return "KaidanMsg4"
        End Function

        Public Function KaidanMsg5() As String
            Return "KaidanMsg5"
        End Function

        Public Function StrNullChar() As String
            Return "StrNullChar"
        End Function

        Public Function KaidanMsg3() As String
            Return "KaidanMsg3"
        End Function

        Public Function InformationTitle() As String
            Return "InformationTitle"
        End Function

        Public Function ºЕ() As String
            Return "ºЕ"
        End Function

        Public Function ºБ() As String
            Return "ºБ"
        End Function

        Public Function NoInnerWallFirstFloor() As String
            Return "NoInnerWallFirstFloor"
        End Function

        ' the region settings file: Load tests for it under this literal name
        Public Function Msg016() As String
            Return "事前調査データ.xls"
        End Function

        ' Rt written beside 振動特性係数Ｒｔ = 1 (maincad.CalculateSeismicLoads), read back with Val (maincad.CalculateFloorLoads)
        Public Function UnitRtText() As String
            Return "1.00"
        End Function

        Public Function noc() As String
            Return "noc"
        End Function

        Public Function nod() As String
            Return "nod"
        End Function

        Public Function noe() As String
            Return "noe"
        End Function

        Public Function nof() As String
            Return "nof"
        End Function

        ' default click trap distance (settings 31; the settings dialog keeps it at 50 or more)
        Public Function oqw() As String
            Return "50"
        End Function

        Public Function opa() As String
            Return "opa"
        End Function

        Public Function opb() As String
            Return "opb"
        End Function

        Public Function one() As String
            Return "one"
        End Function

        Public Function 登録確認() As String
            Return "登録確認"
        End Function

        Public Function Font_Name() As String
            Return "Font_Name"
        End Function

        Public Function lvy() As String
            Return "lvy"
        End Function

        Public Function owc() As String
            Return "owc"
        End Function

        Public Function ozf() As String
            Return "ozf"
        End Function

        Public Function oln() As String
            Return "oln"
        End Function

        Public Function TopLevelLabel() As String
            Return "TopLevelLabel"
        End Function

        Public Function LineLabel1() As String
            Return "LineLabel1"
        End Function

        Public Function LineLabel2() As String
            Return "LineLabel2"
        End Function

        Public Function LineLabel3() As String
            Return "LineLabel3"
        End Function

        Public Function ovn() As String
            Return "ovn"
        End Function

        Public Function FloorCountSuffix() As String
            Return "FloorCountSuffix"
        End Function

        Public Function FloorCountAdvice() As String
            Return "FloorCountAdvice"
        End Function

        Public Function StoryHeightMissingMessage() As String
            Return "StoryHeightMissingMessage"
        End Function

        ' numeric format pattern for Format()
        Public Function ZoneFactorFormat() As String
            Return "0.0"
        End Function

        Public Function ijz() As String
            Return "ijz"
        End Function

        Public Function nmx() As String
            Return "nmx"
        End Function

        Public Function nmy() As String
            Return "nmy"
        End Function

        Public Function nmz() As String
            Return "nmz"
        End Function

        Public Function WJCP9() As String
            Return "WJCP9"
        End Function

        Public Function RekkaTari() As String
            Return "RekkaTari"
        End Function

        Public Function RekkaBoth() As String
            Return "RekkaBoth"
        End Function

        Public Function RekkaHasi() As String
            Return "RekkaHasi"
        End Function

        Public Function RekkaHasitari() As String
            Return "RekkaHasitari"
        End Function

        Public Function Ｈ167() As String
            Return "Ｈ167"
        End Function

        ' Control property read by CallByName
        Public Function Ｈ20C() As String
            Return "Tag"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lay() As String
            Return "Panel1"
        End Function

        Public Function isx() As String
            Return "isx"
        End Function

        ' control Name (designer convention: the field name)
        Public Function qht() As String
            Return "GroupBox1"
        End Function

        Public Function jai() As String
            Return "jai"
        End Function

        Public Function jaj() As String
            Return "jaj"
        End Function

        Public Function jak() As String
            Return "jak"
        End Function

        Public Function jal() As String
            Return "jal"
        End Function

        Public Function jam() As String
            Return "jam"
        End Function

        Public Function jan() As String
            Return "jan"
        End Function

        Public Function jao() As String
            Return "jao"
        End Function

        ' PrintPreviewDialog's print button, ToolStrip Items(key)
        Public Function PrintItemKey() As String
            Return "printToolStripButton"
        End Function

        Public Function iel() As String
            Return "iel"
        End Function

        Public Function ies() As String
            Return "ies"
        End Function

        Public Function iew() As String
            Return "iew"
        End Function

        Public Function iex() As String
            Return "iex"
        End Function

        Public Function ifc() As String
            Return "ifc"
        End Function

        Public Function ifd() As String
            Return "ifd"
        End Function

        Public Function ife() As String
            Return "ife"
        End Function

        Public Function iff() As String
            Return "iff"
        End Function

        Public Function kne() As String
            Return "kne"
        End Function

        Public Function knh() As String
            Return "knh"
        End Function

        Public Function kni() As String
            Return "kni"
        End Function

        Public Function knj() As String
            Return "knj"
        End Function

        Public Function knk() As String
            Return "knk"
        End Function

        Public Function knl() As String
            Return "knl"
        End Function

        Public Function knm() As String
            Return "knm"
        End Function

        Public Function knn() As String
            Return "knn"
        End Function

        Public Function kno() As String
            Return "kno"
        End Function

        Public Function knz() As String
            Return "knz"
        End Function

        Public Function koa() As String
            Return "koa"
        End Function

        Public Function kob() As String
            Return "kob"
        End Function

        Public Function koc() As String
            Return "koc"
        End Function

        Public Function jkp() As String
            Return "jkp"
        End Function

        Public Function jkq() As String
            Return "jkq"
        End Function

        Public Function jkr() As String
            Return "jkr"
        End Function

        Public Function jks() As String
            Return "jks"
        End Function

        Public Function jkt() As String
            Return "jkt"
        End Function

        Public Function jku() As String
            Return "jku"
        End Function

        Public Function jkv() As String
            Return "jkv"
        End Function

        Public Function jkw() As String
            Return "jkw"
        End Function

        Public Function jkx() As String
            Return "jkx"
        End Function

        Public Function jky() As String
            Return "jky"
        End Function

        Public Function jlb() As String
            Return "jlb"
        End Function

        Public Function jlc() As String
            Return "jlc"
        End Function

        Public Function jlh() As String
            Return "jlh"
        End Function

        Public Function jli() As String
            Return "jli"
        End Function

        Public Function jlk() As String
            Return "jlk"
        End Function

        Public Function HeaderTitle() As String
            Return "HeaderTitle"
        End Function

        Public Function WatermarkTextWide() As String
            Return "WatermarkTextWide"
        End Function

        Public Function PageSuffix() As String
            Return "PageSuffix"
        End Function

        Public Function MaxWidthLabel() As String
            Return "MaxWidthLabel"
        End Function

        Public Function ofe() As String
            Return "ofe"
        End Function

        Public Function off() As String
            Return "off"
        End Function

        Public Function ofg() As String
            Return "ofg"
        End Function

        Public Function ofh() As String
            Return "ofh"
        End Function

        Public Function ofi() As String
            Return "ofi"
        End Function

        Public Function ofj() As String
            Return "ofj"
        End Function

        Public Function ofk() As String
            Return "ofk"
        End Function

        Public Function ofl() As String
            Return "ofl"
        End Function

        Public Function iqg() As String
            Return "iqg"
        End Function

        ' DXF text rotation of the labels of vertical lines (written up along Y)
        Public Function odc() As String
            Return "90"
        End Function

        Public Function RoofChangeConfirmMessage() As String
            Return "RoofChangeConfirmMessage"
        End Function

        Public Function NonWoodenFactor10Text() As String
            Return "NonWoodenFactor10Text"
        End Function

        Public Function NonWoodenFactor12Text() As String
            Return "NonWoodenFactor12Text"
        End Function

        Public Function NonWoodenNoticeText() As String
            Return "NonWoodenNoticeText"
        End Function

        Public Function Under900OffTitle() As String
            Return "Under900OffTitle"
        End Function

        Public Function omr() As String
            Return "omr"
        End Function

        Public Function BraceTableTitleDiagram() As String
            Return "BraceTableTitleDiagram"
        End Function

        Public Function kyk() As String
            Return "kyk"
        End Function

        Public Function kyl() As String
            Return "kyl"
        End Function

        Public Function kym() As String
            Return "kym"
        End Function

        Public Function kza() As String
            Return "kza"
        End Function

        Public Function kzb() As String
            Return "kzb"
        End Function

        Public Function kzc() As String
            Return "kzc"
        End Function

        ' System.Math member called late-bound
        Public Function RoundingMethodName() As String
            Return "Round"
        End Function

        Public Function kxw() As String
            Return "kxw"
        End Function

        Public Function kxx() As String
            Return "kxx"
        End Function

        Public Function kzq() As String
            Return "kzq"
        End Function

        Public Function kzt() As String
            Return "kzt"
        End Function

        Public Function lab() As String
            Return "lab"
        End Function

        Public Function MSGLIT01() As String
            Return "MSGLIT01"
        End Function

        Public Function MSGLIT11() As String
            Return "MSGLIT11"
        End Function

        Public Function MSGLIT02() As String
            Return "MSGLIT02"
        End Function

        Public Function MSGLIT12() As String
            Return "MSGLIT12"
        End Function

        Public Function MSGLIT03() As String
            Return "MSGLIT03"
        End Function

        Public Function MSGLIT13() As String
            Return "MSGLIT13"
        End Function

        Public Function strMsgKakunin() As String
            Return "strMsgKakunin"
        End Function

        Public Function strNaiox2() As String
            Return "strNaiox2"
        End Function

        Public Function njq() As String
            Return "njq"
        End Function

        Public Function njw() As String
            Return "njw"
        End Function

        Public Function njy() As String
            Return "njy"
        End Function

        ' Tag value / stored code compared as a number
        Public Function μ() As String
            Return "7"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nlj() As String
            Return "OvalShape1"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mcu() As String
            Return "LineShape2"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mcv() As String
            Return "LineShape1"
        End Function

        Public Function njn() As String
            Return "njn"
        End Function

        Public Function 明治警告表示文１() As String
            Return "明治警告表示文１"
        End Function

        Public Function 大正警告表示文１() As String
            Return "大正警告表示文１"
        End Function

        Public Function 昭和警告表示文１() As String
            Return "昭和警告表示文１"
        End Function

        ' Control property read by CallByName
        Public Function 判定プロパティ名() As String
            Return "Tag"
        End Function

        Public Function エラー() As String
            Return "エラー"
        End Function

        Public Function hwq() As String
            Return "hwq"
        End Function

        Public Function hwm() As String
            Return "hwm"
        End Function

        Public Function hwi() As String
            Return "hwi"
        End Function

        Public Function hwg() As String
            Return "hwg"
        End Function

        Public Function hwe() As String
            Return "hwe"
        End Function

        Public Function hwc() As String
            Return "hwc"
        End Function

        Public Function TypeH1() As String
            Return "TypeH1"
        End Function

        Public Function TypeH2() As String
            Return "TypeH2"
        End Function

        Public Function TypeH3() As String
            Return "TypeH3"
        End Function

        Public Function TypeH4() As String
            Return "TypeH4"
        End Function

        Public Function TypeH5() As String
            Return "TypeH5"
        End Function

        Public Function Type24H() As String
            Return "Type24H"
        End Function

        Public Function SetugoDP() As String
            Return "SetugoDP"
        End Function

        Public Function Tanka() As String
            Return "Tanka"
        End Function

        Public Function Su() As String
            Return "Su"
        End Function

        ' field separator of the list entries, split again with InStr/Mid one character at a time
        Public Function Delimiter() As String
            Return ","
        End Function

        Public Function jtl() As String
            Return "jtl"
        End Function

        Public Function ihh() As String
            Return "ihh"
        End Function

        Public Function jtn() As String
            Return "jtn"
        End Function

        Public Function jto() As String
            Return "jto"
        End Function

        Public Function jtp() As String
            Return "jtp"
        End Function

        Public Function jtq() As String
            Return "jtq"
        End Function

        Public Function jtr() As String
            Return "jtr"
        End Function

        Public Function jtu() As String
            Return "jtu"
        End Function

        Public Function BoldFontName() As String
            Return "BoldFontName"
        End Function

        Public Function RankAtLeast15() As String
            Return "RankAtLeast15"
        End Function

        Public Function RankAtLeast10() As String
            Return "RankAtLeast10"
        End Function

        Public Function RankAtLeast07() As String
            Return "RankAtLeast07"
        End Function

        Public Function RankBelow07() As String
            Return "RankBelow07"
        End Function

        Public Function JudgeColumn() As String
            Return "JudgeColumn"
        End Function

        Public Function Floor3Caption() As String
            Return "Floor3Caption"
        End Function

        Public Function Floor2Caption() As String
            Return "Floor2Caption"
        End Function

        Public Function Floor1Caption() As String
            Return "Floor1Caption"
        End Function

        Public Function RangeAtLeast07() As String
            Return "RangeAtLeast07"
        End Function

        Public Function RangeBelow07() As String
            Return "RangeBelow07"
        End Function

        Public Function RankColumn() As String
            Return "RankColumn"
        End Function

        Public Function ipj() As String
            Return "ipj"
        End Function

        Public Function ipv() As String
            Return "ipv"
        End Function

        Public Function ipw() As String
            Return "ipw"
        End Function

        Public Function ipz() As String
            Return "ipz"
        End Function

        Public Function HeaderTrailText() As String
            Return "HeaderTrailText"
        End Function

        Public Function HeaderSeparator() As String
            Return "HeaderSeparator"
        End Function

        Public Function imt() As String
            Return "imt"
        End Function

        Public Function imv() As String
            Return "imv"
        End Function

        Public Function imw() As String
            Return "imw"
        End Function

        Public Function imx() As String
            Return "imx"
        End Function

        Public Function imy() As String
            Return "imy"
        End Function

        Public Function imz() As String
            Return "imz"
        End Function

        Public Function ina() As String
            Return "ina"
        End Function

        Public Function inb() As String
            Return "inb"
        End Function

        Public Function inc() As String
            Return "inc"
        End Function

        Public Function ing() As String
            Return "ing"
        End Function

        Public Function ini() As String
            Return "ini"
        End Function

        Public Function ink() As String
            Return "ink"
        End Function

        Public Function inl() As String
            Return "inl"
        End Function

        Public Function inm() As String
            Return "inm"
        End Function

        Public Function inn() As String
            Return "inn"
        End Function

        Public Function ino() As String
            Return "ino"
        End Function

        Public Function DiagonalAxisNotFoundLine() As String
            Return "DiagonalAxisNotFoundLine"
        End Function

        Public Function NoItemsSelectedMessage() As String
            Return "NoItemsSelectedMessage"
        End Function

        Public Function DocumentNameSuffix() As String
            Return "DocumentNameSuffix"
        End Function

        Public Function PaperSizeA3Name() As String
            Return "PaperSizeA3Name"
        End Function

        Public Function A3NotFoundMessage() As String
            Return "A3NotFoundMessage"
        End Function

        Public Function ikd() As String
            Return "ikd"
        End Function

        Public Function ike() As String
            Return "ike"
        End Function

        Public Function ikf() As String
            Return "ikf"
        End Function

        Public Function ikg() As String
            Return "ikg"
        End Function

        Public Function ikh() As String
            Return "ikh"
        End Function

        Public Function iki() As String
            Return "iki"
        End Function

        Public Function ikj() As String
            Return "ikj"
        End Function

        Public Function ikk() As String
            Return "ikk"
        End Function

        Public Function ikm() As String
            Return "ikm"
        End Function

        Public Function ikn() As String
            Return "ikn"
        End Function

        Public Function ikq() As String
            Return "ikq"
        End Function

        Public Function ikr() As String
            Return "ikr"
        End Function

        Public Function Kmk143() As String
            Return "Kmk143"
        End Function

        Public Function Kmk120() As String
            Return "Kmk120"
        End Function

        Public Function Kmk202() As String
            Return "Kmk202"
        End Function

        Public Function Kmk203() As String
            Return "Kmk203"
        End Function

        Public Function Kmk204() As String
            Return "Kmk204"
        End Function

        Public Function Kmk205() As String
            Return "Kmk205"
        End Function

        Public Function Kmk209() As String
            Return "Kmk209"
        End Function

        Public Function Kmk208() As String
            Return "Kmk208"
        End Function

        Public Function Kmk216() As String
            Return "Kmk216"
        End Function

        Public Function Kmk210() As String
            Return "Kmk210"
        End Function

        Public Function Kmk211() As String
            Return "Kmk211"
        End Function

        Public Function Kmk29() As String
            Return "Kmk29"
        End Function

        Public Function Kmk212() As String
            Return "Kmk212"
        End Function

        Public Function Kmk213() As String
            Return "Kmk213"
        End Function

        Public Function Kmk214() As String
            Return "Kmk214"
        End Function

        ' numeric format pattern for Format()
        Public Function Kmk215() As String
            Return "0.00"
        End Function

        Public Function Kmk227() As String
            Return "Kmk227"
        End Function

        Public Function Kmk228() As String
            Return "Kmk228"
        End Function

        Public Function kjv() As String
            Return "kjv"
        End Function

        Public Function kjw() As String
            Return "kjw"
        End Function

        Public Function kkc() As String
            Return "kkc"
        End Function

        Public Function kkg() As String
            Return "kkg"
        End Function

        Public Function kkh() As String
            Return "kkh"
        End Function

        Public Function kki() As String
            Return "kki"
        End Function

        Public Function kkj() As String
            Return "kkj"
        End Function

        Public Function kkl() As String
            Return "kkl"
        End Function

        Public Function kkm() As String
            Return "kkm"
        End Function

        Public Function kko() As String
            Return "kko"
        End Function

        Public Function kkp() As String
            Return "kkp"
        End Function

        Public Function kkq() As String
            Return "kkq"
        End Function

        Public Function kkr() As String
            Return "kkr"
        End Function

        Public Function kks() As String
            Return "kks"
        End Function

        Public Function kkt() As String
            Return "kkt"
        End Function

        Public Function kku() As String
            Return "kku"
        End Function

        Public Function kkv() As String
            Return "kkv"
        End Function

        Public Function kkw() As String
            Return "kkw"
        End Function

        Public Function kkx() As String
            Return "kkx"
        End Function

        Public Function ifk() As String
            Return "ifk"
        End Function

        Public Function kit() As String
            Return "kit"
        End Function

        Public Function kdx() As String
            Return "kdx"
        End Function

        Public Function juf() As String
            Return "juf"
        End Function

        Public Function jug() As String
            Return "jug"
        End Function

        Public Function juh() As String
            Return "juh"
        End Function

        Public Function jui() As String
            Return "jui"
        End Function

        Public Function juj() As String
            Return "juj"
        End Function

        Public Function kee() As String
            Return "kee"
        End Function

        Public Function kel() As String
            Return "kel"
        End Function

        Public Function kfc() As String
            Return "kfc"
        End Function

        Public Function kfr() As String
            Return "kfr"
        End Function

        Public Function ªЮ() As String
            Return "ªЮ"
        End Function

        Public Function ªЯ() As String
            Return "ªЯ"
        End Function

        Public Function ªб() As String
            Return "ªб"
        End Function

        Public Function ªг() As String
            Return "ªг"
        End Function

        Public Function ªд() As String
            Return "ªд"
        End Function

        Public Function ªе() As String
            Return "ªе"
        End Function

        Public Function ªж() As String
            Return "ªж"
        End Function

        Public Function ªз() As String
            Return "ªз"
        End Function

        Public Function ªк() As String
            Return "ªк"
        End Function

        Public Function ªл() As String
            Return "ªл"
        End Function

        Public Function ªм() As String
            Return "ªм"
        End Function

        Public Function ªн() As String
            Return "ªн"
        End Function

        Public Function ªр() As String
            Return "ªр"
        End Function

        Public Function ªс() As String
            Return "ªс"
        End Function

        Public Function ªф() As String
            Return "ªф"
        End Function

        Public Function ªч() As String
            Return "ªч"
        End Function

        Public Function ªц() As String
            Return "ªц"
        End Function

        Public Function ªш() As String
            Return "ªш"
        End Function

        Public Function ªщ() As String
            Return "ªщ"
        End Function

        Public Function ªъ() As String
            Return "ªъ"
        End Function

        Public Function ªё() As String
            Return "ªё"
        End Function

        Public Function ªђ() As String
            Return "ªђ"
        End Function

        Public Function ªѓ() As String
            Return "ªѓ"
        End Function

        Public Function ªє() As String
            Return "ªє"
        End Function

        Public Function ªѕ() As String
            Return "ªѕ"
        End Function

        Public Function ªі() As String
            Return "ªі"
        End Function

        Public Function ªї() As String
            Return "ªї"
        End Function

        Public Function ªљ() As String
            Return "ªљ"
        End Function

        Public Function ªќ() As String
            Return "ªќ"
        End Function

        Public Function ªџ() As String
            Return "ªџ"
        End Function

        Public Function ªҒ() As String
            Return "ªҒ"
        End Function

        Public Function ªҖ() As String
            Return "ªҖ"
        End Function

        Public Function ªҚ() As String
            Return "ªҚ"
        End Function

        Public Function ªҜ() As String
            Return "ªҜ"
        End Function

        Public Function ªҢ() As String
            Return "ªҢ"
        End Function

        Public Function ªҮ() As String
            Return "ªҮ"
        End Function

        Public Function ªҰ() As String
            Return "ªҰ"
        End Function

        Public Function jcb() As String
            Return "jcb"
        End Function

        Public Function ªҲ() As String
            Return "ªҲ"
        End Function

        Public Function ªҸ() As String
            Return "ªҸ"
        End Function

        Public Function ªҺ() As String
            Return "ªҺ"
        End Function

        Public Function ªӘ() As String
            Return "ªӘ"
        End Function

        Public Function ªӨ() As String
            Return "ªӨ"
        End Function

        Public Function ªΘ() As String
            Return "ªΘ"
        End Function

        Public Function ªΛ() As String
            Return "ªΛ"
        End Function

        Public Function ªΜ() As String
            Return "ªΜ"
        End Function

        Public Function ªΠ() As String
            Return "ªΠ"
        End Function

        Public Function ªΡ() As String
            Return "ªΡ"
        End Function

        Public Function ªΤ() As String
            Return "ªΤ"
        End Function

        Public Function ªΧ() As String
            Return "ªΧ"
        End Function

        Public Function ªΨ() As String
            Return "ªΨ"
        End Function

        Public Function ªΫ() As String
            Return "ªΫ"
        End Function

        Public Function ªή() As String
            Return "ªή"
        End Function

        Public Function ªί() As String
            Return "ªί"
        End Function

        Public Function ªό() As String
            Return "ªό"
        End Function

        Public Function ªύ() As String
            Return "ªύ"
        End Function

        Public Function ªώ() As String
            Return "ªώ"
        End Function

        Public Function jip() As String
            Return "jip"
        End Function

        Public Function jiq() As String
            Return "jiq"
        End Function

        Public Function jis() As String
            Return "jis"
        End Function

        Public Function jiu() As String
            Return "jiu"
        End Function

        Public Function jiv() As String
            Return "jiv"
        End Function

        Public Function jiw() As String
            Return "jiw"
        End Function

        Public Function jix() As String
            Return "jix"
        End Function

        Public Function kao() As String
            Return "kao"
        End Function

        Public Function kap() As String
            Return "kap"
        End Function

        Public Function kau() As String
            Return "kau"
        End Function

        Public Function kav() As String
            Return "kav"
        End Function

        Public Function jjg() As String
            Return "jjg"
        End Function

        Public Function jji() As String
            Return "jji"
        End Function

        Public Function kba() As String
            Return "kba"
        End Function

        Public Function kbb() As String
            Return "kbb"
        End Function

        Public Function jjp() As String
            Return "jjp"
        End Function

        Public Function jjq() As String
            Return "jjq"
        End Function

        Public Function jjt() As String
            Return "jjt"
        End Function

        Public Function jjy() As String
            Return "jjy"
        End Function

        Public Function kbw() As String
            Return "kbw"
        End Function

        Public Function jka() As String
            Return "jka"
        End Function

        Public Function jkb() As String
            Return "jkb"
        End Function

        Public Function jkd() As String
            Return "jkd"
        End Function

        Public Function jkg() As String
            Return "jkg"
        End Function

        Public Function jki() As String
            Return "jki"
        End Function

        Public Function jkj() As String
            Return "jkj"
        End Function

        Public Function jma() As String
            Return "jma"
        End Function

        Public Function huv() As String
            Return "huv"
        End Function

        Public Function itc() As String
            Return "itc"
        End Function

        Public Function itd() As String
            Return "itd"
        End Function

        Public Function jxn() As String
            Return "jxn"
        End Function

        Public Function jrw() As String
            Return "jrw"
        End Function

        Public Function jzb() As String
            Return "jzb"
        End Function

        Public Function jso() As String
            Return "jso"
        End Function

        Public Function ign() As String
            Return "ign"
        End Function

        Public Function jnb() As String
            Return "jnb"
        End Function

        Public Function jrq() As String
            Return "jrq"
        End Function

        Public Function jrx() As String
            Return "jrx"
        End Function

        Public Function jsc() As String
            Return "jsc"
        End Function

        Public Function jod() As String
            Return "jod"
        End Function

        Public Function joo() As String
            Return "joo"
        End Function

        Public Function jfc() As String
            Return "jfc"
        End Function

        Public Function jfe() As String
            Return "jfe"
        End Function

        Public Function jfg() As String
            Return "jfg"
        End Function

        Public Function jfh() As String
            Return "jfh"
        End Function

        Public Function jfi() As String
            Return "jfi"
        End Function

        Public Function jfj() As String
            Return "jfj"
        End Function

        Public Function jfk() As String
            Return "jfk"
        End Function

        Public Function jfl() As String
            Return "jfl"
        End Function

        Public Function TitleSuffix() As String
            Return "TitleSuffix"
        End Function

        Public Function DiagnosisKind0() As String
            Return "DiagnosisKind0"
        End Function

        Public Function DiagnosisKind1() As String
            Return "DiagnosisKind1"
        End Function

        Public Function DiagnosisKind2() As String
            Return "DiagnosisKind2"
        End Function

        Public Function DiagnosisKind3() As String
            Return "DiagnosisKind3"
        End Function

        Public Function DiagnosisKind4() As String
            Return "DiagnosisKind4"
        End Function

        Public Function DiagnosisKind5() As String
            Return "DiagnosisKind5"
        End Function

        Public Function jlm() As String
            Return "jlm"
        End Function

        Public Function jln() As String
            Return "jln"
        End Function

        Public Function jlo() As String
            Return "jlo"
        End Function

        Public Function jlp() As String
            Return "jlp"
        End Function

        Public Function jlq() As String
            Return "jlq"
        End Function

        Public Function jls() As String
            Return "jls"
        End Function

        Public Function jlt() As String
            Return "jlt"
        End Function

        Public Function jlu() As String
            Return "jlu"
        End Function

        Public Function jlv() As String
            Return "jlv"
        End Function

        Public Function jlw() As String
            Return "jlw"
        End Function

        Public Function jmb() As String
            Return "jmb"
        End Function

        Public Function MsgHeadInsatu2() As String
            Return "MsgHeadInsatu2"
        End Function

        Public Function jhn() As String
            Return "jhn"
        End Function

        Public Function qig() As String
            Return "qig"
        End Function

        Public Function jiz() As String
            Return "jiz"
        End Function

        Public Function jja() As String
            Return "jja"
        End Function

        Public Function jjc() As String
            Return "jjc"
        End Function

        Public Function jje() As String
            Return "jje"
        End Function

        Public Function jjf() As String
            Return "jjf"
        End Function

        Public Function jkh() As String
            Return "jkh"
        End Function

        Public Function jif() As String
            Return "jif"
        End Function

        Public Function SP81() As String
            Return "SP81"
        End Function

        Public Function jdi() As String
            Return "jdi"
        End Function

        Public Function jdj() As String
            Return "jdj"
        End Function

        Public Function jdk() As String
            Return "jdk"
        End Function

        Public Function jdl() As String
            Return "jdl"
        End Function

        Public Function jdm() As String
            Return "jdm"
        End Function

        Public Function jdn() As String
            Return "jdn"
        End Function

        Public Function jdu() As String
            Return "jdu"
        End Function

        Public Function jdv() As String
            Return "jdv"
        End Function

        Public Function jdw() As String
            Return "jdw"
        End Function

        Public Function jdx() As String
            Return "jdx"
        End Function

        Public Function jea() As String
            Return "jea"
        End Function

        Public Function jec() As String
            Return "jec"
        End Function

        Public Function jeh() As String
            Return "jeh"
        End Function

        Public Function jgh() As String
            Return "jgh"
        End Function

        Public Function jep() As String
            Return "jep"
        End Function

        Public Function jev() As String
            Return "jev"
        End Function

        Public Function jew() As String
            Return "jew"
        End Function

        Public Function jgu() As String
            Return "jgu"
        End Function

        Public Function jgw() As String
            Return "jgw"
        End Function

        Public Function jha() As String
            Return "jha"
        End Function

        Public Function jhm() As String
            Return "jhm"
        End Function

        Public Function qif() As String
            Return "qif"
        End Function

        Public Function jhs() As String
            Return "jhs"
        End Function

        Public Function jft() As String
            Return "jft"
        End Function

        Public Function jhu() As String
            Return "jhu"
        End Function

        Public Function jgb() As String
            Return "jgb"
        End Function

        Public Function jeq() As String
            Return "jeq"
        End Function

        Public Function hzi() As String
            Return "hzi"
        End Function

        Public Function jez() As String
            Return "jez"
        End Function

        Public Function koo() As String
            Return "koo"
        End Function

        Public Function jax() As String
            Return "jax"
        End Function

        Public Function jay() As String
            Return "jay"
        End Function

        Public Function jaz() As String
            Return "jaz"
        End Function

        Public Function jba() As String
            Return "jba"
        End Function

        Public Function jbb() As String
            Return "jbb"
        End Function

        Public Function jbc() As String
            Return "jbc"
        End Function

        Public Function jbe() As String
            Return "jbe"
        End Function

        Public Function jbg() As String
            Return "jbg"
        End Function

        Public Function jbh() As String
            Return "jbh"
        End Function

        Public Function jbi() As String
            Return "jbi"
        End Function

        Public Function jbj() As String
            Return "jbj"
        End Function

        Public Function jbl() As String
            Return "jbl"
        End Function

        Public Function jbo() As String
            Return "jbo"
        End Function

        Public Function jbr() As String
            Return "jbr"
        End Function

        Public Function jbt() As String
            Return "jbt"
        End Function

        Public Function jbu() As String
            Return "jbu"
        End Function

        Public Function jbw() As String
            Return "jbw"
        End Function

        Public Function jbx() As String
            Return "jbx"
        End Function

        Public Function hokaku2() As String
            Return "hokaku2"
        End Function

        Public Function jap() As String
            Return "jap"
        End Function

        Public Function jaq() As String
            Return "jaq"
        End Function

        Public Function jar() As String
            Return "jar"
        End Function

        Public Function jas() As String
            Return "jas"
        End Function

        Public Function qie() As String
            Return "qie"
        End Function

        Public Function jat() As String
            Return "jat"
        End Function

        Public Function jau() As String
            Return "jau"
        End Function

        Public Function jav() As String
            Return "jav"
        End Function

        Public Function jaw() As String
            Return "jaw"
        End Function

        Public Function jaf() As String
            Return "jaf"
        End Function

        Public Function jag() As String
            Return "jag"
        End Function

        Public Function jah() As String
            Return "jah"
        End Function

        Public Function kjtw_version_kanzen() As String
            Return "kjtw_version_kanzen"
        End Function

        Public Function qid() As String
            Return "qid"
        End Function

        Public Function 節用2() As String
            Return "節用2"
        End Function

        Public Function 現在のページ情報のa4縦ページ文字列() As String
            Return "現在のページ情報のa4縦ページ文字列"
        End Function

        Public Function GetVersionTail() As String
            Return "GetVersionTail"
        End Function

        Public Function TitleTail() As String
            Return "TitleTail"
        End Function

        Public Function BlankAxisName() As String
            Return "BlankAxisName"
        End Function

        Public Function XAxisHead() As String
            Return "XAxisHead"
        End Function

        Public Function YAxisHead() As String
            Return "YAxisHead"
        End Function

        Public Function iww() As String
            Return "iww"
        End Function

        Public Function iwz() As String
            Return "iwz"
        End Function

        Public Function ixa() As String
            Return "ixa"
        End Function

        Public Function idy() As String
            Return "idy"
        End Function

        Public Function idz() As String
            Return "idz"
        End Function

        Public Function iwq() As String
            Return "iwq"
        End Function

        Public Function iwr() As String
            Return "iwr"
        End Function

        Public Function iwt() As String
            Return "iwt"
        End Function

        Public Function kld() As String
            Return "kld"
        End Function

        Public Function kle() As String
            Return "kle"
        End Function

        Public Function klf() As String
            Return "klf"
        End Function

        Public Function klg() As String
            Return "klg"
        End Function

        Public Function klk() As String
            Return "klk"
        End Function

        Public Function klo() As String
            Return "klo"
        End Function

        Public Function klq() As String
            Return "klq"
        End Function

        Public Function kls() As String
            Return "kls"
        End Function

        Public Function kmw() As String
            Return "kmw"
        End Function

        Public Function iwg() As String
            Return "iwg"
        End Function

        Public Function iwh() As String
            Return "iwh"
        End Function

        Public Function iwi() As String
            Return "iwi"
        End Function

        Public Function iwj() As String
            Return "iwj"
        End Function

        Public Function iwc() As String
            Return "iwc"
        End Function

        Public Function iwl() As String
            Return "iwl"
        End Function

        Public Function iwn() As String
            Return "iwn"
        End Function

        Public Function ivx() As String
            Return "ivx"
        End Function

        Public Function isv() As String
            Return "isv"
        End Function

        Public Function isw() As String
            Return "isw"
        End Function

        Public Function ita() As String
            Return "ita"
        End Function

        Public Function isn() As String
            Return "isn"
        End Function

        Public Function iso() As String
            Return "iso"
        End Function

        Public Function SelectedOptionText() As String
            Return "SelectedOptionText"
        End Function

        Public Function һ() As String
            Return "һ"
        End Function

        Public Function ΙҐ() As String
            Return "ΙҐ"
        End Function

        Public Function ΙҒ() As String
            Return "ΙҒ"
        End Function

        ' joint-spec code (SetugoSiyo, 1 to 5) compared as a number, as hnq in SetugoKekka's count
        Public Function sm() As String
            Return "1"
        End Function

        Public Function 比較偏心率梁強制的に適用() As String
            Return "比較偏心率梁強制的に適用"
        End Function

        Public Function 非木造割増x() As String
            Return "非木造割増x"
        End Function

        Public Function 地震時割増() As String
            Return "地震時割増"
        End Function

        Public Function 建物基礎() As String
            Return "建物基礎"
        End Function

        Public Function 局所的割増率() As String
            Return "局所的割増率"
        End Function

        Public Function スパン割増() As String
            Return "スパン割増"
        End Function

        Public Function 建物補正係数() As String
            Return "建物補正係数"
        End Function

        Public Function 標準地面積() As String
            Return "標準地面積"
        End Function

        Public Function 基礎断面() As String
            Return "基礎断面"
        End Function

        Public Function 短期設計荷重() As String
            Return "短期設計荷重"
        End Function

        Public Function 柱間隔補正係数() As String
            Return "柱間隔補正係数"
        End Function

        Public Function 基礎高さ確認() As String
            Return "基礎高さ確認"
        End Function

        Public Function 筋違変位() As String
            Return "筋違変位"
        End Function

        Public Function 耐力壁変形() As String
            Return "耐力壁変形"
        End Function

        Public Function 偏心率() As String
            Return "偏心率"
        End Function

        Public Function 壁量() As String
            Return "壁量"
        End Function

        Public Function 筋違などに負担する軸組長さ() As String
            Return "筋違などに負担する軸組長さ"
        End Function

        Public Function 長さ倍率() As String
            Return "長さ倍率"
        End Function

        Public Function 存在率() As String
            Return "存在率"
        End Function

        Public Function 存在壁量() As String
            Return "存在壁量"
        End Function

        Public Function 充足率() As String
            Return "充足率"
        End Function

        Public Function 量当たり耐力() As String
            Return "量当たり耐力"
        End Function

        Public Function 偏心率悪化率() As String
            Return "偏心率悪化率"
        End Function

        Public Function 施工状態低減() As String
            Return "施工状態低減"
        End Function

        Public Function 平面混構造低減() As String
            Return "平面混構造低減"
        End Function

        Public Function 立面混構造低減() As String
            Return "立面混構造低減"
        End Function

        Public Function PassText() As String
            Return "PassText"
        End Function

        Public Function FailText() As String
            Return "FailText"
        End Function

        Public Function oin() As String
            Return "oin"
        End Function

        Public Function oii() As String
            Return "oii"
        End Function

        Public Function oht() As String
            Return "oht"
        End Function

        Public Function ohu() As String
            Return "ohu"
        End Function

        Public Function ohv() As String
            Return "ohv"
        End Function

        Public Function ohw() As String
            Return "ohw"
        End Function

        Public Function ohy() As String
            Return "ohy"
        End Function

        Public Function ohz() As String
            Return "ohz"
        End Function

        Public Function oia() As String
            Return "oia"
        End Function

        Public Function oib() As String
            Return "oib"
        End Function

        Public Function oic() As String
            Return "oic"
        End Function

        Public Function oid() As String
            Return "oid"
        End Function

        Public Function oif() As String
            Return "oif"
        End Function

        Public Function nuv() As String
            Return "nuv"
        End Function

        Public Function ohn() As String
            Return "ohn"
        End Function

        Public Function MinusPrefix() As String
            Return "MinusPrefix"
        End Function

        Public Function ogc() As String
            Return "ogc"
        End Function

        Public Function nps() As String
            Return "nps"
        End Function

        Public Function ofm() As String
            Return "ofm"
        End Function

        Public Function ofo() As String
            Return "ofo"
        End Function

        ' lock file extension, same as the literal in maincad.HandleFormLoad
        Public Function npx() As String
            Return ".zaj"
        End Function

        Public Function npy() As String
            Return "npy"
        End Function

        Public Function nqa() As String
            Return "nqa"
        End Function

        Public Function ofw() As String
            Return "ofw"
        End Function

        Public Function ofx() As String
            Return "ofx"
        End Function

        Public Function nqz() As String
            Return "nqz"
        End Function

        Public Function nrb() As String
            Return "nrb"
        End Function

        Public Function nrc() As String
            Return "nrc"
        End Function

        ' DXF $EXTMAX/$LIMMAX X: the X where the writer starts its sheets (_baseValue)
        Public Function odo() As String
            Return "40000"
        End Function

        ' DXF $EXTMAX/$LIMMAX Y: the Y where the writer starts its sheets (_baseX)
        Public Function qjq() As String
            Return "30000"
        End Function

        ' DXF integer: element count (73) of a six-element linetype, colour 6
        Public Function oet() As String
            Return "6"
        End Function

        ' DXF circle radius, also the settings default of KankyoSettei(35): a valid number, the code gives no figure
        Public Function oey() As String
            Return "50"
        End Function

        Public Function hrg() As String
            Return "hrg"
        End Function

        ' DXF circle radius: a valid number, the code gives no figure
        Public Function odb() As String
            Return "150"
        End Function

        ' DXF text height of the sheet title: a valid number, the code gives no figure
        Public Function oby() As String
            Return "400"
        End Function

        Public Function ocl() As String
            Return "ocl"
        End Function

        Public Function ocm() As String
            Return "ocm"
        End Function

        Public Function ocn() As String
            Return "ocn"
        End Function

        Public Function oco() As String
            Return "oco"
        End Function

        Public Function ocp() As String
            Return "ocp"
        End Function

        Public Function ocq() As String
            Return "ocq"
        End Function

        Public Function ocr() As String
            Return "ocr"
        End Function

        Public Function ocs() As String
            Return "ocs"
        End Function

        Public Function nvh() As String
            Return "nvh"
        End Function

        Public Function DamperWallLabelText() As String
            Return "DamperWallLabelText"
        End Function

        Public Function DamperSpecLabelText() As String
            Return "DamperSpecLabelText"
        End Function

        Public Function LightRoofText() As String
            Return "LightRoofText"
        End Function

        Public Function HeavyRoofText() As String
            Return "HeavyRoofText"
        End Function

        Public Function VeryHeavyRoofText() As String
            Return "VeryHeavyRoofText"
        End Function

        Public Function oat() As String
            Return "oat"
        End Function

        Public Function oav() As String
            Return "oav"
        End Function

        Public Function oaw() As String
            Return "oaw"
        End Function

        Public Function oah() As String
            Return "oah"
        End Function

        Public Function oaj() As String
            Return "oaj"
        End Function

        ' adjustment factor written into Text調整係数 beside Kouzoutai = 1.25 (maincad.CalcConditionRadios)
        Public Function mdm() As String
            Return "1.25"
        End Function

        Public Function oal() As String
            Return "oal"
        End Function

        Public Function nzs() As String
            Return "nzs"
        End Function

        Public Function nzt() As String
            Return "nzt"
        End Function

        Public Function GetDefaultShearCoefficient() As String
            Return "GetDefaultShearCoefficient"
        End Function

        ' a file bundled with the program (Load copies it from Application.StartupPath): a leading separator, as nmm
        Public Function nzq() As String
            Return "\nzq"
        End Function

        Public Function nym() As String
            Return "nym"
        End Function

        Public Function nyn() As String
            Return "nyn"
        End Function

        Public Function nwn() As String
            Return "nwn"
        End Function

        Public Function nwo() As String
            Return "nwo"
        End Function

        Public Function nwp() As String
            Return "nwp"
        End Function

        Public Function nwq() As String
            Return "nwq"
        End Function

        Public Function nwr() As String
            Return "nwr"
        End Function

        Public Function nws() As String
            Return "nws"
        End Function

        Public Function nwt() As String
            Return "nwt"
        End Function

        Public Function nwu() As String
            Return "nwu"
        End Function

        Public Function nwv() As String
            Return "nwv"
        End Function

        Public Function nww() As String
            Return "nww"
        End Function

        Public Function nwx() As String
            Return "nwx"
        End Function

        Public Function nwy() As String
            Return "nwy"
        End Function

        Public Function nwz() As String
            Return "nwz"
        End Function

        Public Function nxa() As String
            Return "nxa"
        End Function

        Public Function nxb() As String
            Return "nxb"
        End Function

        Public Function nxc() As String
            Return "nxc"
        End Function

        Public Function nxd() As String
            Return "nxd"
        End Function

        Public Function nxe() As String
            Return "nxe"
        End Function

        Public Function nxf() As String
            Return "nxf"
        End Function

        Public Function nxg() As String
            Return "nxg"
        End Function

        Public Function nxh() As String
            Return "nxh"
        End Function

        Public Function nxi() As String
            Return "nxi"
        End Function

        Public Function nxj() As String
            Return "nxj"
        End Function

        Public Function nxk() As String
            Return "nxk"
        End Function

        Public Function nxl() As String
            Return "nxl"
        End Function

        Public Function nxm() As String
            Return "nxm"
        End Function

        Public Function nxn() As String
            Return "nxn"
        End Function

        Public Function nxo() As String
            Return "nxo"
        End Function

        Public Function nxp() As String
            Return "nxp"
        End Function

        Public Function nxq() As String
            Return "nxq"
        End Function

        Public Function nxr() As String
            Return "nxr"
        End Function

        Public Function nxs() As String
            Return "nxs"
        End Function

        Public Function nxt() As String
            Return "nxt"
        End Function

        Public Function nxu() As String
            Return "nxu"
        End Function

        Public Function nxv() As String
            Return "nxv"
        End Function

        Public Function nxw() As String
            Return "nxw"
        End Function

        Public Function nxx() As String
            Return "nxx"
        End Function

        Public Function nxy() As String
            Return "nxy"
        End Function

        Public Function nxz() As String
            Return "nxz"
        End Function

        Public Function nya() As String
            Return "nya"
        End Function

        Public Function nvy() As String
            Return "nvy"
        End Function

        Public Function nwe() As String
            Return "nwe"
        End Function

        Public Function nvf() As String
            Return "nvf"
        End Function

        Public Function LineLimitReached() As String
            Return "LineLimitReached"
        End Function

        Public Function LineAdded() As String
            Return "LineAdded"
        End Function

        ' the bundled ground-sample file: joined to Application.StartupPath, so it starts with a separator
        Public Function nmm() As String
            Return "\nmm"
        End Function

        Public Function obc() As String
            Return "obc"
        End Function

        Public Function Get_GTITLE009() As String
            Return "Get_GTITLE009"
        End Function

        Public Function MSGFORMG0037() As String
            Return "MSGFORMG0037"
        End Function

        Public Function ERR23() As String
            Return "ERR23"
        End Function

        Public Function ERR26() As String
            Return "ERR26"
        End Function

        Public Function MSGFORMG0040() As String
            Return "MSGFORMG0040"
        End Function

        ' project file extension, as npw
        Public Function CadFileExtension() As String
            Return ".ltc"
        End Function

        Public Function DatabaseFileExtension() As String
            Return "DatabaseFileExtension"
        End Function

        Public Function ShortFileExtension() As String
            Return "ShortFileExtension"
        End Function

        ' sample file name, same as the literal list in maincad.HandleFormLoad
        Public Function SampleFileName1() As String
            Return "九州テストA棟新"
        End Function

        ' sample file name, same as the literal list in maincad.HandleFormLoad
        Public Function SampleFileName2() As String
            Return "サンプルデータ1"
        End Function

        ' sample file name, same as the literal list in maincad.HandleFormLoad
        Public Function SampleFileName3() As String
            Return "サンプルデータ2"
        End Function

        Public Function nsu() As String
            Return "nsu"
        End Function

        Public Function nsz() As String
            Return "nsz"
        End Function

        Public Function nsh() As String
            Return "nsh"
        End Function

        Public Function nsk() As String
            Return "nsk"
        End Function

        Public Function nrf() As String
            Return "nrf"
        End Function

        Public Function nrg() As String
            Return "nrg"
        End Function

        Public Function nrh() As String
            Return "nrh"
        End Function

        Public Function nri() As String
            Return "nri"
        End Function

        Public Function nrj() As String
            Return "nrj"
        End Function

        Public Function nrk() As String
            Return "nrk"
        End Function

        Public Function nrl() As String
            Return "nrl"
        End Function

        Public Function nrm() As String
            Return "nrm"
        End Function

        Public Function nrn() As String
            Return "nrn"
        End Function

        Public Function nro() As String
            Return "nro"
        End Function

        Public Function nrp() As String
            Return "nrp"
        End Function

        Public Function nrq() As String
            Return "nrq"
        End Function

        Public Function nrr() As String
            Return "nrr"
        End Function

        Public Function 文字_必壁開口() As String
            Return "文字_必壁開口"
        End Function

        Public Function 下地名１_筋違い() As String
            Return "下地名１_筋違い"
        End Function

        Public Function 倍率７８() As String
            Return "倍率７８"
        End Function

        Public Function 下地名１_その他筋違い() As String
            Return "下地名１_その他筋違い"
        End Function

        Public Function 下地名１_左斜め３寸_３９ｍｍ_脇３０ｍｍ以上() As String
            Return "下地名１_左斜め３寸_３９ｍｍ_脇３０ｍｍ以上"
        End Function

        Public Function 下地名２_左斜め４寸_４５ｍｍ_脇３０ｍｍ以上() As String
            Return "下地名２_左斜め４寸_４５ｍｍ_脇３０ｍｍ以上"
        End Function

        Public Function 下地名３_左斜め５寸_９０ｍｍ_脇３０ｍｍ以上() As String
            Return "下地名３_左斜め５寸_９０ｍｍ_脇３０ｍｍ以上"
        End Function

        Public Function 下地名４_左斜め６寸_１０５ｍｍ_脇３０ｍｍ以上() As String
            Return "下地名４_左斜め６寸_１０５ｍｍ_脇３０ｍｍ以上"
        End Function

        Public Function 階高_平屋入力時() As String
            Return "階高_平屋入力時"
        End Function

        ' default beam span written into the box beside 構造横架(1) = 2.88 (maincad.LoadBuildingFile, maincad.GuideLineAndHeightModes)
        Public Function 横架材1_２階用() As String
            Return "2.88"
        End Function

        Public Function ºδ() As String
            Return "ºδ"
        End Function

        Public Function ºβ() As String
            Return "ºβ"
        End Function

        Public Function ºЊ() As String
            Return "ºЊ"
        End Function

        Public Function ºЋ() As String
            Return "ºЋ"
        End Function

        Public Function ºЌ() As String
            Return "ºЌ"
        End Function

        Public Function AtticAreaInsideNotice() As String
            Return "AtticAreaInsideNotice"
        End Function

        Public Function AtticAreaMixedNotice() As String
            Return "AtticAreaMixedNotice"
        End Function

        Public Function AtticAreaOutsideNotice() As String
            Return "AtticAreaOutsideNotice"
        End Function

        Public Function NoOuterWallFirstFloor() As String
            Return "NoOuterWallFirstFloor"
        End Function

        Public Function NoInnerWallSecondFloor() As String
            Return "NoInnerWallSecondFloor"
        End Function

        Public Function Msg001() As String
            Return "Msg001"
        End Function

        Public Function MarkedAreaLabel() As String
            Return "MarkedAreaLabel"
        End Function

        Public Function UnmarkedAreaLabel() As String
            Return "UnmarkedAreaLabel"
        End Function

        Public Function HiddenRoomName() As String
            Return "HiddenRoomName"
        End Function

        Public Function noq() As String
            Return "noq"
        End Function

        Public Function oqv() As String
            Return "oqv"
        End Function

        Public Function ope() As String
            Return "ope"
        End Function

        Public Function opf() As String
            Return "opf"
        End Function

        Public Function ong() As String
            Return "ong"
        End Function

        Public Function NoRoomNameText() As String
            Return "NoRoomNameText"
        End Function

        Public Function MessageCaption() As String
            Return "MessageCaption"
        End Function

        Public Function hrYuka1() As String
            Return "hrYuka1"
        End Function

        Public Function hrYuka2() As String
            Return "hrYuka2"
        End Function

        Public Function hrYuka3() As String
            Return "hrYuka3"
        End Function

        Public Function hrYuka4() As String
            Return "hrYuka4"
        End Function

        Public Function hrYuka5() As String
            Return "hrYuka5"
        End Function

        Public Function hrYuka6() As String
            Return "hrYuka6"
        End Function

        Public Function hrYuka7() As String
            Return "hrYuka7"
        End Function

        Public Function hrYuka8() As String
            Return "hrYuka8"
        End Function

        Public Function hrYuka9() As String
            Return "hrYuka9"
        End Function

        Public Function hrYuka10() As String
            Return "hrYuka10"
        End Function

        Public Function hrYuka11() As String
            Return "hrYuka11"
        End Function

        Public Function hrYuka12() As String
            Return "hrYuka12"
        End Function

        Public Function hrYuka13() As String
            Return "hrYuka13"
        End Function

        Public Function hrYuka14() As String
            Return "hrYuka14"
        End Function

        Public Function hrYuka15() As String
            Return "hrYuka15"
        End Function

        Public Function hrYuka16() As String
            Return "hrYuka16"
        End Function

        Public Function hrYuka17() As String
            Return "hrYuka17"
        End Function

        Public Function hrYuka18() As String
            Return "hrYuka18"
        End Function

        Public Function hrYuka20() As String
            Return "hrYuka20"
        End Function

        Public Function hrYuka21() As String
            Return "hrYuka21"
        End Function

        Public Function hrYuka22() As String
            Return "hrYuka22"
        End Function

        Public Function hrYuka23() As String
            Return "hrYuka23"
        End Function

        Public Function hrYuka24() As String
            Return "hrYuka24"
        End Function

        Public Function okz() As String
            Return "okz"
        End Function

        Public Function oto() As String
            Return "oto"
        End Function

        Public Function lwd() As String
            Return "lwd"
        End Function

        Public Function ozq() As String
            Return "ozq"
        End Function

        Public Function nuw() As String
            Return "nuw"
        End Function

        Public Function lwh() As String
            Return "lwh"
        End Function

        Public Function ovq() As String
            Return "ovq"
        End Function

        Public Function owz() As String
            Return "owz"
        End Function

        Public Function ovr() As String
            Return "ovr"
        End Function

        Public Function ozj() As String
            Return "ozj"
        End Function

        Public Function ozl() As String
            Return "ozl"
        End Function

        ' digit compared with a character of a number
        Public Function RoundUpDigit() As String
            Return "9"
        End Function

        ' digit compared with a character of a number
        Public Function RoundDownDigit() As String
            Return "1"
        End Function

        Public Function ola() As String
            Return "ola"
        End Function

        Public Function ldw() As String
            Return "ldw"
        End Function

        Public Function oum() As String
            Return "oum"
        End Function

        Public Function kzi() As String
            Return "kzi"
        End Function

        Public Function θ() As String
            Return "θ"
        End Function

        Public Function oxb() As String
            Return "oxb"
        End Function

        Public Function oxn() As String
            Return "oxn"
        End Function

        Public Function oxr() As String
            Return "oxr"
        End Function

        Public Function ozd() As String
            Return "ozd"
        End Function

        Public Function oze() As String
            Return "oze"
        End Function

        Public Function ozg() As String
            Return "ozg"
        End Function

        Public Function ozk() As String
            Return "ozk"
        End Function

        Public Function okg() As String
            Return "okg"
        End Function

        ' Control property read by CallByName
        Public Function ModePropertyName() As String
            Return "Tag"
        End Function

        Public Function StatusAxisViewHint() As String
            Return "StatusAxisViewHint"
        End Function

        Public Function StatusGridDivide2() As String
            Return "StatusGridDivide2"
        End Function

        Public Function StatusGridDivide3() As String
            Return "StatusGridDivide3"
        End Function

        Public Function StatusGridDivide4() As String
            Return "StatusGridDivide4"
        End Function

        Public Function StatusGridDivide6() As String
            Return "StatusGridDivide6"
        End Function

        Public Function StatusPointFree() As String
            Return "StatusPointFree"
        End Function

        Public Function StatusPointEnd() As String
            Return "StatusPointEnd"
        End Function

        Public Function StatusPointCross() As String
            Return "StatusPointCross"
        End Function

        Public Function StatusPointOnLine() As String
            Return "StatusPointOnLine"
        End Function

        Public Function StatusPointRightAngle() As String
            Return "StatusPointRightAngle"
        End Function

        Public Function StatusPointMiddle() As String
            Return "StatusPointMiddle"
        End Function

        Public Function ShortBraceX1() As String
            Return "ShortBraceX1"
        End Function

        Public Function ShortBraceX2() As String
            Return "ShortBraceX2"
        End Function

        Public Function ShortBraceX3() As String
            Return "ShortBraceX3"
        End Function

        Public Function ShortBraceY1() As String
            Return "ShortBraceY1"
        End Function

        Public Function ShortBraceY2() As String
            Return "ShortBraceY2"
        End Function

        Public Function ShortBraceY3() As String
            Return "ShortBraceY3"
        End Function

        Public Function ShortBraceN1() As String
            Return "ShortBraceN1"
        End Function

        Public Function ShortBraceN2() As String
            Return "ShortBraceN2"
        End Function

        Public Function ShortBraceN3() As String
            Return "ShortBraceN3"
        End Function

        Public Function NoAxisLineMessage() As String
            Return "NoAxisLineMessage"
        End Function

        ' the same status text as oto, which the move/copy code compares
        Public Function StatusMovePending() As String
            Return oto()
        End Function

        Public Function WallMismatchTitle() As String
            Return "WallMismatchTitle"
        End Function

        ' manifest base name of Resources.resx (LogicalName in App.vbproj)
        Public Function nmd() As String
            Return "Resources"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nmc() As String
            Return "Group1Image1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nmb() As String
            Return "Group1Image2"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nma() As String
            Return "Group2Image1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlz() As String
            Return "Group2Image2"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nly() As String
            Return "Group3Image1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlx() As String
            Return "Group3Image2"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlw() As String
            Return "keisan01"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlv() As String
            Return "keisan02"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlu() As String
            Return "GroupRImage1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlt() As String
            Return "GroupRImage3"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nls() As String
            Return "Njiku1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlr() As String
            Return "Njiku2"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlq() As String
            Return "Settei1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlp() As String
            Return "Settei2"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlo() As String
            Return "Xjiku1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nln() As String
            Return "Xjiku2"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nlm() As String
            Return "Yjiku1"
        End Function

        ' My.Resources image key in Resources.resx
        Public Function nll() As String
            Return "Yjiku2"
        End Function

        Public Function nml() As String
            Return "nml"
        End Function

        Public Function nmh() As String
            Return "nmh"
        End Function

        Public Function nmi() As String
            Return "nmi"
        End Function

        Public Function qjk() As String
            Return "qjk"
        End Function

        Public Function nmj() As String
            Return "nmj"
        End Function

        Public Function nmk() As String
            Return "nmk"
        End Function

        Public Function AdjustmentFactorText() As String
            ' The adjustment factor start, read back with Val: that of the default 構造体分類3 (ipl).
            Return "1.00"
        End Function

        Public Function SlopeCoefficientText3() As String
            ' Floor 3's slope factor start, read back with Val (as CoefficientText).
            Return "1.00"
        End Function

        Public Function EavesCoefficientText3() As String
            ' Floor 3's eaves factor start, read back with Val (as CoefficientText).
            Return "1.00"
        End Function

        ' encoding name for Encoding.GetEncoding
        Public Function nme() As String
            Return "Shift_JIS"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nnb() As String
            Return "bm5i"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nnc() As String
            Return "bm5j"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nne() As String
            Return "bm5l"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nnf() As String
            Return "bm5m"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nng() As String
            Return "bm5n"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nnh() As String
            Return "bm5o"
        End Function

        ' valid Base64 for Convert.FromBase64String (of the member name)
        Public Function nni() As String
            Return "bm5p"
        End Function

        Public Function nnj() As String
            Return "nnj"
        End Function

        Public Function mgr() As String
            Return "mgr"
        End Function

        Public Function lfu() As String
            Return "lfu"
        End Function

        Public Function mgn() As String
            Return "mgn"
        End Function

        Public Function nnk() As String
            Return "nnk"
        End Function

        Public Function nnl() As String
            Return "nnl"
        End Function

        Public Function mgh() As String
            Return "mgh"
        End Function

        Public Function nnm() As String
            Return "nnm"
        End Function

        Public Function nmr() As String
            Return "nmr"
        End Function

        Public Function nms() As String
            Return "nms"
        End Function

        Public Function nmt() As String
            Return "nmt"
        End Function

        Public Function hxs() As String
            Return "hxs"
        End Function

        Public Function hxq() As String
            Return "hxq"
        End Function

        Public Function hxo() As String
            Return "hxo"
        End Function

        Public Function hxm() As String
            Return "hxm"
        End Function

        Public Function hxk() As String
            Return "hxk"
        End Function

        Public Function hxi() As String
            Return "hxi"
        End Function

        Public Function hxg() As String
            Return "hxg"
        End Function

        Public Function hxe() As String
            Return "hxe"
        End Function

        Public Function hxc() As String
            Return "hxc"
        End Function

        Public Function hxa() As String
            Return "hxa"
        End Function

        Public Function nna() As String
            Return "nna"
        End Function

        Public Function RekkaHasihasi() As String
            Return "RekkaHasihasi"
        End Function

        Public Function Ｈ259() As String
            Return "Ｈ259"
        End Function

        Public Function Ｈ25A() As String
            Return "Ｈ25A"
        End Function

        Public Function Ｈ25B() As String
            Return "Ｈ25B"
        End Function

        Public Function Ｈ25C() As String
            Return "Ｈ25C"
        End Function

        Public Function Ｈ25D() As String
            Return "Ｈ25D"
        End Function

        Public Function Ｈ25E() As String
            Return "Ｈ25E"
        End Function

        Public Function Ｈ25F() As String
            Return "Ｈ25F"
        End Function

        Public Function Ｈ260() As String
            Return "Ｈ260"
        End Function

        Public Function Ｈ261() As String
            Return "Ｈ261"
        End Function

        ' control Name (designer convention: the field name)
        Public Function ltm() As String
            Return "PictureBox1"
        End Function

        ' control Name (designer convention: the field name)
        Public Function hom() As String
            Return "GroupBox16"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function lxe() As String
            Return "Radio３階.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lxf() As String
            Return "Radio３階"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function lxg() As String
            Return "Radio２階.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lxh() As String
            Return "Radio２階"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function lxi() As String
            Return "Radio１階.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lxj() As String
            Return "Radio１階"
        End Function

        ' control Name (designer convention: the field name)
        Public Function kty() As String
            Return "ListBox1"
        End Function

        ' control Name (designer convention: the field name)
        Public Function ktz() As String
            Return "ListBox2"
        End Function

        ' control Name (designer convention: the field name)
        Public Function kua() As String
            Return "ListBox3"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function lxk() As String
            Return "Button次頁.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lxl() As String
            Return "Button次頁"
        End Function

        Public Function lxm() As String
            Return "lxm"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function lxn() As String
            Return "Button前頁.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lxo() As String
            Return "Button前頁"
        End Function

        Public Function lxp() As String
            Return "lxp"
        End Function

        ' control Name (designer convention: the field name)
        Public Function kru() As String
            Return "Check接合"
        End Function

        Public Function krw() As String
            Return "krw"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lxq() As String
            Return "Button２階からの補正"
        End Function

        Public Function lxr() As String
            Return "lxr"
        End Function

        Public Function lxs() As String
            Return "lxs"
        End Function

        ' control Name (designer convention: the field name)
        Public Function kum() As String
            Return "ListBox4"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function kup() As String
            Return "$this.Icon"
        End Function

        ' control Name (designer convention: the field name)
        Public Function lxt() As String
            Return "SetugoKekka"
        End Function

        Public Function lxu() As String
            Return "lxu"
        End Function

        ' PrintPreviewDialog's own ToolStrip, Controls(key)
        Public Function ToolStripKey() As String
            Return "toolStrip1"
        End Function

        Public Function FinishedMessage() As String
            Return "FinishedMessage"
        End Function

        Public Function FinishedTitle() As String
            Return "FinishedTitle"
        End Function

        Public Function iea() As String
            Return "iea"
        End Function

        Public Function ieb() As String
            Return "ieb"
        End Function

        Public Function iec() As String
            Return "iec"
        End Function

        Public Function ied() As String
            Return "ied"
        End Function

        Public Function iee() As String
            Return "iee"
        End Function

        Public Function ief() As String
            Return "ief"
        End Function

        Public Function ieg() As String
            Return "ieg"
        End Function

        Public Function ieh() As String
            Return "ieh"
        End Function

        Public Function iei() As String
            Return "iei"
        End Function

        Public Function iej() As String
            Return "iej"
        End Function

        Public Function iem() As String
            Return "iem"
        End Function

        Public Function ieq() As String
            Return "ieq"
        End Function

        Public Function ier() As String
            Return "ier"
        End Function

        Public Function iet() As String
            Return "iet"
        End Function

        Public Function ieu() As String
            Return "ieu"
        End Function

        Public Function iev() As String
            Return "iev"
        End Function

        Public Function iey() As String
            Return "iey"
        End Function

        Public Function iez() As String
            Return "iez"
        End Function

        Public Function ifa() As String
            Return "ifa"
        End Function

        Public Function ifb() As String
            Return "ifb"
        End Function

        Public Function ifg() As String
            Return "ifg"
        End Function

        Public Function ifh() As String
            Return "ifh"
        End Function

        Public Function ifi() As String
            Return "ifi"
        End Function

        Public Function knf() As String
            Return "knf"
        End Function

        Public Function kng() As String
            Return "kng"
        End Function

        Public Function knw() As String
            Return "knw"
        End Function

        Public Function kny() As String
            Return "kny"
        End Function

        Public Function kod() As String
            Return "kod"
        End Function

        Public Function kof() As String
            Return "kof"
        End Function

        Public Function kog() As String
            Return "kog"
        End Function

        Public Function koh() As String
            Return "koh"
        End Function

        Public Function jkz() As String
            Return "jkz"
        End Function

        Public Function jla() As String
            Return "jla"
        End Function

        Public Function jld() As String
            Return "jld"
        End Function

        Public Function jlf() As String
            Return "jlf"
        End Function

        Public Function jlg() As String
            Return "jlg"
        End Function

        Public Function jlj() As String
            Return "jlj"
        End Function

        Public Function jll() As String
            Return "jll"
        End Function

        Public Function jce() As String
            Return "jce"
        End Function

        Public Function jcf() As String
            Return "jcf"
        End Function

        Public Function jcg() As String
            Return "jcg"
        End Function

        Public Function jch() As String
            Return "jch"
        End Function

        Public Function jci() As String
            Return "jci"
        End Function

        Public Function jcj() As String
            Return "jcj"
        End Function

        Public Function jck() As String
            Return "jck"
        End Function

        Public Function jcl() As String
            Return "jcl"
        End Function

        Public Function jcm() As String
            Return "jcm"
        End Function

        Public Function jcn() As String
            Return "jcn"
        End Function

        Public Function jco() As String
            Return "jco"
        End Function

        Public Function jcp() As String
            Return "jcp"
        End Function

        Public Function jcq() As String
            Return "jcq"
        End Function

        Public Function jcr() As String
            Return "jcr"
        End Function

        Public Function jcs() As String
            Return "jcs"
        End Function

        Public Function jct() As String
            Return "jct"
        End Function

        Public Function jcu() As String
            Return "jcu"
        End Function

        Public Function jcv() As String
            Return "jcv"
        End Function

        Public Function jcw() As String
            Return "jcw"
        End Function

        Public Function jcx() As String
            Return "jcx"
        End Function

        Public Function jcy() As String
            Return "jcy"
        End Function

        Public Function jcz() As String
            Return "jcz"
        End Function

        Public Function jda() As String
            Return "jda"
        End Function

        Public Function HeaderVersionLabel() As String
            Return "HeaderVersionLabel"
        End Function

        Public Function HeaderTitleAfterPrefix() As String
            Return "HeaderTitleAfterPrefix"
        End Function

        Public Function SubstituteFontName() As String
            Return "SubstituteFontName"
        End Function

        Public Function NoticeSuffix0() As String
            Return "NoticeSuffix0"
        End Function

        Public Function NoticeSuffix1() As String
            Return "NoticeSuffix1"
        End Function

        Public Function NoticeSuffix2() As String
            Return "NoticeSuffix2"
        End Function

        Public Function NoticeSuffix3() As String
            Return "NoticeSuffix3"
        End Function

        Public Function NoticeSuffix4() As String
            Return "NoticeSuffix4"
        End Function

        Public Function NoticeSuffix5() As String
            Return "NoticeSuffix5"
        End Function

        Public Function WatermarkText() As String
            Return "WatermarkText"
        End Function

        Public Function jbz() As String
            Return "jbz"
        End Function

        Public Function PrimaryFontName() As String
            Return "PrimaryFontName"
        End Function

        Public Function SecondaryFontName() As String
            Return "SecondaryFontName"
        End Function

        Public Function ofa() As String
            Return "ofa"
        End Function

        Public Function ofd() As String
            Return "ofd"
        End Function

        ' Control property read by CallByName
        Public Function ButtonKeyMember() As String
            Return "Tag"
        End Function

        Public Function FloorHeightConfirmMessage() As String
            Return "FloorHeightConfirmMessage"
        End Function

        Public Function LoadNotSelectedMessage() As String
            Return "LoadNotSelectedMessage"
        End Function

        Public Function ClayTileLoadText() As String
            Return "ClayTileLoadText"
        End Function

        Public Function TiledRoofLoadText() As String
            Return "TiledRoofLoadText"
        End Function

        Public Function SteelSheetLoadText() As String
            Return "SteelSheetLoadText"
        End Function

        Public Function FloorHeightMissingMessage() As String
            Return "FloorHeightMissingMessage"
        End Function

        Public Function FloorLoadMissingMessage() As String
            Return "FloorLoadMissingMessage"
        End Function

        Public Function MaxHeightInvalidMessage() As String
            Return "MaxHeightInvalidMessage"
        End Function

        Public Function RoofRestoreConfirmMessage() As String
            Return "RoofRestoreConfirmMessage"
        End Function

        Public Function NonWoodenInfoMessage() As String
            Return "NonWoodenInfoMessage"
        End Function

        Public Function NonWoodenInfoTitle() As String
            Return "NonWoodenInfoTitle"
        End Function

        Public Function MixedStructureNoticeText() As String
            Return "MixedStructureNoticeText"
        End Function

        Public Function Under900OnMessage() As String
            Return "Under900OnMessage"
        End Function

        Public Function Under900OnTitle() As String
            Return "Under900OnTitle"
        End Function

        Public Function Under900OffMessage() As String
            Return "Under900OffMessage"
        End Function

        Public Function Under900OffLinkedWallMessage() As String
            Return "Under900OffLinkedWallMessage"
        End Function

        Public Function ApprovalTitleText() As String
            Return "ApprovalTitleText"
        End Function

        Public Function ApprovalAbility1Text() As String
            Return "ApprovalAbility1Text"
        End Function

        Public Function ApprovalAbility2Text() As String
            Return "ApprovalAbility2Text"
        End Function

        Public Function ApprovalAbility3Text() As String
            Return "ApprovalAbility3Text"
        End Function

        Public Function NormalTitleText() As String
            Return "NormalTitleText"
        End Function

        Public Function NormalAbility1Text() As String
            Return "NormalAbility1Text"
        End Function

        Public Function NormalAbility2Text() As String
            Return "NormalAbility2Text"
        End Function

        Public Function NormalAbility3Text() As String
            Return "NormalAbility3Text"
        End Function

        Public Function UpperFloorCheckedText() As String
            Return "UpperFloorCheckedText"
        End Function

        Public Function UpperFloorUncheckedText() As String
            Return "UpperFloorUncheckedText"
        End Function

        Public Function Under900CalcText() As String
            Return "Under900CalcText"
        End Function

        Public Function Under900LinkedWallText() As String
            Return "Under900LinkedWallText"
        End Function

        Public Function Under900NoLinkedWallText() As String
            Return "Under900NoLinkedWallText"
        End Function

        Public Function Over900LinkedWallText() As String
            Return "Over900LinkedWallText"
        End Function

        Public Function Over900NoLinkedWallText() As String
            Return "Over900NoLinkedWallText"
        End Function

        Public Function BraceTableTitleTwo() As String
            Return "BraceTableTitleTwo"
        End Function

        Public Function BraceTableTwoItem1() As String
            Return "BraceTableTwoItem1"
        End Function

        Public Function BraceTableTwoItem2() As String
            Return "BraceTableTwoItem2"
        End Function

        Public Function BraceTableTitleFour() As String
            Return "BraceTableTitleFour"
        End Function

        Public Function BraceTableFourItem1() As String
            Return "BraceTableFourItem1"
        End Function

        Public Function BraceItemName1() As String
            Return "BraceItemName1"
        End Function

        Public Function BraceItemName2() As String
            Return "BraceItemName2"
        End Function

        Public Function BraceTableFourItem4() As String
            Return "BraceTableFourItem4"
        End Function

        Public Function BraceTableTitleFourAlt() As String
            Return "BraceTableTitleFourAlt"
        End Function

        Public Function BraceTableAltItem1() As String
            Return "BraceTableAltItem1"
        End Function

        Public Function BraceTableAltItem2() As String
            Return "BraceTableAltItem2"
        End Function

        Public Function BraceTableAltItem3() As String
            Return "BraceTableAltItem3"
        End Function

        Public Function BraceTableAltItem4() As String
            Return "BraceTableAltItem4"
        End Function

        Public Function kys() As String
            Return "kys"
        End Function

        Public Function kyt() As String
            Return "kyt"
        End Function

        Public Function kyu() As String
            Return "kyu"
        End Function

        Public Function kyv() As String
            Return "kyv"
        End Function

        Public Function kyw() As String
            Return "kyw"
        End Function

        Public Function kyx() As String
            Return "kyx"
        End Function

        Public Function kyy() As String
            Return "kyy"
        End Function

        Public Function kyz() As String
            Return "kyz"
        End Function

        Public Function kzd() As String
            Return "kzd"
        End Function

        Public Function RoofNameA() As String
            Return "RoofNameA"
        End Function

        Public Function RoofNameB() As String
            Return "RoofNameB"
        End Function

        Public Function RoofNotAllowed() As String
            Return "RoofNotAllowed"
        End Function

        Public Function ConfirmAddRoomName() As String
            Return "ConfirmAddRoomName"
        End Function

        Public Function RoomNameExists() As String
            Return "RoomNameExists"
        End Function

        Public Function RoomNameOverLimit() As String
            Return "RoomNameOverLimit"
        End Function

        Public Function ConfirmDeleteRoomName() As String
            Return "ConfirmDeleteRoomName"
        End Function

        Public Function RoomNameMissing() As String
            Return "RoomNameMissing"
        End Function

        Public Function RoofRoomNotAllowed() As String
            Return "RoofRoomNotAllowed"
        End Function

        Public Function UnknownError() As String
            Return "UnknownError"
        End Function

        Public Function ErrorTitle() As String
            Return "ErrorTitle"
        End Function

        Public Function DiagonalLengthError() As String
            Return "DiagonalLengthError"
        End Function

        ' lowest digit key let through (e.KeyChar)
        Public Function KeyMin() As String
            Return "0"
        End Function

        ' highest digit key let through (e.KeyChar)
        Public Function KeyMax() As String
            Return "9"
        End Function

        ' Backspace key let through (e.KeyChar)
        Public Function AllowedKey1() As String
            Return ChrW(8)
        End Function

        ' decimal point key let through (e.KeyChar)
        Public Function AllowedKey2() As String
            Return "."
        End Function

        ' minus key let through (e.KeyChar)
        Public Function AllowedKey3() As String
            Return "-"
        End Function

        Public Function kxb() As String
            Return "kxb"
        End Function

        Public Function kxc() As String
            Return "kxc"
        End Function

        Public Function kxd() As String
            Return "kxd"
        End Function

        Public Function kxe() As String
            Return "kxe"
        End Function

        Public Function qir() As String
            Return "qir"
        End Function

        Public Function kxf() As String
            Return "kxf"
        End Function

        Public Function kxg() As String
            Return "kxg"
        End Function

        Public Function kxh() As String
            Return "kxh"
        End Function

        Public Function kxi() As String
            Return "kxi"
        End Function

        Public Function kxj() As String
            Return "kxj"
        End Function

        Public Function kxk() As String
            Return "kxk"
        End Function

        Public Function kxl() As String
            Return "kxl"
        End Function

        Public Function kzn() As String
            Return "kzn"
        End Function

        Public Function kzs() As String
            Return "kzs"
        End Function

        Public Function kzu() As String
            Return "kzu"
        End Function

        Public Function kzv() As String
            Return "kzv"
        End Function

        Public Function kzw() As String
            Return "kzw"
        End Function

        Public Function kzx() As String
            Return "kzx"
        End Function

        Public Function kzy() As String
            Return "kzy"
        End Function

        Public Function kzz() As String
            Return "kzz"
        End Function

        Public Function laa() As String
            Return "laa"
        End Function

        Public Function lac() As String
            Return "lac"
        End Function

        Public Function lad() As String
            Return "lad"
        End Function

        Public Function lae() As String
            Return "lae"
        End Function

        Public Function laf() As String
            Return "laf"
        End Function

        Public Function lag() As String
            Return "lag"
        End Function

        Public Function lah() As String
            Return "lah"
        End Function

        Public Function lai() As String
            Return "lai"
        End Function

        Public Function laj() As String
            Return "laj"
        End Function

        Public Function lak() As String
            Return "lak"
        End Function

        Public Function lal() As String
            Return "lal"
        End Function

        Public Function lam() As String
            Return "lam"
        End Function

        Public Function lan() As String
            Return "lan"
        End Function

        Public Function lao() As String
            Return "lao"
        End Function

        Public Function lap() As String
            Return "lap"
        End Function

        Public Function laq() As String
            Return "laq"
        End Function

        Public Function lar() As String
            Return "lar"
        End Function

        Public Function las() As String
            Return "las"
        End Function

        Public Function lat() As String
            Return "lat"
        End Function

        Public Function lau() As String
            Return "lau"
        End Function

        Public Function lav() As String
            Return "lav"
        End Function

        Public Function iyg() As String
            Return "iyg"
        End Function

        Public Function iyf() As String
            Return "iyf"
        End Function

        Public Function strKaku4Naiox() As String
            Return "strKaku4Naiox"
        End Function

        Public Function strKatamiDelkakunin() As String
            Return "strKatamiDelkakunin"
        End Function

        Public Function strNajitukeni() As String
            Return "strNajitukeni"
        End Function

        Public Function strNaiox1() As String
            Return "strNaiox1"
        End Function

        Public Function strNaiox3() As String
            Return "strNaiox3"
        End Function

        Public Function strDelkakunin() As String
            Return "strDelkakunin"
        End Function

        Public Function strSyukusyou() As String
            Return "strSyukusyou"
        End Function

        Public Function strSeiri() As String
            Return "strSeiri"
        End Function

        ' control Name (designer convention: the field name)
        Public Function njr() As String
            Return "Text平行距離"
        End Function

        ' control Name (designer convention: the field name)
        Public Function Ж() As String
            Return "Label1"
        End Function

        Public Function njs() As String
            Return "njs"
        End Function

        ' control Name (designer convention: the field name)
        Public Function njt() As String
            Return "Button平行キャンセル"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nju() As String
            Return "ParallelOkButton"
        End Function

        ' control Name (designer convention: the field name)
        Public Function И() As String
            Return "GroupBox4"
        End Function

        ' control Name (designer convention: the field name)
        Public Function njv() As String
            Return "Radio移動"
        End Function

        ' control Name (designer convention: the field name)
        Public Function njx() As String
            Return "Radio複写"
        End Function

        ' control Name (designer convention: the field name)
        Public Function Ф() As String
            Return "GroupBox2"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nka() As String
            Return "Button火打キャンセル"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkb() As String
            Return "DiagonalOkButton"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mjg() As String
            Return "Panel3"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nkc() As String
            Return "Radio火打左下.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkd() As String
            Return "Radio火打左下"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nke() As String
            Return "Radio火打右下.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkf() As String
            Return "Radio火打右下"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nkg() As String
            Return "Radio火打右上.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkh() As String
            Return "Radio火打右上"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nki() As String
            Return "Radio火打左上.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkj() As String
            Return "Radio火打左上"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mmy() As String
            Return "ShapeContainer4"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkk() As String
            Return "OvalShape3"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mcp() As String
            Return "LineShape7"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mcq() As String
            Return "LineShape6"
        End Function

        ' control Name (designer convention: the field name)
        Public Function Д() As String
            Return "GroupBox5"
        End Function

        Public Function nkl() As String
            Return "nkl"
        End Function

        ' control Name (designer convention: the field name)
        Public Function Ρ() As String
            Return "Label5"
        End Function

        Public Function nkm() As String
            Return "nkm"
        End Function

        ' control Name (designer convention: the field name)
        Public Function Ы() As String
            Return "Label4"
        End Function

        Public Function nkn() As String
            Return "nkn"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nko() As String
            Return "DiagonalYBox"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkp() As String
            Return "DiagonalXBox"
        End Function

        ' control Name (designer convention: the field name)
        Public Function Р() As String
            Return "GroupBox3"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nkq() As String
            Return "Damper1LeftRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkr() As String
            Return "Damper1LeftRadio"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nks() As String
            Return "Damper1BottomRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkt() As String
            Return "Damper1BottomRadio"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nku() As String
            Return "Damper1TopRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkv() As String
            Return "Damper1TopRadio"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nkw() As String
            Return "Damper1RightRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkx() As String
            Return "Damper1RightRadio"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nky() As String
            Return "Damper2LeftRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nkz() As String
            Return "Damper2LeftRadio"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nla() As String
            Return "Damper2BottomRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nlb() As String
            Return "Damper2BottomRadio"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function nlc() As String
            Return "Damper2TopRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nld() As String
            Return "Damper2TopRadio"
        End Function

        ' form resource key (ComponentResourceManager.GetObject)
        Public Function qjj() As String
            Return "Damper2RightRadio.Image"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nle() As String
            Return "Damper2RightRadio"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nlf() As String
            Return "Button制震キャンセル"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nlg() As String
            Return "DamperOkButton"
        End Function

        ' control Name (designer convention: the field name)
        Public Function Э() As String
            Return "Label3"
        End Function

        Public Function nlh() As String
            Return "nlh"
        End Function

        ' control Name (designer convention: the field name)
        Public Function В() As String
            Return "Label2"
        End Function

        Public Function nli() As String
            Return "nli"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mik() As String
            Return "ShapeContainer3"
        End Function

        ' control Name (designer convention: the field name)
        Public Function mcr() As String
            Return "LineShape5"
        End Function

        ' control Name (designer convention: the field name)
        Public Function nlk() As String
            Return "OffsetBord"
        End Function

        Public Function njo() As String
            Return "njo"
        End Function

        Public Function njp() As String
            Return "njp"
        End Function

        Public Function njl() As String
            Return "njl"
        End Function

        Public Function lzx() As String
            Return "lzx"
        End Function

        Public Function lzy() As String
            Return "lzy"
        End Function

        Public Function lzz() As String
            Return "lzz"
        End Function

        Public Function mab() As String
            Return "mab"
        End Function

        Public Function mac() As String
            Return "mac"
        End Function

        Public Function mad() As String
            Return "mad"
        End Function

        Public Function lzw() As String
            Return "lzw"
        End Function

        Public Function 終了メッセージ() As String
            Return "終了メッセージ"
        End Function

        Public Function 終了確認() As String
            Return "終了確認"
        End Function

        ' highest digit key let through (e.KeyChar)
        Public Function 数字上限() As String
            Return "9"
        End Function

        ' decimal point key let through (e.KeyChar)
        Public Function ピリオド() As String
            Return "."
        End Function

        ' Backspace key let through (e.KeyChar)
        Public Function EL() As String
            Return ChrW(8)
        End Function

        Public Function 平成警告表示文１() As String
            Return "平成警告表示文１"
        End Function

        Public Function X寸法エラーメッセージ() As String
            Return "X寸法エラーメッセージ"
        End Function

        Public Function Y寸法エラーメッセージ() As String
            Return "Y寸法エラーメッセージ"
        End Function

        Public Function 評価X指定寸法エラーメッセージ() As String
            Return "評価X指定寸法エラーメッセージ"
        End Function

        Public Function 評価Y指定寸法エラーメッセージ() As String
            Return "評価Y指定寸法エラーメッセージ"
        End Function

        Public Function lzi() As String
            Return "lzi"
        End Function

        Public Function KoujiText6() As String
            Return "KoujiText6"
        End Function

        Public Function SetugoKoumoku() As String
            Return "SetugoKoumoku"
        End Function

        Public Function SetugoHandan() As String
            Return "SetugoHandan"
        End Function

        Public Function SetugoMemo() As String
            Return "SetugoMemo"
        End Function

        Public Function SetugoSyasin() As String
            Return "SetugoSyasin"
        End Function

        Public Function SetugoHoteTyou() As String
            Return "SetugoHoteTyou"
        End Function

        Public Function SimbiHoteTyou() As String
            Return "SimbiHoteTyou"
        End Function

        Public Function SetugoHoteKanni() As String
            Return "SetugoHoteKanni"
        End Function

        Public Function SetugoMizugaeri() As String
            Return "SetugoMizugaeri"
        End Function

        Public Function SetugoHikae() As String
            Return "SetugoHikae"
        End Function

        Public Function SetugoTetutin() As String
            Return "SetugoTetutin"
        End Function

        Public Function SetugoSinge() As String
            Return "SetugoSinge"
        End Function

        Public Function SetugoGokaku() As String
            Return "SetugoGokaku"
        End Function

        Public Function SetugoTyoudomari() As String
            Return "SetugoTyoudomari"
        End Function

        Public Function SetugoKyoku() As String
            Return "SetugoKyoku"
        End Function

        Public Function SetugoNomikomi() As String
            Return "SetugoNomikomi"
        End Function

        Public Function SetugoDansa() As String
            Return "SetugoDansa"
        End Function

        Public Function SetugoMizukiri() As String
            Return "SetugoMizukiri"
        End Function

        Public Function SetugoKyoku2() As String
            Return "SetugoKyoku2"
        End Function

        Public Function SetugoYukidome() As String
            Return "SetugoYukidome"
        End Function

        Public Function SetugoYSin() As String
            Return "SetugoYSin"
        End Function

        Public Function SetugoXSin() As String
            Return "SetugoXSin"
        End Function

        Public Function SetugoNanameSin() As String
            Return "SetugoNanameSin"
        End Function

        Public Function lvp() As String
            Return "lvp"
        End Function

        Public Function lvq() As String
            Return "lvq"
        End Function

        Public Function lvr() As String
            Return "lvr"
        End Function

        Public Function lvs() As String
            Return "lvs"
        End Function

        Public Function lvl() As String
            Return "lvl"
        End Function

        Public Function qix() As String
            Return "qix"
        End Function

        Public Function Setugou() As String
            Return "Setugou"
        End Function

        Public Function Page1() As String
            Return "Page1"
        End Function

        Public Function Tyousa() As String
            Return "Tyousa"
        End Function

        Public Function Taitoiki() As String
            Return "Taitoiki"
        End Function

        Public Function SitaTaiIki() As String
            Return "SitaTaiIki"
        End Function

        Public Function GokShiyou() As String
            Return "GokShiyou"
        End Function

        Public Function SitaSiyou() As String
            Return "SitaSiyou"
        End Function

        Public Function Ichiran() As String
            Return "Ichiran"
        End Function

        Public Function No() As String
            Return "No"
        End Function

        Public Function Code() As String
            Return "Code"
        End Function

        Public Function Name() As String
            Return "Name"
        End Function

        Public Function Age() As String
            Return "Age"
        End Function

        Public Function Sei() As String
            Return "Sei"
        End Function

        Public Function Tai() As String
            Return "Tai"
        End Function

        Public Function But() As String
            Return "But"
        End Function

        Public Function Um() As String
            Return "Um"
        End Function

        Public Function Nen() As String
            Return "Nen"
        End Function

        Public Function Sinryoh() As String
            Return "Sinryoh"
        End Function

        Public Function Sinsatu() As String
            Return "Sinsatu"
        End Function

        Public Function Detail() As String
            Return "Detail"
        End Function

        Public Function Unit() As String
            Return "Unit"
        End Function

        Public Function Hinban() As String
            Return "Hinban"
        End Function

        Public Function Kazu() As String
            Return "Kazu"
        End Function

        Public Function Suryo() As String
            Return "Suryo"
        End Function

        Public Function Hasu() As String
            Return "Hasu"
        End Function

        Public Function Teiryoh() As String
            Return "Teiryoh"
        End Function

        Public Function Hoken() As String
            Return "Hoken"
        End Function

        Public Function TankaLabel() As String
            Return "TankaLabel"
        End Function

        Public Function OrKakuti() As String
            Return "OrKakuti"
        End Function

        Public Function Igai() As String
            Return "Igai"
        End Function

        Public Function lvf() As String
            Return "lvf"
        End Function

        Public Function lvg() As String
            Return "lvg"
        End Function

        Public Function lvh() As String
            Return "lvh"
        End Function

        Public Function lwx() As String
            Return "lwx"
        End Function

        Public Function lwu() As String
            Return "lwu"
        End Function

        Public Function lww() As String
            Return "lww"
        End Function

        Public Function ReportTitleCompact() As String
            Return "ReportTitleCompact"
        End Function

        Public Function HeaderCaption1() As String
            Return "HeaderCaption1"
        End Function

        Public Function HeaderCaption2() As String
            Return "HeaderCaption2"
        End Function

        Public Function ReportTitle() As String
            Return "ReportTitle"
        End Function

        ' numeric format pattern for Format()
        Public Function ScoreFormat() As String
            Return "0.00"
        End Function

        Public Function ResultHeading() As String
            Return "ResultHeading"
        End Function

        Public Function FactorNote150() As String
            Return "FactorNote150"
        End Function

        Public Function FactorNote125() As String
            Return "FactorNote125"
        End Function

        Public Function FloorColumn() As String
            Return "FloorColumn"
        End Function

        Public Function DirectionColumn() As String
            Return "DirectionColumn"
        End Function

        Public Function RangeAtLeast10() As String
            Return "RangeAtLeast10"
        End Function

        Public Function LegendJudgeAtLeast10() As String
            Return "LegendJudgeAtLeast10"
        End Function

        Public Function LegendJudgeAtLeast07() As String
            Return "LegendJudgeAtLeast07"
        End Function

        Public Function LegendJudgeBelow07() As String
            Return "LegendJudgeBelow07"
        End Function

        Public Function RangeAtLeast15() As String
            Return "RangeAtLeast15"
        End Function

        Public Function RangeAtLeast10Below15() As String
            Return "RangeAtLeast10Below15"
        End Function

        Public Function PartsHeading() As String
            Return "PartsHeading"
        End Function

        Public Function PartsColumn() As String
            Return "PartsColumn"
        End Function

        Public Function FindingsColumn() As String
            Return "FindingsColumn"
        End Function

        Public Function PartName1() As String
            Return "PartName1"
        End Function

        Public Function PartName2() As String
            Return "PartName2"
        End Function

        Public Function PartName3() As String
            Return "PartName3"
        End Function

        Public Function PartName4() As String
            Return "PartName4"
        End Function

        Public Function PartName5() As String
            Return "PartName5"
        End Function

        Public Function PartName6() As String
            Return "PartName6"
        End Function

        Public Function ErrorWatermark() As String
            Return "ErrorWatermark"
        End Function

        Public Function iru() As String
            Return "iru"
        End Function

        Public Function irv() As String
            Return "irv"
        End Function

        Public Function irw() As String
            Return "irw"
        End Function

        Public Function irx() As String
            Return "irx"
        End Function

        Public Function inr() As String
            Return "inr"
        End Function

        Public Function inu() As String
            Return "inu"
        End Function

        Public Function inv() As String
            Return "inv"
        End Function

        Public Function inw() As String
            Return "inw"
        End Function

        Public Function inx() As String
            Return "inx"
        End Function

        Public Function iny() As String
            Return "iny"
        End Function

        Public Function inz() As String
            Return "inz"
        End Function

        Public Function ioa() As String
            Return "ioa"
        End Function

        Public Function iob() As String
            Return "iob"
        End Function

        Public Function ioc() As String
            Return "ioc"
        End Function

        Public Function iod() As String
            Return "iod"
        End Function

        Public Function ioe() As String
            Return "ioe"
        End Function

        Public Function iof() As String
            Return "iof"
        End Function

        Public Function iog() As String
            Return "iog"
        End Function

        Public Function ioh() As String
            Return "ioh"
        End Function

        Public Function ioi() As String
            Return "ioi"
        End Function

        Public Function ioj() As String
            Return "ioj"
        End Function

        Public Function iok() As String
            Return "iok"
        End Function

        Public Function iol() As String
            Return "iol"
        End Function

        Public Function iom() As String
            Return "iom"
        End Function

        Public Function ion() As String
            Return "ion"
        End Function

        Public Function ioo() As String
            Return "ioo"
        End Function

        Public Function iop() As String
            Return "iop"
        End Function

        Public Function ioq() As String
            Return "ioq"
        End Function

        Public Function ior() As String
            Return "ior"
        End Function

        Public Function ios() As String
            Return "ios"
        End Function

        Public Function iot() As String
            Return "iot"
        End Function

        Public Function iou() As String
            Return "iou"
        End Function

        Public Function iov() As String
            Return "iov"
        End Function

        Public Function iow() As String
            Return "iow"
        End Function

        Public Function ioy() As String
            Return "ioy"
        End Function

        Public Function ipa() As String
            Return "ipa"
        End Function

        Public Function ipb() As String
            Return "ipb"
        End Function

        Public Function ipe() As String
            Return "ipe"
        End Function

        Public Function ipg() As String
            Return "ipg"
        End Function

        Public Function ipi() As String
            Return "ipi"
        End Function

        Public Function ipm() As String
            Return "ipm"
        End Function

        Public Function ipn() As String
            Return "ipn"
        End Function

        Public Function ipp() As String
            Return "ipp"
        End Function

        Public Function ipq() As String
            Return "ipq"
        End Function

        Public Function ipr() As String
            Return "ipr"
        End Function

        Public Function ips() As String
            Return "ips"
        End Function

        Public Function iqa() As String
            Return "iqa"
        End Function

        Public Function iqb() As String
            Return "iqb"
        End Function

        Public Function iqc() As String
            Return "iqc"
        End Function

        Public Function iqh() As String
            Return "iqh"
        End Function

        Public Function iqi() As String
            Return "iqi"
        End Function

        Public Function iqk() As String
            Return "iqk"
        End Function

        Public Function iql() As String
            Return "iql"
        End Function

        Public Function iqm() As String
            Return "iqm"
        End Function

        Public Function iqn() As String
            Return "iqn"
        End Function

        Public Function iqo() As String
            Return "iqo"
        End Function

        Public Function iqp() As String
            Return "iqp"
        End Function

        Public Function iqq() As String
            Return "iqq"
        End Function

        Public Function iqr() As String
            Return "iqr"
        End Function

        Public Function iqs() As String
            Return "iqs"
        End Function

        Public Function iqt() As String
            Return "iqt"
        End Function

        Public Function iqu() As String
            Return "iqu"
        End Function

        Public Function iqv() As String
            Return "iqv"
        End Function

        Public Function iqw() As String
            Return "iqw"
        End Function

        Public Function HeaderLeadText() As String
            Return "HeaderLeadText"
        End Function

        Public Function FormName1() As String
            Return "FormName1"
        End Function

        Public Function FormName2() As String
            Return "FormName2"
        End Function

        Public Function FormName3() As String
            Return "FormName3"
        End Function

        Public Function FormName4() As String
            Return "FormName4"
        End Function

        Public Function FormName5() As String
            Return "FormName5"
        End Function

        Public Function FormName6() As String
            Return "FormName6"
        End Function

        Public Function WideWatermark() As String
            Return "WideWatermark"
        End Function

        Public Function StandardWatermark() As String
            Return "StandardWatermark"
        End Function

        Public Function ims() As String
            Return "ims"
        End Function

        ' PrintPreviewDialog's own ToolStrip, Controls(key)
        Public Function PreviewToolStripName() As String
            Return "toolStrip1"
        End Function

        Public Function XAxisNotFoundPrefix() As String
            Return "XAxisNotFoundPrefix"
        End Function

        Public Function YAxisNotFoundPrefix() As String
            Return "YAxisNotFoundPrefix"
        End Function

        Public Function DiagonalAxisNotFoundPrefix() As String
            Return "DiagonalAxisNotFoundPrefix"
        End Function

        Public Function ShrinkPrintConfirmMessage() As String
            Return "ShrinkPrintConfirmMessage"
        End Function

        Public Function NoPrinterMessage() As String
            Return "NoPrinterMessage"
        End Function

        Public Function PrinterNotFoundMessage() As String
            Return "PrinterNotFoundMessage"
        End Function

        Public Function PaperSourceNotFoundMessage() As String
            Return "PaperSourceNotFoundMessage"
        End Function

        Public Function PaperSizeA4Name() As String
            Return "PaperSizeA4Name"
        End Function

        Public Function DefaultCopiesText() As String
            Return "DefaultCopiesText"
        End Function

        Public Function NoItemsWithPlanA3Message() As String
            Return "NoItemsWithPlanA3Message"
        End Function

        Public Function PrintErrorMessage() As String
            Return "PrintErrorMessage"
        End Function

        Public Function ilq() As String
            Return "ilq"
        End Function

        Public Function ilk() As String
            Return "ilk"
        End Function

        Public Function ill() As String
            Return "ill"
        End Function

        Public Function iku() As String
            Return "iku"
        End Function

        Public Function ikv() As String
            Return "ikv"
        End Function

        Public Function KaisouMojisyu() As String
            Return "KaisouMojisyu"
        End Function

        Public Function KomokuKakko() As String
            Return "KomokuKakko"
        End Function

        Public Function KomokuKakkoTojiru() As String
            Return "KomokuKakkoTojiru"
        End Function

        Public Function Kmk96() As String
            Return "Kmk96"
        End Function

        Public Function Kmk30() As String
            Return "Kmk30"
        End Function

        Public Function Kmk131() As String
            Return "Kmk131"
        End Function

        Public Function Kmk132() As String
            Return "Kmk132"
        End Function

        Public Function Kmk103() As String
            Return "Kmk103"
        End Function

        Public Function Kmk135() As String
            Return "Kmk135"
        End Function

        Public Function Kmk136() As String
            Return "Kmk136"
        End Function

        Public Function Kmk138() As String
            Return "Kmk138"
        End Function

        Public Function Kmk43() As String
            Return "Kmk43"
        End Function

        Public Function Kmk140() As String
            Return "Kmk140"
        End Function

        Public Function Kmk141() As String
            Return "Kmk141"
        End Function

        Public Function Kmk134() As String
            Return "Kmk134"
        End Function

        Public Function Kmk133() As String
            Return "Kmk133"
        End Function

        Public Function Kmk146() As String
            Return "Kmk146"
        End Function

        Public Function Kmk148() As String
            Return "Kmk148"
        End Function

        Public Function Kmk149() As String
            Return "Kmk149"
        End Function

        Public Function Kmk150() As String
            Return "Kmk150"
        End Function

        Public Function Kmk152() As String
            Return "Kmk152"
        End Function

        Public Function Kmk194() As String
            Return "Kmk194"
        End Function

        Public Function Kmk195() As String
            Return "Kmk195"
        End Function

        Public Function Kmk196() As String
            Return "Kmk196"
        End Function

        Public Function Kmk197() As String
            Return "Kmk197"
        End Function

        Public Function Kmk198() As String
            Return "Kmk198"
        End Function

        Public Function Kmk200() As String
            Return "Kmk200"
        End Function

        Public Function Kmk201() As String
            Return "Kmk201"
        End Function

        Public Function Kmk217() As String
            Return "Kmk217"
        End Function

        Public Function Kmk218() As String
            Return "Kmk218"
        End Function

        Public Function Kmk219() As String
            Return "Kmk219"
        End Function

        Public Function Kmk220() As String
            Return "Kmk220"
        End Function

        Public Function Kmk221() As String
            Return "Kmk221"
        End Function

        Public Function Kmk222() As String
            Return "Kmk222"
        End Function

        Public Function Kmk223() As String
            Return "Kmk223"
        End Function

        Public Function Kmk224() As String
            Return "Kmk224"
        End Function

        Public Function Kmk226() As String
            Return "Kmk226"
        End Function

        Public Function Kmk229() As String
            Return "Kmk229"
        End Function

        Public Function Kmk121() As String
            Return "Kmk121"
        End Function

        Public Function Kmk230() As String
            Return "Kmk230"
        End Function

        Public Function Kmk231() As String
            Return "Kmk231"
        End Function

        Public Function kiz() As String
            Return "kiz"
        End Function

        Public Function kja() As String
            Return "kja"
        End Function

        Public Function kjb() As String
            Return "kjb"
        End Function

        Public Function kjc() As String
            Return "kjc"
        End Function

        Public Function kjd() As String
            Return "kjd"
        End Function

        Public Function kje() As String
            Return "kje"
        End Function

        Public Function kjf() As String
            Return "kjf"
        End Function

        Public Function kjg() As String
            Return "kjg"
        End Function

        Public Function kjh() As String
            Return "kjh"
        End Function

        Public Function kji() As String
            Return "kji"
        End Function

        Public Function kjj() As String
            Return "kjj"
        End Function

        Public Function kjk() As String
            Return "kjk"
        End Function

        Public Function kjl() As String
            Return "kjl"
        End Function

        Public Function kjm() As String
            Return "kjm"
        End Function

        Public Function kjn() As String
            Return "kjn"
        End Function

        Public Function kjo() As String
            Return "kjo"
        End Function

        Public Function kjp() As String
            Return "kjp"
        End Function

        Public Function kjq() As String
            Return "kjq"
        End Function

        Public Function kjr() As String
            Return "kjr"
        End Function

        Public Function kjs() As String
            Return "kjs"
        End Function

        Public Function kjt() As String
            Return "kjt"
        End Function

        Public Function kjy() As String
            Return "kjy"
        End Function

        Public Function kka() As String
            Return "kka"
        End Function

        Public Function kkb() As String
            Return "kkb"
        End Function

        Public Function kkd() As String
            Return "kkd"
        End Function

        Public Function kke() As String
            Return "kke"
        End Function

        Public Function kkf() As String
            Return "kkf"
        End Function

        Public Function khp() As String
            Return "khp"
        End Function

        Public Function khq() As String
            Return "khq"
        End Function

        Public Function khr() As String
            Return "khr"
        End Function

        Public Function khs() As String
            Return "khs"
        End Function

        Public Function kht() As String
            Return "kht"
        End Function

        Public Function khu() As String
            Return "khu"
        End Function

        Public Function khv() As String
            Return "khv"
        End Function

        Public Function khw() As String
            Return "khw"
        End Function

        Public Function khx() As String
            Return "khx"
        End Function

        Public Function khy() As String
            Return "khy"
        End Function

        Public Function kia() As String
            Return "kia"
        End Function

        Public Function kib() As String
            Return "kib"
        End Function

        Public Function kic() As String
            Return "kic"
        End Function

        Public Function kid() As String
            Return "kid"
        End Function

        Public Function qio() As String
            Return "qio"
        End Function

        Public Function kie() As String
            Return "kie"
        End Function

        Public Function kif() As String
            Return "kif"
        End Function

        Public Function kig() As String
            Return "kig"
        End Function

        Public Function kih() As String
            Return "kih"
        End Function

        Public Function kii() As String
            Return "kii"
        End Function

        Public Function kij() As String
            Return "kij"
        End Function

        Public Function kik() As String
            Return "kik"
        End Function

        Public Function kil() As String
            Return "kil"
        End Function

        Public Function kim() As String
            Return "kim"
        End Function

        Public Function kin() As String
            Return "kin"
        End Function

        Public Function kio() As String
            Return "kio"
        End Function

        Public Function kip() As String
            Return "kip"
        End Function

        Public Function kiq() As String
            Return "kiq"
        End Function

        Public Function kir() As String
            Return "kir"
        End Function

        Public Function kis() As String
            Return "kis"
        End Function

        Public Function kiu() As String
            Return "kiu"
        End Function

        Public Function kiv() As String
            Return "kiv"
        End Function

        Public Function kiw() As String
            Return "kiw"
        End Function

        Public Function kix() As String
            Return "kix"
        End Function

        Public Function kiy() As String
            Return "kiy"
        End Function

        Public Function kdd() As String
            Return "kdd"
        End Function

        Public Function kde() As String
            Return "kde"
        End Function

        Public Function kdj() As String
            Return "kdj"
        End Function

        Public Function kdk() As String
            Return "kdk"
        End Function

        Public Function kdl() As String
            Return "kdl"
        End Function

        Public Function kdm() As String
            Return "kdm"
        End Function

        Public Function kdn() As String
            Return "kdn"
        End Function

        Public Function kdp() As String
            Return "kdp"
        End Function

        Public Function kdr() As String
            Return "kdr"
        End Function

        Public Function kds() As String
            Return "kds"
        End Function

        Public Function kdt() As String
            Return "kdt"
        End Function

        Public Function kdu() As String
            Return "kdu"
        End Function

        Public Function kdv() As String
            Return "kdv"
        End Function

        Public Function kdw() As String
            Return "kdw"
        End Function

        Public Function kdy() As String
            Return "kdy"
        End Function

        Public Function kdz() As String
            Return "kdz"
        End Function

        Public Function kea() As String
            Return "kea"
        End Function

        Public Function keb() As String
            Return "keb"
        End Function

        Public Function kec() As String
            Return "kec"
        End Function

        Public Function ked() As String
            Return "ked"
        End Function

        Public Function kef() As String
            Return "kef"
        End Function

        Public Function keg() As String
            Return "keg"
        End Function

        Public Function keh() As String
            Return "keh"
        End Function

        Public Function kei() As String
            Return "kei"
        End Function

        Public Function kej() As String
            Return "kej"
        End Function

        Public Function kek() As String
            Return "kek"
        End Function

        Public Function kem() As String
            Return "kem"
        End Function

        Public Function ken() As String
            Return "ken"
        End Function

        Public Function keo() As String
            Return "keo"
        End Function

        Public Function kep() As String
            Return "kep"
        End Function

        Public Function keq() As String
            Return "keq"
        End Function

        Public Function ker() As String
            Return "ker"
        End Function

        Public Function kes() As String
            Return "kes"
        End Function

        Public Function ket() As String
            Return "ket"
        End Function

        Public Function keu() As String
            Return "keu"
        End Function

        Public Function kev() As String
            Return "kev"
        End Function

        Public Function kew() As String
            Return "kew"
        End Function

        Public Function kex() As String
            Return "kex"
        End Function

        Public Function key() As String
            Return "key"
        End Function

        Public Function kez() As String
            Return "kez"
        End Function

        Public Function kfa() As String
            Return "kfa"
        End Function

        Public Function kfb() As String
            Return "kfb"
        End Function

        Public Function kfd() As String
            Return "kfd"
        End Function

        Public Function kfe() As String
            Return "kfe"
        End Function

        Public Function kfg() As String
            Return "kfg"
        End Function

        Public Function kfh() As String
            Return "kfh"
        End Function

        Public Function kfi() As String
            Return "kfi"
        End Function

        Public Function kfj() As String
            Return "kfj"
        End Function

        Public Function kfk() As String
            Return "kfk"
        End Function

        Public Function kfl() As String
            Return "kfl"
        End Function

        Public Function kfm() As String
            Return "kfm"
        End Function

        Public Function jqe() As String
            Return "jqe"
        End Function

        Public Function kfn() As String
            Return "kfn"
        End Function

        Public Function kfo() As String
            Return "kfo"
        End Function

        Public Function kfp() As String
            Return "kfp"
        End Function

        Public Function kfq() As String
            Return "kfq"
        End Function

        Public Function kfs() As String
            Return "kfs"
        End Function

        Public Function kft() As String
            Return "kft"
        End Function

        Public Function kfu() As String
            Return "kfu"
        End Function

        Public Function kfv() As String
            Return "kfv"
        End Function

        Public Function kfw() As String
            Return "kfw"
        End Function

        Public Function kfy() As String
            Return "kfy"
        End Function

        Public Function kfz() As String
            Return "kfz"
        End Function

        Public Function kga() As String
            Return "kga"
        End Function

        Public Function kgc() As String
            Return "kgc"
        End Function

        Public Function kge() As String
            Return "kge"
        End Function

        Public Function kgg() As String
            Return "kgg"
        End Function

        Public Function kgh() As String
            Return "kgh"
        End Function

        Public Function kgi() As String
            Return "kgi"
        End Function

        Public Function kgj() As String
            Return "kgj"
        End Function

        Public Function kgk() As String
            Return "kgk"
        End Function

        Public Function kgl() As String
            Return "kgl"
        End Function

        Public Function kgm() As String
            Return "kgm"
        End Function

        Public Function kgn() As String
            Return "kgn"
        End Function

        Public Function kgo() As String
            Return "kgo"
        End Function

        Public Function kgq() As String
            Return "kgq"
        End Function

        Public Function kgr() As String
            Return "kgr"
        End Function

        Public Function kgs() As String
            Return "kgs"
        End Function

        Public Function kgt() As String
            Return "kgt"
        End Function

        Public Function kgu() As String
            Return "kgu"
        End Function

        Public Function kgv() As String
            Return "kgv"
        End Function

        Public Function kgw() As String
            Return "kgw"
        End Function

        Public Function kgx() As String
            Return "kgx"
        End Function

        Public Function kgy() As String
            Return "kgy"
        End Function

        Public Function qin() As String
            Return "qin"
        End Function

        Public Function kgz() As String
            Return "kgz"
        End Function

        Public Function kha() As String
            Return "kha"
        End Function

        Public Function khb() As String
            Return "khb"
        End Function

        Public Function khc() As String
            Return "khc"
        End Function

        Public Function khd() As String
            Return "khd"
        End Function

        Public Function khe() As String
            Return "khe"
        End Function

        Public Function khf() As String
            Return "khf"
        End Function

        Public Function khg() As String
            Return "khg"
        End Function

        Public Function khh() As String
            Return "khh"
        End Function

        Public Function khi() As String
            Return "khi"
        End Function

        Public Function khj() As String
            Return "khj"
        End Function

        Public Function khk() As String
            Return "khk"
        End Function

        Public Function khl() As String
            Return "khl"
        End Function

        Public Function khm() As String
            Return "khm"
        End Function

        Public Function khn() As String
            Return "khn"
        End Function

        Public Function kho() As String
            Return "kho"
        End Function

        Public Function qim() As String
            Return "qim"
        End Function

        Public Function kbx() As String
            Return "kbx"
        End Function

        Public Function kby() As String
            Return "kby"
        End Function

        Public Function kbz() As String
            Return "kbz"
        End Function

        Public Function kca() As String
            Return "kca"
        End Function

        Public Function kcb() As String
            Return "kcb"
        End Function

        Public Function kcc() As String
            Return "kcc"
        End Function

        Public Function kcd() As String
            Return "kcd"
        End Function

        Public Function kce() As String
            Return "kce"
        End Function

        Public Function kcf() As String
            Return "kcf"
        End Function

        Public Function kcg() As String
            Return "kcg"
        End Function

        Public Function kch() As String
            Return "kch"
        End Function

        Public Function kci() As String
            Return "kci"
        End Function

        Public Function kcj() As String
            Return "kcj"
        End Function

        Public Function kck() As String
            Return "kck"
        End Function

        Public Function kcl() As String
            Return "kcl"
        End Function

        Public Function kcm() As String
            Return "kcm"
        End Function

        Public Function kcn() As String
            Return "kcn"
        End Function

        Public Function kco() As String
            Return "kco"
        End Function

        Public Function kcp() As String
            Return "kcp"
        End Function

        Public Function kcq() As String
            Return "kcq"
        End Function

        Public Function kcr() As String
            Return "kcr"
        End Function

        Public Function kcs() As String
            Return "kcs"
        End Function

        Public Function kct() As String
            Return "kct"
        End Function

        Public Function kcu() As String
            Return "kcu"
        End Function

        Public Function kcv() As String
            Return "kcv"
        End Function

        Public Function kcw() As String
            Return "kcw"
        End Function

        Public Function kcx() As String
            Return "kcx"
        End Function

        Public Function kcy() As String
            Return "kcy"
        End Function

        Public Function kcz() As String
            Return "kcz"
        End Function

        Public Function kda() As String
            Return "kda"
        End Function

        Public Function kdb() As String
            Return "kdb"
        End Function

        Public Function kdc() As String
            Return "kdc"
        End Function

        Public Function ªά() As String
            Return "ªά"
        End Function

        Public Function ªΰ() As String
            Return "ªΰ"
        End Function

        Public Function ªν() As String
            Return "ªν"
        End Function

        Public Function qil() As String
            Return "qil"
        End Function

        ' PrintPreviewDialog's own ToolStrip, Controls(key)
        Public Function ilr() As String
            Return "toolStrip1"
        End Function

        Public Function jzg() As String
            Return "jzg"
        End Function

        Public Function jzh() As String
            Return "jzh"
        End Function

        Public Function jzi() As String
            Return "jzi"
        End Function

        Public Function jzl() As String
            Return "jzl"
        End Function

        Public Function jzm() As String
            Return "jzm"
        End Function

        Public Function jzn() As String
            Return "jzn"
        End Function

        Public Function jzo() As String
            Return "jzo"
        End Function

        Public Function jzq() As String
            Return "jzq"
        End Function

        Public Function jzr() As String
            Return "jzr"
        End Function

        Public Function jzs() As String
            Return "jzs"
        End Function

        Public Function kag() As String
            Return "kag"
        End Function

        Public Function kah() As String
            Return "kah"
        End Function

        Public Function kaw() As String
            Return "kaw"
        End Function

        Public Function kax() As String
            Return "kax"
        End Function

        Public Function kay() As String
            Return "kay"
        End Function

        Public Function kaz() As String
            Return "kaz"
        End Function

        Public Function kbg() As String
            Return "kbg"
        End Function

        Public Function ªª() As String
            Return "ªª"
        End Function

        Public Function kbh() As String
            Return "kbh"
        End Function

        Public Function kbi() As String
            Return "kbi"
        End Function

        Public Function kbj() As String
            Return "kbj"
        End Function

        Public Function kbk() As String
            Return "kbk"
        End Function

        Public Function kbl() As String
            Return "kbl"
        End Function

        Public Function kbm() As String
            Return "kbm"
        End Function

        Public Function kbn() As String
            Return "kbn"
        End Function

        Public Function ªµ() As String
            Return "ªµ"
        End Function

        Public Function kbo() As String
            Return "kbo"
        End Function

        Public Function kbp() As String
            Return "kbp"
        End Function

        Public Function kbq() As String
            Return "kbq"
        End Function

        Public Function kbr() As String
            Return "kbr"
        End Function

        Public Function ªº() As String
            Return "ªº"
        End Function

        Public Function kbs() As String
            Return "kbs"
        End Function

        Public Function kbt() As String
            Return "kbt"
        End Function

        Public Function ªΐ() As String
            Return "ªΐ"
        End Function

        Public Function joy() As String
            Return "joy"
        End Function

        Public Function jtv() As String
            Return "jtv"
        End Function

        Public Function jtw() As String
            Return "jtw"
        End Function

        Public Function jtx() As String
            Return "jtx"
        End Function

        Public Function jty() As String
            Return "jty"
        End Function

        Public Function jtz() As String
            Return "jtz"
        End Function

        Public Function jua() As String
            Return "jua"
        End Function

        Public Function jub() As String
            Return "jub"
        End Function

        Public Function jud() As String
            Return "jud"
        End Function

        Public Function jum() As String
            Return "jum"
        End Function

        Public Function jun() As String
            Return "jun"
        End Function

        Public Function juo() As String
            Return "juo"
        End Function

        Public Function jup() As String
            Return "jup"
        End Function

        Public Function juq() As String
            Return "juq"
        End Function

        Public Function jur() As String
            Return "jur"
        End Function

        Public Function jus() As String
            Return "jus"
        End Function

        Public Function jut() As String
            Return "jut"
        End Function

        Public Function juu() As String
            Return "juu"
        End Function

        Public Function juv() As String
            Return "juv"
        End Function

        Public Function jux() As String
            Return "jux"
        End Function

        Public Function juy() As String
            Return "juy"
        End Function

        Public Function juz() As String
            Return "juz"
        End Function

        Public Function jva() As String
            Return "jva"
        End Function

        Public Function jvb() As String
            Return "jvb"
        End Function

        Public Function jvc() As String
            Return "jvc"
        End Function

        Public Function jvd() As String
            Return "jvd"
        End Function

        Public Function jve() As String
            Return "jve"
        End Function

        Public Function jvf() As String
            Return "jvf"
        End Function

        Public Function jvg() As String
            Return "jvg"
        End Function

        Public Function jvh() As String
            Return "jvh"
        End Function

        Public Function jvi() As String
            Return "jvi"
        End Function

        Public Function jvj() As String
            Return "jvj"
        End Function

        Public Function jvk() As String
            Return "jvk"
        End Function

        Public Function jvl() As String
            Return "jvl"
        End Function

        Public Function jvm() As String
            Return "jvm"
        End Function

        Public Function jvn() As String
            Return "jvn"
        End Function

        Public Function jvo() As String
            Return "jvo"
        End Function

        Public Function jvp() As String
            Return "jvp"
        End Function

        Public Function jvq() As String
            Return "jvq"
        End Function

        Public Function jvw() As String
            Return "jvw"
        End Function

        Public Function jvx() As String
            Return "jvx"
        End Function

        Public Function jvy() As String
            Return "jvy"
        End Function

        Public Function jvz() As String
            Return "jvz"
        End Function

        Public Function jwc() As String
            Return "jwc"
        End Function

        Public Function jwd() As String
            Return "jwd"
        End Function

        Public Function jwe() As String
            Return "jwe"
        End Function

        Public Function jwf() As String
            Return "jwf"
        End Function

        Public Function jwg() As String
            Return "jwg"
        End Function

        Public Function jwh() As String
            Return "jwh"
        End Function

        Public Function jwi() As String
            Return "jwi"
        End Function

        Public Function jwj() As String
            Return "jwj"
        End Function

        Public Function jwl() As String
            Return "jwl"
        End Function

        Public Function jwm() As String
            Return "jwm"
        End Function

        Public Function jwn() As String
            Return "jwn"
        End Function

        Public Function jwo() As String
            Return "jwo"
        End Function

        Public Function jwp() As String
            Return "jwp"
        End Function

        Public Function jwq() As String
            Return "jwq"
        End Function

        Public Function jwr() As String
            Return "jwr"
        End Function

        Public Function jws() As String
            Return "jws"
        End Function

        Public Function jwt() As String
            Return "jwt"
        End Function

        Public Function jwu() As String
            Return "jwu"
        End Function

        Public Function jwv() As String
            Return "jwv"
        End Function

        Public Function jww() As String
            Return "jww"
        End Function

        Public Function jwx() As String
            Return "jwx"
        End Function

        Public Function jwy() As String
            Return "jwy"
        End Function

        Public Function jwz() As String
            Return "jwz"
        End Function

        Public Function jxa() As String
            Return "jxa"
        End Function

        Public Function jxb() As String
            Return "jxb"
        End Function

        Public Function jxc() As String
            Return "jxc"
        End Function

        Public Function jxd() As String
            Return "jxd"
        End Function

        Public Function jxe() As String
            Return "jxe"
        End Function

        Public Function jxf() As String
            Return "jxf"
        End Function

        Public Function jxg() As String
            Return "jxg"
        End Function

        Public Function jxh() As String
            Return "jxh"
        End Function

        Public Function jxi() As String
            Return "jxi"
        End Function

        Public Function jxj() As String
            Return "jxj"
        End Function

        Public Function jxk() As String
            Return "jxk"
        End Function

        Public Function jxl() As String
            Return "jxl"
        End Function

        Public Function jxm() As String
            Return "jxm"
        End Function

        Public Function jxo() As String
            Return "jxo"
        End Function

        Public Function jxp() As String
            Return "jxp"
        End Function

        Public Function jxq() As String
            Return "jxq"
        End Function

        Public Function jxr() As String
            Return "jxr"
        End Function

        Public Function jxs() As String
            Return "jxs"
        End Function

        Public Function jxt() As String
            Return "jxt"
        End Function

        Public Function jxu() As String
            Return "jxu"
        End Function

        Public Function jxv() As String
            Return "jxv"
        End Function

        Public Function jxw() As String
            Return "jxw"
        End Function

        Public Function qij() As String
            Return "qij"
        End Function

        Public Function jxx() As String
            Return "jxx"
        End Function

        Public Function jxy() As String
            Return "jxy"
        End Function

        Public Function jxz() As String
            Return "jxz"
        End Function

        Public Function jya() As String
            Return "jya"
        End Function

        Public Function jyb() As String
            Return "jyb"
        End Function

        Public Function jyc() As String
            Return "jyc"
        End Function

        Public Function jyd() As String
            Return "jyd"
        End Function

        Public Function jye() As String
            Return "jye"
        End Function

        Public Function jyf() As String
            Return "jyf"
        End Function

        Public Function jyg() As String
            Return "jyg"
        End Function

        Public Function jyh() As String
            Return "jyh"
        End Function

        Public Function jyi() As String
            Return "jyi"
        End Function

        Public Function jyj() As String
            Return "jyj"
        End Function

        Public Function jyk() As String
            Return "jyk"
        End Function

        Public Function jyl() As String
            Return "jyl"
        End Function

        Public Function jym() As String
            Return "jym"
        End Function

        Public Function jyn() As String
            Return "jyn"
        End Function

        Public Function jyo() As String
            Return "jyo"
        End Function

        Public Function jyq() As String
            Return "jyq"
        End Function

        Public Function jyr() As String
            Return "jyr"
        End Function

        Public Function jys() As String
            Return "jys"
        End Function

        Public Function jyt() As String
            Return "jyt"
        End Function

        Public Function jyv() As String
            Return "jyv"
        End Function

        Public Function jyw() As String
            Return "jyw"
        End Function

        Public Function jyx() As String
            Return "jyx"
        End Function

        Public Function jyy() As String
            Return "jyy"
        End Function

        Public Function jza() As String
            Return "jza"
        End Function

        Public Function qik() As String
            Return "qik"
        End Function

        Public Function jze() As String
            Return "jze"
        End Function

        Public Function jzf() As String
            Return "jzf"
        End Function

        Public Function jts() As String
            Return "jts"
        End Function

        Public Function jtt() As String
            Return "jtt"
        End Function

        Public Function kpf() As String
            Return "kpf"
        End Function

        Public Function kpg() As String
            Return "kpg"
        End Function

        Public Function kph() As String
            Return "kph"
        End Function

        Public Function kpi() As String
            Return "kpi"
        End Function

        Public Function kpj() As String
            Return "kpj"
        End Function

        Public Function kpk() As String
            Return "kpk"
        End Function

        Public Function kpl() As String
            Return "kpl"
        End Function

        Public Function kpm() As String
            Return "kpm"
        End Function

        Public Function nil() As String
            Return "nil"
        End Function

        Public Function HeaderPrefix() As String
            Return "HeaderPrefix"
        End Function

        Public Function EhimeFontname() As String
            Return "EhimeFontname"
        End Function

        Public Function EhimeFontMin() As String
            Return "EhimeFontMin"
        End Function

        Public Function INSModelKame2() As String
            Return "INSModelKame2"
        End Function

        Public Function INSModelKame22() As String
            Return "INSModelKame22"
        End Function

        Public Function INSModelKame23() As String
            Return "INSModelKame23"
        End Function

        Public Function INSModelKame24() As String
            Return "INSModelKame24"
        End Function

        Public Function INSModelKame25() As String
            Return "INSModelKame25"
        End Function

        Public Function INSModelKame26() As String
            Return "INSModelKame26"
        End Function

        Public Function INSModelKame4() As String
            Return "INSModelKame4"
        End Function

        Public Function INSModelKame3() As String
            Return "INSModelKame3"
        End Function

        Public Function INSMultiMadoMokuroku() As String
            Return "INSMultiMadoMokuroku"
        End Function

        Public Function jsn() As String
            Return "jsn"
        End Function

        Public Function jsp() As String
            Return "jsp"
        End Function

        Public Function jsq() As String
            Return "jsq"
        End Function

        Public Function jsr() As String
            Return "jsr"
        End Function

        Public Function jsu() As String
            Return "jsu"
        End Function

        Public Function jsx() As String
            Return "jsx"
        End Function

        Public Function jsy() As String
            Return "jsy"
        End Function

        Public Function jsz() As String
            Return "jsz"
        End Function

        Public Function jrb() As String
            Return "jrb"
        End Function

        Public Function jrc() As String
            Return "jrc"
        End Function

        Public Function jrd() As String
            Return "jrd"
        End Function

        Public Function jre() As String
            Return "jre"
        End Function

        Public Function jrf() As String
            Return "jrf"
        End Function

        Public Function jrg() As String
            Return "jrg"
        End Function

        Public Function jrh() As String
            Return "jrh"
        End Function

        Public Function jri() As String
            Return "jri"
        End Function

        Public Function jrj() As String
            Return "jrj"
        End Function

        Public Function jrk() As String
            Return "jrk"
        End Function

        Public Function jrl() As String
            Return "jrl"
        End Function

        Public Function jrt() As String
            Return "jrt"
        End Function

        Public Function jru() As String
            Return "jru"
        End Function

        Public Function jrv() As String
            Return "jrv"
        End Function

        Public Function jry() As String
            Return "jry"
        End Function

        Public Function jrz() As String
            Return "jrz"
        End Function

        Public Function jsa() As String
            Return "jsa"
        End Function

        Public Function jsb() As String
            Return "jsb"
        End Function

        Public Function jsg() As String
            Return "jsg"
        End Function

        Public Function jsh() As String
            Return "jsh"
        End Function

        Public Function jsi() As String
            Return "jsi"
        End Function

        Public Function jsj() As String
            Return "jsj"
        End Function

        Public Function jsk() As String
            Return "jsk"
        End Function

        Public Function jsl() As String
            Return "jsl"
        End Function

        Public Function jsm() As String
            Return "jsm"
        End Function

        Public Function jmf() As String
            Return "jmf"
        End Function

        Public Function jmg() As String
            Return "jmg"
        End Function

        Public Function jmh() As String
            Return "jmh"
        End Function

        Public Function jmi() As String
            Return "jmi"
        End Function

        Public Function jmj() As String
            Return "jmj"
        End Function

        Public Function jmk() As String
            Return "jmk"
        End Function

        Public Function jmm() As String
            Return "jmm"
        End Function

        Public Function jmn() As String
            Return "jmn"
        End Function

        Public Function jmo() As String
            Return "jmo"
        End Function

        Public Function jmp() As String
            Return "jmp"
        End Function

        Public Function jmq() As String
            Return "jmq"
        End Function

        Public Function jmr() As String
            Return "jmr"
        End Function

        Public Function jms() As String
            Return "jms"
        End Function

        Public Function jmt() As String
            Return "jmt"
        End Function

        Public Function hym() As String
            Return "hym"
        End Function

        Public Function jmy() As String
            Return "jmy"
        End Function

        Public Function jmz() As String
            Return "jmz"
        End Function

        Public Function jna() As String
            Return "jna"
        End Function

        Public Function jnc() As String
            Return "jnc"
        End Function

        Public Function jnd() As String
            Return "jnd"
        End Function

        Public Function jne() As String
            Return "jne"
        End Function

        Public Function jof() As String
            Return "jof"
        End Function

        Public Function jog() As String
            Return "jog"
        End Function

        Public Function joh() As String
            Return "joh"
        End Function

        Public Function joi() As String
            Return "joi"
        End Function

        Public Function joj() As String
            Return "joj"
        End Function

        Public Function jok() As String
            Return "jok"
        End Function

        Public Function jol() As String
            Return "jol"
        End Function

        Public Function jom() As String
            Return "jom"
        End Function

        Public Function jon() As String
            Return "jon"
        End Function

        Public Function jmc() As String
            Return "jmc"
        End Function

        Public Function jmd() As String
            Return "jmd"
        End Function

        Public Function jme() As String
            Return "jme"
        End Function

        Public Function TitlePrefix() As String
            Return "TitlePrefix"
        End Function

        Public Function TitleSeparator() As String
            Return "TitleSeparator"
        End Function

        Public Function AltTitleFontName() As String
            Return "AltTitleFontName"
        End Function

        Public Function TitleFontName() As String
            Return "TitleFontName"
        End Function

        Public Function WatermarkTextNarrow() As String
            Return "WatermarkTextNarrow"
        End Function

        Public Function PageLabelSuffix() As String
            Return "PageLabelSuffix"
        End Function

        Public Function jlr() As String
            Return "jlr"
        End Function

        Public Function jlx() As String
            Return "jlx"
        End Function

        Public Function jly() As String
            Return "jly"
        End Function

        Public Function jlz() As String
            Return "jlz"
        End Function

        Public Function MsgHeadInsatu3() As String
            Return "MsgHeadInsatu3"
        End Function

        Public Function MsgHeadInsatu1() As String
            Return "MsgHeadInsatu1"
        End Function

        Public Function MsgHeadInsatu4() As String
            Return "MsgHeadInsatu4"
        End Function

        Public Function GetInsatuFont() As String
            Return "GetInsatuFont"
        End Function

        Public Function HeadInsatuFont() As String
            Return "HeadInsatuFont"
        End Function

        Public Function MsgHeadInsatu6() As String
            Return "MsgHeadInsatu6"
        End Function

        Public Function MsgHeadInsatu7() As String
            Return "MsgHeadInsatu7"
        End Function

        Public Function MsgHeadInsatu8() As String
            Return "MsgHeadInsatu8"
        End Function

        Public Function MsgHeadInsatu9() As String
            Return "MsgHeadInsatu9"
        End Function

        Public Function MsgHeadInsatu10() As String
            Return "MsgHeadInsatu10"
        End Function

        Public Function MsgHeadInsatu11() As String
            Return "MsgHeadInsatu11"
        End Function

        Public Function MsgHeadInsatu13() As String
            Return "MsgHeadInsatu13"
        End Function

        Public Function MsgHeadInsatu14() As String
            Return "MsgHeadInsatu14"
        End Function

        Public Function insprint2() As String
            Return "insprint2"
        End Function

        Public Function jig() As String
            Return "jig"
        End Function

        Public Function jik() As String
            Return "jik"
        End Function

        Public Function jil() As String
            Return "jil"
        End Function

        Public Function jim() As String
            Return "jim"
        End Function

        Public Function jin() As String
            Return "jin"
        End Function

        Public Function jio() As String
            Return "jio"
        End Function

        Public Function jir() As String
            Return "jir"
        End Function

        Public Function jit() As String
            Return "jit"
        End Function

        Public Function jjh() As String
            Return "jjh"
        End Function

        Public Function jjj() As String
            Return "jjj"
        End Function

        Public Function jjk() As String
            Return "jjk"
        End Function

        Public Function jjl() As String
            Return "jjl"
        End Function

        Public Function jjm() As String
            Return "jjm"
        End Function

        Public Function jjn() As String
            Return "jjn"
        End Function

        Public Function jjo() As String
            Return "jjo"
        End Function

        Public Function jjr() As String
            Return "jjr"
        End Function

        Public Function jjs() As String
            Return "jjs"
        End Function

        Public Function jju() As String
            Return "jju"
        End Function

        Public Function jjv() As String
            Return "jjv"
        End Function

        Public Function jjz() As String
            Return "jjz"
        End Function

        Public Function jkc() As String
            Return "jkc"
        End Function

        Public Function jke() As String
            Return "jke"
        End Function

        Public Function jkf() As String
            Return "jkf"
        End Function

        Public Function jkk() As String
            Return "jkk"
        End Function

        Public Function jkl() As String
            Return "jkl"
        End Function

        Public Function jkm() As String
            Return "jkm"
        End Function

        Public Function jkn() As String
            Return "jkn"
        End Function

        Public Function jko() As String
            Return "jko"
        End Function

        Public Function SP78() As String
            Return "SP78"
        End Function

        Public Function SP80() As String
            Return "SP80"
        End Function

        Public Function SP79() As String
            Return "SP79"
        End Function

        Public Function SP6() As String
            Return "SP6"
        End Function

        Public Function SP7() As String
            Return "SP7"
        End Function

        Public Function SP83() As String
            Return "SP83"
        End Function

        Public Function SP84() As String
            Return "SP84"
        End Function

        Public Function SP85() As String
            Return "SP85"
        End Function

        Public Function SP86() As String
            Return "SP86"
        End Function

        Public Function SP87() As String
            Return "SP87"
        End Function

        Public Function SP88() As String
            Return "SP88"
        End Function

        Public Function SP89() As String
            Return "SP89"
        End Function

        Public Function SP90() As String
            Return "SP90"
        End Function

        Public Function SP28() As String
            Return "SP28"
        End Function

        Public Function jhv() As String
            Return "jhv"
        End Function

        Public Function jhw() As String
            Return "jhw"
        End Function

        Public Function jhx() As String
            Return "jhx"
        End Function

        Public Function jhy() As String
            Return "jhy"
        End Function

        Public Function jhz() As String
            Return "jhz"
        End Function

        Public Function jia() As String
            Return "jia"
        End Function

        Public Function jib() As String
            Return "jib"
        End Function

        Public Function jic() As String
            Return "jic"
        End Function

        Public Function jid() As String
            Return "jid"
        End Function

        Public Function jgm() As String
            Return "jgm"
        End Function

        Public Function jgn() As String
            Return "jgn"
        End Function

        Public Function jgo() As String
            Return "jgo"
        End Function

        Public Function jgp() As String
            Return "jgp"
        End Function

        Public Function jgq() As String
            Return "jgq"
        End Function

        Public Function jgr() As String
            Return "jgr"
        End Function

        Public Function jgs() As String
            Return "jgs"
        End Function

        Public Function jgt() As String
            Return "jgt"
        End Function

        Public Function igs() As String
            Return "igs"
        End Function

        Public Function ifw() As String
            Return "ifw"
        End Function

        Public Function jgv() As String
            Return "jgv"
        End Function

        Public Function jgx() As String
            Return "jgx"
        End Function

        Public Function jgy() As String
            Return "jgy"
        End Function

        Public Function jgz() As String
            Return "jgz"
        End Function

        Public Function jhe() As String
            Return "jhe"
        End Function

        Public Function jhf() As String
            Return "jhf"
        End Function

        Public Function jhg() As String
            Return "jhg"
        End Function

        Public Function jhh() As String
            Return "jhh"
        End Function

        Public Function jhi() As String
            Return "jhi"
        End Function

        Public Function jhj() As String
            Return "jhj"
        End Function

        Public Function igr() As String
            Return "igr"
        End Function

        Public Function jhk() As String
            Return "jhk"
        End Function

        Public Function jhl() As String
            Return "jhl"
        End Function

        Public Function jhr() As String
            Return "jhr"
        End Function

        Public Function jht() As String
            Return "jht"
        End Function

        Public Function jfb() As String
            Return "jfb"
        End Function

        Public Function jfp() As String
            Return "jfp"
        End Function

        Public Function jfq() As String
            Return "jfq"
        End Function

        Public Function jfr() As String
            Return "jfr"
        End Function

        Public Function jfs() As String
            Return "jfs"
        End Function

        Public Function jfu() As String
            Return "jfu"
        End Function

        Public Function jfv() As String
            Return "jfv"
        End Function

        Public Function jfw() As String
            Return "jfw"
        End Function

        Public Function jfx() As String
            Return "jfx"
        End Function

        Public Function jfy() As String
            Return "jfy"
        End Function

        Public Function iim() As String
            Return "iim"
        End Function

        Public Function jfz() As String
            Return "jfz"
        End Function

        Public Function jga() As String
            Return "jga"
        End Function

        Public Function iis() As String
            Return "iis"
        End Function

        Public Function jgc() As String
            Return "jgc"
        End Function

        Public Function iij() As String
            Return "iij"
        End Function

        Public Function jgd() As String
            Return "jgd"
        End Function

        Public Function jge() As String
            Return "jge"
        End Function

        Public Function jgf() As String
            Return "jgf"
        End Function

        Public Function jgg() As String
            Return "jgg"
        End Function

        Public Function iit() As String
            Return "iit"
        End Function

        Public Function jgi() As String
            Return "jgi"
        End Function

        Public Function jgj() As String
            Return "jgj"
        End Function

        Public Function jgk() As String
            Return "jgk"
        End Function

        Public Function jgl() As String
            Return "jgl"
        End Function

        Public Function koi() As String
            Return "koi"
        End Function

        Public Function koj() As String
            Return "koj"
        End Function

        Public Function kok() As String
            Return "kok"
        End Function

        Public Function kom() As String
            Return "kom"
        End Function

        Public Function kon() As String
            Return "kon"
        End Function

        Public Function kop() As String
            Return "kop"
        End Function

        Public Function koq() As String
            Return "koq"
        End Function

        Public Function kor() As String
            Return "kor"
        End Function

        Public Function kos() As String
            Return "kos"
        End Function

        Public Function kot() As String
            Return "kot"
        End Function

        Public Function kou() As String
            Return "kou"
        End Function

        Public Function kov() As String
            Return "kov"
        End Function

        Public Function kow() As String
            Return "kow"
        End Function

        Public Function koy() As String
            Return "koy"
        End Function

        Public Function koz() As String
            Return "koz"
        End Function

        Public Function kpa() As String
            Return "kpa"
        End Function

        Public Function kpb() As String
            Return "kpb"
        End Function

        Public Function qip() As String
            Return "qip"
        End Function

        Public Function kpc() As String
            Return "kpc"
        End Function

        Public Function kpd() As String
            Return "kpd"
        End Function

        Public Function kpe() As String
            Return "kpe"
        End Function

        Public Function jdd() As String
            Return "jdd"
        End Function

        Public Function jef() As String
            Return "jef"
        End Function

        Public Function jen() As String
            Return "jen"
        End Function

        Public Function jeo() As String
            Return "jeo"
        End Function

        Public Function jer() As String
            Return "jer"
        End Function

        Public Function jey() As String
            Return "jey"
        End Function

        Public Function jcc() As String
            Return "jcc"
        End Function

        Public Function jcd() As String
            Return "jcd"
        End Function

        Public Function jca() As String
            Return "jca"
        End Function

        Public Function hokaku() As String
            Return "hokaku"
        End Function

        Public Function hokaku1() As String
            Return "hokaku1"
        End Function

        Public Function hokaku1k() As String
            Return "hokaku1k"
        End Function

        Public Function ehimehokanyobo三() As String
            Return "ehimehokanyobo三"
        End Function

        Public Function ehimehokanyobo二() As String
            Return "ehimehokanyobo二"
        End Function

        Public Function kstr0e() As String
            Return "kstr0e"
        End Function

        Public Function kstr1e() As String
            Return "kstr1e"
        End Function

        Public Function kstr2e() As String
            Return "kstr2e"
        End Function

        Public Function kstr3e() As String
            Return "kstr3e"
        End Function

        Public Function kstr4e() As String
            Return "kstr4e"
        End Function

        Public Function kstr5e() As String
            Return "kstr5e"
        End Function

        Public Function inden一() As String
            Return "inden一"
        End Function

        Public Function inden二() As String
            Return "inden二"
        End Function

        Public Function hokaku4() As String
            Return "hokaku4"
        End Function

        Public Function jbs() As String
            Return "jbs"
        End Function

        Public Function kjtw_nayose() As String
            Return "kjtw_nayose"
        End Function

        Public Function kjtw_version() As String
            Return "kjtw_version"
        End Function

        Public Function kjtw_version_sep() As String
            Return "kjtw_version_sep"
        End Function

        Public Function kjtw_mincho() As String
            Return "kjtw_mincho"
        End Function

        Public Function kjtw_gothic() As String
            Return "kjtw_gothic"
        End Function

        Public Function kjtr_tokki_ichibu() As String
            Return "kjtr_tokki_ichibu"
        End Function

        Public Function kjtr_tokki_ichibu_kabe() As String
            Return "kjtr_tokki_ichibu_kabe"
        End Function

        Public Function kjtr_tokki_ichibu_kim() As String
            Return "kjtr_tokki_ichibu_kim"
        End Function

        Public Function kjtr_tokki_ichibu_west() As String
            Return "kjtr_tokki_ichibu_west"
        End Function

        Public Function kjtr_tokki_ichibu_yane() As String
            Return "kjtr_tokki_ichibu_yane"
        End Function

        Public Function kjtr_tokki_ichibu_oku() As String
            Return "kjtr_tokki_ichibu_oku"
        End Function

        Public Function kjtw_taisyo_hon_sita() As String
            Return "kjtw_taisyo_hon_sita"
        End Function

        Public Function kjtw_taisyo_hon_tate() As String
            Return "kjtw_taisyo_hon_tate"
        End Function

        Public Function kjqk_pagend() As String
            Return "kjqk_pagend"
        End Function

        Public Function kjtt_syakutan() As String
            Return "kjtt_syakutan"
        End Function

        Public Function kjtt_kaisyakutan() As String
            Return "kjtt_kaisyakutan"
        End Function

        Public Function kjtt_koujitan() As String
            Return "kjtt_koujitan"
        End Function

        Public Function kjtt_kentikutan_syakutan() As String
            Return "kjtt_kentikutan_syakutan"
        End Function

        Public Function kjtt_kentikutan_kaisyakutan() As String
            Return "kjtt_kentikutan_kaisyakutan"
        End Function

        Public Function kjtt_kentikutan_koujitan() As String
            Return "kjtt_kentikutan_koujitan"
        End Function

        Public Function kjtt_kijyun_tuika() As String
            Return "kjtt_kijyun_tuika"
        End Function

        Public Function kjtt_kekakuninjou() As String
            Return "kjtt_kekakuninjou"
        End Function

        Public Function kjtt_kekakuninjou2() As String
            Return "kjtt_kekakuninjou2"
        End Function

        Public Function izq() As String
            Return "izq"
        End Function

        Public Function izr() As String
            Return "izr"
        End Function

        Public Function izs() As String
            Return "izs"
        End Function

        Public Function izt() As String
            Return "izt"
        End Function

        Public Function izu() As String
            Return "izu"
        End Function

        Public Function izv() As String
            Return "izv"
        End Function

        Public Function izw() As String
            Return "izw"
        End Function

        Public Function izx() As String
            Return "izx"
        End Function

        Public Function izy() As String
            Return "izy"
        End Function

        Public Function ize() As String
            Return "ize"
        End Function

        Public Function izf() As String
            Return "izf"
        End Function

        Public Function izg() As String
            Return "izg"
        End Function

        Public Function izh() As String
            Return "izh"
        End Function

        Public Function izi() As String
            Return "izi"
        End Function

        Public Function izj() As String
            Return "izj"
        End Function

        Public Function izk() As String
            Return "izk"
        End Function

        Public Function izl() As String
            Return "izl"
        End Function

        Public Function izm() As String
            Return "izm"
        End Function

        Public Function izn() As String
            Return "izn"
        End Function

        Public Function izo() As String
            Return "izo"
        End Function

        Public Function izp() As String
            Return "izp"
        End Function

        Public Function 県略() As String
            Return "県略"
        End Function

        Public Function 節用1() As String
            Return "節用1"
        End Function

        Public Function 節用7() As String
            Return "節用7"
        End Function

        Public Function フォント明朝体() As String
            Return "フォント明朝体"
        End Function

        Public Function フォント教科書体() As String
            Return "フォント教科書体"
        End Function

        Public Function 節建診1a() As String
            Return "節建診1a"
        End Function

        Public Function 節建診1b() As String
            Return "節建診1b"
        End Function

        Public Function 節建診1c() As String
            Return "節建診1c"
        End Function

        Public Function 節建診1d() As String
            Return "節建診1d"
        End Function

        Public Function 節建診1e() As String
            Return "節建診1e"
        End Function

        Public Function 節建診1f() As String
            Return "節建診1f"
        End Function

        Public Function 節水五角() As String
            Return "節水五角"
        End Function

        Public Function 節水小角() As String
            Return "節水小角"
        End Function

        Public Function 節計_頁() As String
            Return "節計_頁"
        End Function

        Public Function 節診_断住() As String
            Return "節診_断住"
        End Function

        Public Function 節診_断住計() As String
            Return "節診_断住計"
        End Function

        Public Function 節診_断住耐() As String
            Return "節診_断住耐"
        End Function

        Public Function 節診_断住屋() As String
            Return "節診_断住屋"
        End Function

        Public Function 節診_断住渡() As String
            Return "節診_断住渡"
        End Function

        Public Function 節診_断住融() As String
            Return "節診_断住融"
        End Function

        Public Function 節工法() As String
            Return "節工法"
        End Function

        Public Function 節割増() As String
            Return "節割増"
        End Function

        Public Function 節割増2() As String
            Return "節割増2"
        End Function

        Public Function 氏名の取得() As String
            Return "氏名の取得"
        End Function

        Public Function 建築主の住所カナ() As String
            Return "建築主の住所カナ"
        End Function

        Public Function 行政の住所() As String
            Return "行政の住所"
        End Function

        Public Function カナフォント名称取得_P1() As String
            Return "カナフォント名称取得_P1"
        End Function

        Public Function 住所データフォント名称取得_代理人_P1() As String
            Return "住所データフォント名称取得_代理人_P1"
        End Function

        Public Function 検査表_診断名称0() As String
            Return "検査表_診断名称0"
        End Function

        Public Function 検査表_診断名称1() As String
            Return "検査表_診断名称1"
        End Function

        Public Function 検査表_診断名称2() As String
            Return "検査表_診断名称2"
        End Function

        Public Function 検査表_診断名称3() As String
            Return "検査表_診断名称3"
        End Function

        Public Function 検査表_診断名称4() As String
            Return "検査表_診断名称4"
        End Function

        Public Function 検査表_診断名称5() As String
            Return "検査表_診断名称5"
        End Function

        Public Function 検査表_見本システム用1() As String
            Return "検査表_見本システム用1"
        End Function

        Public Function 検査表_見本システム用() As String
            Return "検査表_見本システム用"
        End Function

        Public Function 頁とに() As String
            Return "頁とに"
        End Function

        Public Function iyp() As String
            Return "iyp"
        End Function

        Public Function iyq() As String
            Return "iyq"
        End Function

        Public Function iyr() As String
            Return "iyr"
        End Function

        Public Function iys() As String
            Return "iys"
        End Function

        Public Function iyt() As String
            Return "iyt"
        End Function

        Public Function iyu() As String
            Return "iyu"
        End Function

        Public Function iyw() As String
            Return "iyw"
        End Function

        Public Function iyn() As String
            Return "iyn"
        End Function

        Public Function iyo() As String
            Return "iyo"
        End Function

        Public Function iyl() As String
            Return "iyl"
        End Function

        Public Function iym() As String
            Return "iym"
        End Function

        Public Function ixy() As String
            Return "ixy"
        End Function

        Public Function ixz() As String
            Return "ixz"
        End Function

        Public Function iya() As String
            Return "iya"
        End Function

        Public Function iyb() As String
            Return "iyb"
        End Function

        Public Function iye() As String
            Return "iye"
        End Function

        Public Function ixs() As String
            Return "ixs"
        End Function

        Public Function ixt() As String
            Return "ixt"
        End Function

        Public Function ixu() As String
            Return "ixu"
        End Function

        Public Function ixv() As String
            Return "ixv"
        End Function

        Public Function ixw() As String
            Return "ixw"
        End Function

        Public Function ixx() As String
            Return "ixx"
        End Function

        Public Function ixr() As String
            Return "ixr"
        End Function

        Public Function GetVersionMark() As String
            Return "GetVersionMark"
        End Function

        Public Function GetVersionHead() As String
            Return "GetVersionHead"
        End Function

        Public Function GetVersionSeparator() As String
            Return "GetVersionSeparator"
        End Function

        Public Function GetStyleSuffix0() As String
            Return "GetStyleSuffix0"
        End Function

        Public Function GetStyleSuffix1() As String
            Return "GetStyleSuffix1"
        End Function

        Public Function GetStyleSuffix2() As String
            Return "GetStyleSuffix2"
        End Function

        Public Function GetStyleSuffix3() As String
            Return "GetStyleSuffix3"
        End Function

        Public Function GetStyleSuffix4() As String
            Return "GetStyleSuffix4"
        End Function

        Public Function GetStyleSuffix5() As String
            Return "GetStyleSuffix5"
        End Function

        Public Function GetWatermarkWide() As String
            Return "GetWatermarkWide"
        End Function

        Public Function GetWatermarkNarrow() As String
            Return "GetWatermarkNarrow"
        End Function

        Public Function GetPageSuffix() As String
            Return "GetPageSuffix"
        End Function

        Public Function TitleHead() As String
            Return "TitleHead"
        End Function

        Public Function TitleJoin() As String
            Return "TitleJoin"
        End Function

        Public Function WatermarkWide() As String
            Return "WatermarkWide"
        End Function

        Public Function WatermarkNarrow() As String
            Return "WatermarkNarrow"
        End Function

        Public Function PageTail() As String
            Return "PageTail"
        End Function

        Public Function iwv() As String
            Return "iwv"
        End Function

        Public Function iwy() As String
            Return "iwy"
        End Function

        Public Function iwo() As String
            Return "iwo"
        End Function

        Public Function kme() As String
            Return "kme"
        End Function

        Public Function kmf() As String
            Return "kmf"
        End Function

        Public Function kmg() As String
            Return "kmg"
        End Function

        Public Function kli() As String
            Return "kli"
        End Function

        Public Function klj() As String
            Return "klj"
        End Function

        Public Function klm() As String
            Return "klm"
        End Function

        Public Function kln() As String
            Return "kln"
        End Function

        Public Function klp() As String
            Return "klp"
        End Function

        Public Function klr() As String
            Return "klr"
        End Function

        Public Function klt() As String
            Return "klt"
        End Function

        Public Function klu() As String
            Return "klu"
        End Function

        Public Function kmh() As String
            Return "kmh"
        End Function

        Public Function kmi() As String
            Return "kmi"
        End Function

        Public Function kmm() As String
            Return "kmm"
        End Function

        Public Function kmn() As String
            Return "kmn"
        End Function

        Public Function kmo() As String
            Return "kmo"
        End Function

        Public Function kmp() As String
            Return "kmp"
        End Function

        Public Function kmq() As String
            Return "kmq"
        End Function

        Public Function kmr() As String
            Return "kmr"
        End Function

        Public Function kms() As String
            Return "kms"
        End Function

        Public Function kmt() As String
            Return "kmt"
        End Function

        Public Function kmu() As String
            Return "kmu"
        End Function

        Public Function kmv() As String
            Return "kmv"
        End Function

        Public Function kmx() As String
            Return "kmx"
        End Function

        Public Function kmy() As String
            Return "kmy"
        End Function

        Public Function kmz() As String
            Return "kmz"
        End Function

        Public Function kna() As String
            Return "kna"
        End Function

        Public Function knb() As String
            Return "knb"
        End Function

        Public Function knc() As String
            Return "knc"
        End Function

        Public Function knd() As String
            Return "knd"
        End Function

        Public Function iwm() As String
            Return "iwm"
        End Function

        Public Function isy() As String
            Return "isy"
        End Function

        Public Function itb() As String
            Return "itb"
        End Function

        Public Function ite() As String
            Return "ite"
        End Function

        Public Function itf() As String
            Return "itf"
        End Function

        Public Function itg() As String
            Return "itg"
        End Function

        Public Function ith() As String
            Return "ith"
        End Function

        Public Function iti() As String
            Return "iti"
        End Function

        Public Function hyk() As String
            Return "hyk"
        End Function

        Public Function itj() As String
            Return "itj"
        End Function

        Public Function ids() As String
            Return "ids"
        End Function

        Public Function itl() As String
            Return "itl"
        End Function

        Public Function hxu() As String
            Return "hxu"
        End Function

        Public Function hvq() As String
            Return "hvq"
        End Function

        Public Function hvo() As String
            Return "hvo"
        End Function

        Public Function hvm() As String
            Return "hvm"
        End Function

        Public Function hvk() As String
            Return "hvk"
        End Function

        Public Function hvi() As String
            Return "hvi"
        End Function

        Public Function hvg() As String
            Return "hvg"
        End Function

        Public Function hve() As String
            Return "hve"
        End Function

        Public Function hvc() As String
            Return "hvc"
        End Function

        Public Function hva() As String
            Return "hva"
        End Function

        Public Function hww() As String
            Return "hww"
        End Function

        Public Function hwa() As String
            Return "hwa"
        End Function

        Public Function itm() As String
            Return "itm"
        End Function

        Public Function itn() As String
            Return "itn"
        End Function

        Public Function ito() As String
            Return "ito"
        End Function

        Public Function itp() As String
            Return "itp"
        End Function

        Public Function itq() As String
            Return "itq"
        End Function

        Public Function itr() As String
            Return "itr"
        End Function

        Public Function its() As String
            Return "its"
        End Function

        Public Function itt() As String
            Return "itt"
        End Function

        Public Function itu() As String
            Return "itu"
        End Function

        Public Function itv() As String
            Return "itv"
        End Function

        Public Function itw() As String
            Return "itw"
        End Function

        Public Function itx() As String
            Return "itx"
        End Function

        Public Function ity() As String
            Return "ity"
        End Function

        Public Function itz() As String
            Return "itz"
        End Function

        Public Function iua() As String
            Return "iua"
        End Function

        Public Function iub() As String
            Return "iub"
        End Function

        Public Function iuc() As String
            Return "iuc"
        End Function

        Public Function iud() As String
            Return "iud"
        End Function

        Public Function iue() As String
            Return "iue"
        End Function

        Public Function iuf() As String
            Return "iuf"
        End Function

        Public Function iug() As String
            Return "iug"
        End Function

        Public Function iuh() As String
            Return "iuh"
        End Function

        Public Function iui() As String
            Return "iui"
        End Function

        Public Function iuj() As String
            Return "iuj"
        End Function

        Public Function iul() As String
            Return "iul"
        End Function

        Public Function ium() As String
            Return "ium"
        End Function

        Public Function iun() As String
            Return "iun"
        End Function

        Public Function iuo() As String
            Return "iuo"
        End Function

        Public Function ise() As String
            Return "ise"
        End Function

        Public Function isf() As String
            Return "isf"
        End Function

        Public Function isg() As String
            Return "isg"
        End Function

        Public Function ish() As String
            Return "ish"
        End Function

        Public Function isi() As String
            Return "isi"
        End Function

        Public Function isj() As String
            Return "isj"
        End Function

        Public Function isk() As String
            Return "isk"
        End Function

        Public Function isl() As String
            Return "isl"
        End Function

        Public Function isp() As String
            Return "isp"
        End Function

        Public Function qic() As String
            Return "qic"
        End Function

        Public Function Ιћ() As String
            Return "Ιћ"
        End Function

        Public Function Ιќ() As String
            Return "Ιќ"
        End Function

        Public Function ogr() As String
            Return "ogr"
        End Function

        Public Function Ιў() As String
            Return "Ιў"
        End Function

        Public Function Ιџ() As String
            Return "Ιџ"
        End Function

        Public Function ΙҖ() As String
            Return "ΙҖ"
        End Function

        Public Function msg_doo() As String
            Return "msg_doo"
        End Function

        Public Function msg_du() As String
            Return "msg_du"
        End Function

        Public Function msg_dui() As String
            Return "msg_dui"
        End Function

        Public Function msg_due() As String
            Return "msg_due"
        End Function

        Public Function msg_nng() As String
            Return "msg_nng"
        End Function

        Public Function msg_rmu() As String
            Return "msg_rmu"
        End Function

        Public Function msg_het() As String
            Return "msg_het"
        End Function

        Public Function msg_ilu() As String
            Return "msg_ilu"
        End Function

        Public Function msg_ora() As String
            Return "msg_ora"
        End Function

        Public Function msg_orb() As String
            Return "msg_orb"
        End Function

        Public Function msg_orc() As String
            Return "msg_orc"
        End Function

        Public Function msg_ord() As String
            Return "msg_ord"
        End Function

        Public Function msg_ore() As String
            Return "msg_ore"
        End Function

        Public Function msg_orf() As String
            Return "msg_orf"
        End Function

        Public Function msg_org() As String
            Return "msg_org"
        End Function

        Public Function msg_orh() As String
            Return "msg_orh"
        End Function

        Public Function msg_ori() As String
            Return "msg_ori"
        End Function

        Public Function msg_orj() As String
            Return "msg_orj"
        End Function

        ' Control property read by CallByName
        Public Function 階番号プロパティ名() As String
            Return "Tag"
        End Function

        Public Function 非木造割増１テキスト() As String
            Return "非木造割増１テキスト"
        End Function

        Public Function 偏心寸法() As String
            Return "偏心寸法"
        End Function

        Public Function 横補正係数() As String
            Return "横補正係数"
        End Function

        Public Function 柱脚充足() As String
            Return "柱脚充足"
        End Function

        Public Function 柱脚軸検討() As String
            Return "柱脚軸検討"
        End Function

        Public Function 柱脚必要() As String
            Return "柱脚必要"
        End Function

        Public Function 基礎高さ() As String
            Return "基礎高さ"
        End Function

        Public Function 必要壁量比率() As String
            Return "必要壁量比率"
        End Function

        Public Function 地震力確認() As String
            Return "地震力確認"
        End Function

        Public Function 塔状比() As String
            Return "塔状比"
        End Function

        Public Function 剛性率() As String
            Return "剛性率"
        End Function

        Public Function 筋違検討() As String
            Return "筋違検討"
        End Function

        Public Function 筋違軸力検討() As String
            Return "筋違軸力検討"
        End Function

        Public Function たて() As String
            Return "たて"
        End Function

        Public Function 剛心Ｘ() As String
            Return "剛心Ｘ"
        End Function

        Public Function 偏心距離Ｘ() As String
            Return "偏心距離Ｘ"
        End Function

        Public Function よこ() As String
            Return "よこ"
        End Function

        Public Function 剛心Ｙ() As String
            Return "剛心Ｙ"
        End Function

        Public Function 偏心距離Ｙ() As String
            Return "偏心距離Ｙ"
        End Function

        Public Function oju() As String
            Return "oju"
        End Function

        Public Function ojv() As String
            Return "ojv"
        End Function

        Public Function OverlapConfirmMessage() As String
            Return "OverlapConfirmMessage"
        End Function

        Public Function ConfirmCaption() As String
            Return "ConfirmCaption"
        End Function

        Public Function DuplicateLineMessage() As String
            Return "DuplicateLineMessage"
        End Function

        Public Function ErrorCaption() As String
            Return "ErrorCaption"
        End Function

        Public Function DuplicatePointMessage() As String
            Return "DuplicatePointMessage"
        End Function

        Public Function OverlappingLineMessage() As String
            Return "OverlappingLineMessage"
        End Function

        Public Function ojm() As String
            Return "ojm"
        End Function

        Public Function ojk() As String
            Return "ojk"
        End Function

        Public Function ojl() As String
            Return "ojl"
        End Function

        Public Function ojg() As String
            Return "ojg"
        End Function

        Public Function ojh() As String
            Return "ojh"
        End Function

        Public Function oji() As String
            Return "oji"
        End Function

        Public Function ojj() As String
            Return "ojj"
        End Function

        Public Function kqs() As String
            Return "kqs"
        End Function

        Public Function ojf() As String
            Return "ojf"
        End Function

        Public Function oja() As String
            Return "oja"
        End Function

        Public Function ojb() As String
            Return "ojb"
        End Function

        Public Function ojc() As String
            Return "ojc"
        End Function

        Public Function ojd() As String
            Return "ojd"
        End Function

        Public Function oje() As String
            Return "oje"
        End Function

        Public Function kqp() As String
            Return "kqp"
        End Function

        Public Function oih() As String
            Return "oih"
        End Function

        Public Function oij() As String
            Return "oij"
        End Function

        Public Function oik() As String
            Return "oik"
        End Function

        Public Function oil() As String
            Return "oil"
        End Function

        Public Function oim() As String
            Return "oim"
        End Function

        Public Function oie() As String
            Return "oie"
        End Function

        Public Function oig() As String
            Return "oig"
        End Function

        Public Function ohp() As String
            Return "ohp"
        End Function

        Public Function oho() As String
            Return "oho"
        End Function

        Public Function XAxisLabel() As String
            Return "XAxisLabel"
        End Function

        Public Function YAxisLabel() As String
            Return "YAxisLabel"
        End Function

        Public Function FirstFloorCaption() As String
            Return "FirstFloorCaption"
        End Function

        Public Function SecondFloorCaption() As String
            Return "SecondFloorCaption"
        End Function

        Public Function ThirdFloorCaption() As String
            Return "ThirdFloorCaption"
        End Function

        Public Function FourthLevelCaption() As String
            Return "FourthLevelCaption"
        End Function

        Public Function oge() As String
            Return "oge"
        End Function

        Public Function ofy() As String
            Return "ofy"
        End Function

        Public Function ofz() As String
            Return "ofz"
        End Function

        Public Function oga() As String
            Return "oga"
        End Function

        ' open dialog filter, text|pattern as FileDialog.Filter needs; building files are *.ltc (npw)
        Public Function oft() As String
            Return "oft|*.ltc"
        End Function

        Public Function ofu() As String
            Return "ofu"
        End Function

        Public Function ofv() As String
            Return "ofv"
        End Function

        Public Function ofp() As String
            Return "ofp"
        End Function

        Public Function ofq() As String
            Return "ofq"
        End Function

        Public Function ofr() As String
            Return "ofr"
        End Function

        Public Function ofs() As String
            Return "ofs"
        End Function

        ' the DXF file dialogs' Filter, which needs text|pattern
        Public Function ofn() As String
            Return "ofn|*.dxf"
        End Function

        ' DXF section name
        Public Function odg() As String
            Return "HEADER"
        End Function

        ' DXF header variable
        Public Function odi() As String
            Return "$ACADVER"
        End Function

        ' DXF version of the R12 file written
        Public Function odj() As String
            Return "AC1009"
        End Function

        ' DXF header variable
        Public Function odk() As String
            Return "$INSBASE"
        End Function

        ' DXF group code 30 after $INSBASE
        Public Function lnc() As String
            Return "30"
        End Function

        ' DXF header variable
        Public Function odl() As String
            Return "$EXTMIN"
        End Function

        ' DXF header variable
        Public Function odn() As String
            Return "$EXTMAX"
        End Function

        ' DXF header variable
        Public Function odp() As String
            Return "$LIMMIN"
        End Function

        ' DXF header variable
        Public Function odq() As String
            Return "$LIMMAX"
        End Function

        ' DXF header variable written with group code 40
        Public Function odr() As String
            Return "$TEXTSIZE"
        End Function

        ' DXF $TEXTSIZE value: the sheet text height euw
        Public Function ods() As String
            Return "250"
        End Function

        ' DXF section name
        Public Function odu() As String
            Return "TABLES"
        End Function

        ' DXF table start
        Public Function odv() As String
            Return "TABLE"
        End Function

        Public Function oea() As String
            Return "oea"
        End Function

        Public Function oee() As String
            Return "oee"
        End Function

        ' DXF total pattern length (40) of oeh and oei
        Public Function oef() As String
            Return "3.75"
        End Function

        ' DXF gap length (negative): a valid number, the code gives no figure
        Public Function oei() As String
            Return "-1.25"
        End Function

        Public Function oek() As String
            Return "oek"
        End Function

        ' DXF total pattern length (40) of oem and oen
        Public Function oel() As String
            Return "0.75"
        End Function

        Public Function oep() As String
            Return "oep"
        End Function

        ' DXF dash length: a valid number that makes the pattern of oeo total hwk
        Public Function oeq() As String
            Return "3.0"
        End Function

        Public Function oes() As String
            Return "oes"
        End Function

        ' DXF dash length: a valid number that makes the pattern of oer total hwk
        Public Function oeu() As String
            Return "2.25"
        End Function

        ' DXF table end
        Public Function oev() As String
            Return "ENDTAB"
        End Function

        ' DXF section name
        Public Function oew() As String
            Return "BLOCKS"
        End Function

        ' DXF section name
        Public Function oex() As String
            Return "ENTITIES"
        End Function

        Public Function hrd() As String
            Return "hrd"
        End Function

        ' DXF end of file
        Public Function oez() As String
            Return "EOF"
        End Function

        ' DXF circle radius: the cross beside it reaches 100 from the centre
        Public Function odd() As String
            Return "100"
        End Function

        Public Function hrs() As String
            Return "hrs"
        End Function

        Public Function obk() As String
            Return "obk"
        End Function

        Public Function obl() As String
            Return "obl"
        End Function

        Public Function obm() As String
            Return "obm"
        End Function

        Public Function obn() As String
            Return "obn"
        End Function

        Public Function obo() As String
            Return "obo"
        End Function

        Public Function obi() As String
            Return "obi"
        End Function

        Public Function obj() As String
            Return "obj"
        End Function

        Public Function obg() As String
            Return "obg"
        End Function

        Public Function obh() As String
            Return "obh"
        End Function

        Public Function obf() As String
            Return "obf"
        End Function

        Public Function GeneralJointDataWarning() As String
            Return "GeneralJointDataWarning"
        End Function

        Public Function PrecisionJointDataWarning() As String
            Return "PrecisionJointDataWarning"
        End Function

        Public Function oao() As String
            Return "oao"
        End Function

        Public Function oap() As String
            Return "oap"
        End Function

        Public Function oar() As String
            Return "oar"
        End Function

        Public Function oas() As String
            Return "oas"
        End Function

        Public Function oau() As String
            Return "oau"
        End Function

        Public Function oax() As String
            Return "oax"
        End Function

        Public Function oay() As String
            Return "oay"
        End Function

        Public Function oaz() As String
            Return "oaz"
        End Function

        Public Function oba() As String
            Return "oba"
        End Function

        Public Function oan() As String
            Return "oan"
        End Function

        Public Function oai() As String
            Return "oai"
        End Function

        Public Function oak() As String
            Return "oak"
        End Function

        Public Function oam() As String
            Return "oam"
        End Function

        Public Function oag() As String
            Return "oag"
        End Function

        Public Function ika() As String
            Return "ika"
        End Function

        Public Function nzu() As String
            Return "nzu"
        End Function

        Public Function nzv() As String
            Return "nzv"
        End Function

        Public Function nzw() As String
            Return "nzw"
        End Function

        Public Function nzx() As String
            Return "nzx"
        End Function

        Public Function nzy() As String
            Return "nzy"
        End Function

        Public Function ijh() As String
            Return "ijh"
        End Function

        Public Function nzz() As String
            Return "nzz"
        End Function

        Public Function oaa() As String
            Return "oaa"
        End Function

        Public Function oab() As String
            Return "oab"
        End Function

        Public Function oac() As String
            Return "oac"
        End Function

        Public Function oad() As String
            Return "oad"
        End Function

        Public Function oae() As String
            Return "oae"
        End Function

        Public Function oaf() As String
            Return "oaf"
        End Function

        Public Function nyq() As String
            Return "nyq"
        End Function

        Public Function nyr() As String
            Return "nyr"
        End Function

        Public Function nys() As String
            Return "nys"
        End Function

        Public Function nyt() As String
            Return "nyt"
        End Function

        Public Function nyo() As String
            Return "nyo"
        End Function

        Public Function nyp() As String
            Return "nyp"
        End Function

        Public Function nyl() As String
            Return "nyl"
        End Function

        Public Function nyk() As String
            Return "nyk"
        End Function

        Public Function nyj() As String
            Return "nyj"
        End Function

        Public Function ClearConfirmMessage() As String
            Return "ClearConfirmMessage"
        End Function

        Public Function ClearConfirmCaption() As String
            Return "ClearConfirmCaption"
        End Function

        Public Function nwf() As String
            Return "nwf"
        End Function

        Public Function nwd() As String
            Return "nwd"
        End Function

        Public Function nve() As String
            Return "nve"
        End Function

        Public Function nvg() As String
            Return "nvg"
        End Function

        Public Function nvi() As String
            Return "nvi"
        End Function

        Public Function nvj() As String
            Return "nvj"
        End Function

        Public Function nvk() As String
            Return "nvk"
        End Function

        Public Function nvl() As String
            Return "nvl"
        End Function

        Public Function qjo() As String
            Return "qjo"
        End Function

        Public Function nvm() As String
            Return "nvm"
        End Function

        Public Function nvn() As String
            Return "nvn"
        End Function

        Public Function nvo() As String
            Return "nvo"
        End Function

        Public Function nvp() As String
            Return "nvp"
        End Function

        Public Function nvq() As String
            Return "nvq"
        End Function

        Public Function nvr() As String
            Return "nvr"
        End Function

        Public Function lbs() As String
            Return "lbs"
        End Function

        Public Function nvs() As String
            Return "nvs"
        End Function

        Public Function nvt() As String
            Return "nvt"
        End Function

        Public Function nvu() As String
            Return "nvu"
        End Function

        Public Function nvv() As String
            Return "nvv"
        End Function

        Public Function lbp() As String
            Return "lbp"
        End Function

        Public Function nvw() As String
            Return "nvw"
        End Function

        Public Function nvx() As String
            Return "nvx"
        End Function

        Public Function kwk() As String
            Return "kwk"
        End Function

        Public Function FoundationSpecClass1Text() As String
            Return "FoundationSpecClass1Text"
        End Function

        Public Function FoundationConvertQuestion() As String
            Return "FoundationConvertQuestion"
        End Function

        Public Function WallLengthDoneText() As String
            Return "WallLengthDoneText"
        End Function

        Public Function InformationCaption() As String
            Return "InformationCaption"
        End Function

        Public Function nup() As String
            Return "nup"
        End Function

        Public Function nuq() As String
            Return "nuq"
        End Function

        Public Function nur() As String
            Return "nur"
        End Function

        Public Function nus() As String
            Return "nus"
        End Function

        Public Function nut() As String
            Return "nut"
        End Function

        Public Function MultiMoveDone() As String
            Return "MultiMoveDone"
        End Function

        Public Function NonWoodFirstFloor() As String
            Return "NonWoodFirstFloor"
        End Function

        Public Function CopyDone() As String
            Return "CopyDone"
        End Function

        Public Function WallCopyDone() As String
            Return "WallCopyDone"
        End Function

        Public Function nuf() As String
            Return "nuf"
        End Function

        Public Function lye() As String
            Return "lye"
        End Function

        Public Function nud() As String
            Return "nud"
        End Function

        Public Function nue() As String
            Return "nue"
        End Function

        Public Function osx() As String
            Return "osx"
        End Function

        Public Function osy() As String
            Return "osy"
        End Function

        Public Function obb() As String
            Return "obb"
        End Function

        Public Function obe() As String
            Return "obe"
        End Function

        Public Function nvc() As String
            Return "nvc"
        End Function

        Public Function nvd() As String
            Return "nvd"
        End Function

        Public Function Get_GMSGFORMG0525() As String
            Return "Get_GMSGFORMG0525"
        End Function

        Public Function Get_GTITLE001() As String
            Return "Get_GTITLE001"
        End Function

        Public Function CSF_keep_Tatefuda_kihon_Data_DAT() As String
            Return "CSF_keep_Tatefuda_kihon_Data_DAT"
        End Function

        Public Function MSGFORMG0035() As String
            Return "MSGFORMG0035"
        End Function

        Public Function ERR27() As String
            Return "ERR27"
        End Function

        Public Function ERR25() As String
            Return "ERR25"
        End Function

        Public Function ERR25Suffix() As String
            Return "ERR25Suffix"
        End Function

        Public Function ERR24() As String
            Return "ERR24"
        End Function

        Public Function ERR28() As String
            Return "ERR28"
        End Function

        Public Function MSGFORMG0044() As String
            Return "MSGFORMG0044"
        End Function

        Public Function MSGFORMG0001() As String
            Return "MSGFORMG0001"
        End Function

        Public Function Get_GTITLE012() As String
            Return "Get_GTITLE012"
        End Function

        Public Function IniWork() As String
            Return "IniWork"
        End Function

        ' Control property read by CallByName
        Public Function SenderKeyPropertyName() As String
            Return "Tag"
        End Function

        Public Function UnsavedChangesMessage() As String
            Return "UnsavedChangesMessage"
        End Function

        Public Function UnsavedChangesTitle() As String
            Return "UnsavedChangesTitle"
        End Function

        Public Function MultipleFilesMessage() As String
            Return "MultipleFilesMessage"
        End Function

        ' lock file extension, as npx
        Public Function LockFileExtension() As String
            Return ".zaj"
        End Function

        Public Function OwnLockMessage() As String
            Return "OwnLockMessage"
        End Function

        Public Function OwnLockConfirmMessage() As String
            Return "OwnLockConfirmMessage"
        End Function

        Public Function OtherLockMessagePrefix() As String
            Return "OtherLockMessagePrefix"
        End Function

        Public Function OtherLockMessageSuffix() As String
            Return "OtherLockMessageSuffix"
        End Function

        Public Function UnsupportedFileMessage() As String
            Return "UnsupportedFileMessage"
        End Function

        Public Function DefaultFormTitle() As String
            Return "DefaultFormTitle"
        End Function

        ' sample file name, same as the literal list in maincad.HandleFormLoad
        Public Function SampleFileName4() As String
            Return "田中様b棟"
        End Function

        Public Function SampleFileName5() As String
            Return "SampleFileName5"
        End Function

        Public Function ThreeStoryNCheckMessage() As String
            Return "ThreeStoryNCheckMessage"
        End Function

        Public Function SampleFileNotice() As String
            Return "SampleFileNotice"
        End Function

        Public Function TitleSuffixMode1() As String
            Return "TitleSuffixMode1"
        End Function

        Public Function TitleMode1() As String
            Return "TitleMode1"
        End Function

        Public Function FileTitleSuffixMode1() As String
            Return "FileTitleSuffixMode1"
        End Function

        Public Function TitleSuffixMode2() As String
            Return "TitleSuffixMode2"
        End Function

        Public Function TitleMode2() As String
            Return "TitleMode2"
        End Function

        Public Function FileTitleSuffixMode2() As String
            Return "FileTitleSuffixMode2"
        End Function

        Public Function TitleSuffixMode3() As String
            Return "TitleSuffixMode3"
        End Function

        Public Function TitleMode3() As String
            Return "TitleMode3"
        End Function

        Public Function FileTitleSuffixMode3() As String
            Return "FileTitleSuffixMode3"
        End Function

        Public Function TitleSuffixMode4() As String
            Return "TitleSuffixMode4"
        End Function

        Public Function TitleMode4() As String
            Return "TitleMode4"
        End Function

        Public Function FileTitleSuffixMode4() As String
            Return "FileTitleSuffixMode4"
        End Function

        Public Function TitleSuffixMode5() As String
            Return "TitleSuffixMode5"
        End Function

        Public Function TitleMode5() As String
            Return "TitleMode5"
        End Function

        Public Function FileTitleSuffixMode5() As String
            Return "FileTitleSuffixMode5"
        End Function

        Public Function TitleSuffixDefault() As String
            Return "TitleSuffixDefault"
        End Function

        Public Function nsg() As String
            Return "nsg"
        End Function

        Public Function nsj() As String
            Return "nsj"
        End Function

        Public Function nsf() As String
            Return "nsf"
        End Function

        Public Function nse() As String
            Return "nse"
        End Function

        Public Function nsd() As String
            Return "nsd"
        End Function

        Public Function nsc() As String
            Return "nsc"
        End Function

        Public Function nsa() As String
            Return "nsa"
        End Function

        Public Function nsb() As String
            Return "nsb"
        End Function

        Public Function nrz() As String
            Return "nrz"
        End Function

        Public Function nry() As String
            Return "nry"
        End Function

        Public Function nru() As String
            Return "nru"
        End Function

        Public Function nrs() As String
            Return "nrs"
        End Function

        Public Function nrt() As String
            Return "nrt"
        End Function

        Public Function nre() As String
            Return "nre"
        End Function

        Public Function npu() As String
            Return "npu"
        End Function

        Public Function npz() As String
            Return "npz"
        End Function

        Public Function nqb() As String
            Return "nqb"
        End Function

        Public Function nqe() As String
            Return "nqe"
        End Function

        Public Function nrd() As String
            Return "nrd"
        End Function

        Public Function 警告_木ｽﾀ() As String
            Return "警告_木ｽﾀ"
        End Function

        Public Function 警告() As String
            Return "警告"
        End Function

        Public Function 文字_必壁開口中() As String
            Return "文字_必壁開口中"
        End Function

        Public Function 倍率６３() As String
            Return "倍率６３"
        End Function

        Public Function 倍率７７() As String
            Return "倍率７７"
        End Function

        Public Function 倍率７６() As String
            Return "倍率７６"
        End Function

        Public Function 倍率７９() As String
            Return "倍率７９"
        End Function

        Public Function 倍率７１() As String
            Return "倍率７１"
        End Function

        Public Function 倍率７９_大壁() As String
            Return "倍率７９_大壁"
        End Function

        Public Function 倍率８０() As String
            Return "倍率８０"
        End Function

        Public Function 倍率７６_大壁() As String
            Return "倍率７６_大壁"
        End Function

        Public Function 倍率７８_大壁() As String
            Return "倍率７８_大壁"
        End Function

        Public Function 倍率８１() As String
            Return "倍率８１"
        End Function

        Public Function 補助線延長_案内() As String
            Return "補助線延長_案内"
        End Function

        Public Function 補助線連結_案内() As String
            Return "補助線連結_案内"
        End Function

        ' default beam span written into the box beside 構造横架(1) = 2.895 (maincad.LoadBuildingFile, maincad.GuideLineAndHeightModes)
        Public Function 横架材1_平屋用() As String
            Return "2.895"
        End Function

        Public Function 階高_３階仮設定() As String
            Return "階高_３階仮設定"
        End Function

        Public Function KaidanMsg() As String
            Return "KaidanMsg"
        End Function

        Public Function CaptionKaidanMsg() As String
            Return "CaptionKaidanMsg"
        End Function

        ' the settings file: Load tests for it under this literal name
        Public Function EnvironmentSettingFN() As String
            Return "事前調査表.csv"
        End Function

        Public Function KaidanMsg11() As String
            Return "KaidanMsg11"
        End Function

        Public Function KaidanMsg6() As String
            Return "KaidanMsg6"
        End Function

        Public Function KaidanMsg7() As String
            Return "KaidanMsg7"
        End Function

        Public Function KaidanMsg9() As String
            Return "KaidanMsg9"
        End Function

        Public Function KaidanMsg10() As String
            Return "KaidanMsg10"
        End Function

        Public Function KaidanMsg8() As String
            Return "KaidanMsg8"
        End Function

        Public Function ClearStoryHeightReductionConfirm() As String
            Return "ClearStoryHeightReductionConfirm"
        End Function

        Public Function NoStoryHeightReductionCleared() As String
            Return "NoStoryHeightReductionCleared"
        End Function

        Public Function StoryHeightReductionClearedSuffix() As String
            Return "StoryHeightReductionClearedSuffix"
        End Function

        Public Function ºП() As String
            Return "ºП"
        End Function

        Public Function ºР() As String
            Return "ºР"
        End Function

        Public Function ºС() As String
            Return "ºС"
        End Function

        Public Function ºТ() As String
            Return "ºТ"
        End Function

        Public Function ºУ() As String
            Return "ºУ"
        End Function

        Public Function ºФ() As String
            Return "ºФ"
        End Function

        Public Function ºЧ() As String
            Return "ºЧ"
        End Function

        Public Function ºЦ() As String
            Return "ºЦ"
        End Function

        Public Function qjl() As String
            Return "qjl"
        End Function

        Public Function ºШ() As String
            Return "ºШ"
        End Function

        Public Function ºЩ() As String
            Return "ºЩ"
        End Function

        Public Function ºЫ() As String
            Return "ºЫ"
        End Function

        Public Function ºЬ() As String
            Return "ºЬ"
        End Function

        Public Function ºЭ() As String
            Return "ºЭ"
        End Function

        Public Function ºη() As String
            Return "ºη"
        End Function

        Public Function ºЮ() As String
            Return "ºЮ"
        End Function

        Public Function ºЯ() As String
            Return "ºЯ"
        End Function

        Public Function ºИ() As String
            Return "ºИ"
        End Function

        Public Function ºЙ() As String
            Return "ºЙ"
        End Function

        Public Function ºК() As String
            Return "ºК"
        End Function

        Public Function ºЛ() As String
            Return "ºЛ"
        End Function

        Public Function ºМ() As String
            Return "ºМ"
        End Function

        Public Function ºН() As String
            Return "ºН"
        End Function

        Public Function ºО() As String
            Return "ºО"
        End Function

        Public Function ºІ() As String
            Return "ºІ"
        End Function

        Public Function ºЏ() As String
            Return "ºЏ"
        End Function

        Public Function AtticAreaCheckNotice() As String
            Return "AtticAreaCheckNotice"
        End Function

        Public Function AtticAreaNoneNotice() As String
            Return "AtticAreaNoneNotice"
        End Function

        Public Function NoOuterWallSecondFloor() As String
            Return "NoOuterWallSecondFloor"
        End Function

        Public Function NoInnerWallThirdFloor() As String
            Return "NoInnerWallThirdFloor"
        End Function

        Public Function 床面積重設します() As String
            Return "床面積重設します"
        End Function

        Public Function 床面積再計算しますOK_キャンセルNo() As String
            Return "床面積再計算しますOK_キャンセルNo"
        End Function

        Public Function 二階床面積重設します() As String
            Return "二階床面積重設します"
        End Function

        Public Function 二階床面積再計算しますOK_キャンセルNo() As String
            Return "二階床面積再計算しますOK_キャンセルNo"
        End Function

        Public Function 屋根重設します() As String
            Return "屋根重設します"
        End Function

        Public Function 屋根再計算OK_キャンセルNo() As String
            Return "屋根再計算OK_キャンセルNo"
        End Function

        Public Function 床面積計算します() As String
            Return "床面積計算します"
        End Function

        Public Function ºγ() As String
            Return "ºγ"
        End Function

        Public Function ºε() As String
            Return "ºε"
        End Function

        Public Function ºζ() As String
            Return "ºζ"
        End Function

        Public Function ºΰ() As String
            Return "ºΰ"
        End Function

        Public Function ºα() As String
            Return "ºα"
        End Function

        Public Function ºή() As String
            Return "ºή"
        End Function

        Public Function ºί() As String
            Return "ºί"
        End Function

        Public Function Msg007() As String
            Return "Msg007"
        End Function

        Public Function Msg008() As String
            Return "Msg008"
        End Function

        Public Function ConfirmRoofFinish1() As String
            Return "ConfirmRoofFinish1"
        End Function

        Public Function ConfirmRoofFinish2() As String
            Return "ConfirmRoofFinish2"
        End Function

        Public Function ConfirmRoofFinish3() As String
            Return "ConfirmRoofFinish3"
        End Function

        Public Function ConfirmRoofFinish4() As String
            Return "ConfirmRoofFinish4"
        End Function

        Public Function ConfirmAtticLoad() As String
            Return "ConfirmAtticLoad"
        End Function

        Public Function ConfirmWallFinish1() As String
            Return "ConfirmWallFinish1"
        End Function

        Public Function ConfirmWallFinish2() As String
            Return "ConfirmWallFinish2"
        End Function

        Public Function ConfirmWallFinish3() As String
            Return "ConfirmWallFinish3"
        End Function

        Public Function Zyuuryousetti_Guide_Msg() As String
            Return "Zyuuryousetti_Guide_Msg"
        End Function

        Public Function TITLE_MSG() As String
            Return "TITLE_MSG"
        End Function

        Public Function ShearCoefficientRequiredMessage() As String
            Return "ShearCoefficientRequiredMessage"
        End Function

        Public Function AdjustmentFactorRequiredMessage() As String
            Return "AdjustmentFactorRequiredMessage"
        End Function

        Public Function ZoneFactorRequiredMessage() As String
            Return "ZoneFactorRequiredMessage"
        End Function

        Public Function BuildingHeightRequiredMessage() As String
            Return "BuildingHeightRequiredMessage"
        End Function

        Public Function HeightPairRequiredMessage() As String
            Return "HeightPairRequiredMessage"
        End Function

        Public Function HeightInputNoticeMessage() As String
            Return "HeightInputNoticeMessage"
        End Function

        Public Function AverageHeightConfirmMessage() As String
            Return "AverageHeightConfirmMessage"
        End Function

        Public Function MixedHeightRequiredMessage() As String
            Return "MixedHeightRequiredMessage"
        End Function

        Public Function MixedHeightRangeMessage() As String
            Return "MixedHeightRangeMessage"
        End Function

        Public Function LowerStoryWeightLabel2() As String
            Return "LowerStoryWeightLabel2"
        End Function

        Public Function LowerStoryWeightLabel3() As String
            Return "LowerStoryWeightLabel3"
        End Function

        Public Function RoofWeightRatioLabel() As String
            Return "RoofWeightRatioLabel"
        End Function

        Public Function DrawingFontName() As String
            Return "DrawingFontName"
        End Function

        Public Function 床面積全ラインをデータから削除しますか() As String
            Return "床面積全ラインをデータから削除しますか"
        End Function

        Public Function 床面積ラインデータが見つかりませんでした() As String
            Return "床面積ラインデータが見つかりませんでした"
        End Function

        Public Function バルコニー面積全ラインをデータから削除しますか() As String
            Return "バルコニー面積全ラインをデータから削除しますか"
        End Function

        Public Function バルコニー面積ラインデータが見つかりませんでした() As String
            Return "バルコニー面積ラインデータが見つかりませんでした"
        End Function

        Public Function 小屋裏物置面積全ラインをデータから削除しますか() As String
            Return "小屋裏物置面積全ラインをデータから削除しますか"
        End Function

        Public Function 小屋裏物置面積ラインデータが見つかりませんでした() As String
            Return "小屋裏物置面積ラインデータが見つかりませんでした"
        End Function

        Public Function 屋根面積全ラインをデータから削除しますか() As String
            Return "屋根面積全ラインをデータから削除しますか"
        End Function

        Public Function 屋根面積ラインデータが見つかりませんでした() As String
            Return "屋根面積ラインデータが見つかりませんでした"
        End Function

        Public Function 外壁線全ラインをデータから削除しますか() As String
            Return "外壁線全ラインをデータから削除しますか"
        End Function

        Public Function 外形線ラインデータが見つかりませんでした() As String
            Return "外形線ラインデータが見つかりませんでした"
        End Function

        Public Function 内壁線全ラインをデータから削除しますか() As String
            Return "内壁線全ラインをデータから削除しますか"
        End Function

        Public Function 内壁線ラインデータが見つかりませんでした() As String
            Return "内壁線ラインデータが見つかりませんでした"
        End Function

        Public Function 全壁長ラインをデータから削除しますか() As String
            Return "全壁長ラインをデータから削除しますか"
        End Function

        Public Function 外壁線内壁線ラインデータが見つかりませんでした() As String
            Return "外壁線内壁線ラインデータが見つかりませんでした"
        End Function

        Public Function nor() As String
            Return "nor"
        End Function

        Public Function nol() As String
            Return "nol"
        End Function

        Public Function nom() As String
            Return "nom"
        End Function

        Public Function non() As String
            Return "non"
        End Function

        Public Function ºª() As String
            Return "ºª"
        End Function

        Public Function nny() As String
            Return "nny"
        End Function

        Public Function nnz() As String
            Return "nnz"
        End Function

        Public Function noa() As String
            Return "noa"
        End Function

        Public Function nob() As String
            Return "nob"
        End Function

        Public Function nnv() As String
            Return "nnv"
        End Function

        Public Function nnw() As String
            Return "nnw"
        End Function

        Public Function nnx() As String
            Return "nnx"
        End Function

        Public Function nnn() As String
            Return "nnn"
        End Function

        Public Function nnp() As String
            Return "nnp"
        End Function

        Public Function nnq() As String
            Return "nnq"
        End Function

        Public Function ork() As String
            Return "ork"
        End Function

        ' default main window width (Val), as Load sets it
        Public Function oqs() As String
            Return "860"
        End Function

        ' default main window height (Val), as Load sets it
        Public Function oqt() As String
            Return "700"
        End Function

        ' default one-bay grid size (Val), the value the code itself falls back to (1820)
        Public Function oqu() As String
            Return "1820"
        End Function

        Public Function hqx() As String
            Return "hqx"
        End Function

        Public Function oqx() As String
            Return "oqx"
        End Function

        Public Function oqy() As String
            Return "oqy"
        End Function

        Public Function oqz() As String
            Return "oqz"
        End Function

        Public Function ora() As String
            Return "ora"
        End Function

        Public Function orb() As String
            Return "orb"
        End Function

        Public Function orc() As String
            Return "orc"
        End Function

        Public Function ord() As String
            Return "ord"
        End Function

        Public Function ore() As String
            Return "ore"
        End Function

        Public Function orf() As String
            Return "orf"
        End Function

        Public Function org() As String
            Return "org"
        End Function

        Public Function orh() As String
            Return "orh"
        End Function

        Public Function ori() As String
            Return "ori"
        End Function

        Public Function orj() As String
            Return "orj"
        End Function

        Public Function oox() As String
            Return "oox"
        End Function

        Public Function ooy() As String
            Return "ooy"
        End Function

        Public Function ooz() As String
            Return "ooz"
        End Function

        Public Function opc() As String
            Return "opc"
        End Function

        Public Function opd() As String
            Return "opd"
        End Function

        Public Function oow() As String
            Return "oow"
        End Function

        Public Function oov() As String
            Return "oov"
        End Function

        Public Function oou() As String
            Return "oou"
        End Function

        Public Function oot() As String
            Return "oot"
        End Function

        Public Function oos() As String
            Return "oos"
        End Function

        Public Function oor() As String
            Return "oor"
        End Function

        Public Function ooq() As String
            Return "ooq"
        End Function

        Public Function oon() As String
            Return "oon"
        End Function

        Public Function ooo() As String
            Return "ooo"
        End Function

        Public Function oop() As String
            Return "oop"
        End Function

        Public Function onf() As String
            Return "onf"
        End Function

        Public Function onh() As String
            Return "onh"
        End Function

        Public Function oni() As String
            Return "oni"
        End Function

        Public Function onj() As String
            Return "onj"
        End Function

        Public Function onk() As String
            Return "onk"
        End Function

        Public Function onl() As String
            Return "onl"
        End Function

        Public Function onc() As String
            Return "onc"
        End Function

        Public Function ond() As String
            Return "ond"
        End Function

        Public Function onb() As String
            Return "onb"
        End Function

        Public Function FontFamilyName() As String
            Return "FontFamilyName"
        End Function

        ' numeric format pattern for Format()
        Public Function RoomNumberFormat() As String
            Return "0"
        End Function

        Public Function RoomNumberPrefix() As String
            Return "RoomNumberPrefix"
        End Function

        Public Function FaceSpanBeamConfirm() As String
            Return "FaceSpanBeamConfirm"
        End Function

        Public Function MultiLayerFaceSpanBeamConfirm() As String
            Return "MultiLayerFaceSpanBeamConfirm"
        End Function

        Public Function 心壁データを表示我中() As String
            Return "心壁データを表示我中"
        End Function

        Public Function 基礎伏図データを表示我中() As String
            Return "基礎伏図データを表示我中"
        End Function

        Public Function 壁立面データを表示我中() As String
            Return "壁立面データを表示我中"
        End Function

        Public Function qjw() As String
            Return "qjw"
        End Function

        Public Function pbz() As String
            Return "pbz"
        End Function

        Public Function pce() As String
            Return "pce"
        End Function

        Public Function pcf() As String
            Return "pcf"
        End Function

        Public Function pcg() As String
            Return "pcg"
        End Function

        Public Function pch() As String
            Return "pch"
        End Function

        Public Function pci() As String
            Return "pci"
        End Function

        Public Function pcj() As String
            Return "pcj"
        End Function

        Public Function pct() As String
            Return "pct"
        End Function

        Public Function pcu() As String
            Return "pcu"
        End Function

        Public Function omt() As String
            Return "omt"
        End Function

        Public Function omu() As String
            Return "omu"
        End Function

        Public Function omv() As String
            Return "omv"
        End Function

        Public Function oms() As String
            Return "oms"
        End Function

        Public Function ExpiryMessage() As String
            Return "ExpiryMessage"
        End Function

        Public Function ExpiryTitle() As String
            Return "ExpiryTitle"
        End Function

        Public Function ozn() As String
            Return "ozn"
        End Function

        Public Function ozo() As String
            Return "ozo"
        End Function

        Public Function ozp() As String
            Return "ozp"
        End Function

        Public Function ozr() As String
            Return "ozr"
        End Function

        Public Function ozs() As String
            Return "ozs"
        End Function

        Public Function ozt() As String
            Return "ozt"
        End Function

        Public Function ozu() As String
            Return "ozu"
        End Function

        Public Function ozv() As String
            Return "ozv"
        End Function

        Public Function ozw() As String
            Return "ozw"
        End Function

        Public Function ozx() As String
            Return "ozx"
        End Function

        Public Function ozy() As String
            Return "ozy"
        End Function

        Public Function ozz() As String
            Return "ozz"
        End Function

        Public Function paa() As String
            Return "paa"
        End Function

        Public Function pab() As String
            Return "pab"
        End Function

        Public Function pac() As String
            Return "pac"
        End Function

        Public Function pad() As String
            Return "pad"
        End Function

        Public Function ihw() As String
            Return "ihw"
        End Function

        Public Function pae() As String
            Return "pae"
        End Function

        Public Function paf() As String
            Return "paf"
        End Function

        Public Function pag() As String
            Return "pag"
        End Function

        Public Function pah() As String
            Return "pah"
        End Function

        Public Function pai() As String
            Return "pai"
        End Function

        Public Function paj() As String
            Return "paj"
        End Function

        Public Function pak() As String
            Return "pak"
        End Function

        Public Function pal() As String
            Return "pal"
        End Function

        Public Function pam() As String
            Return "pam"
        End Function

        Public Function pan() As String
            Return "pan"
        End Function

        Public Function pao() As String
            Return "pao"
        End Function

        Public Function pap() As String
            Return "pap"
        End Function

        Public Function paq() As String
            Return "paq"
        End Function

        Public Function par() As String
            Return "par"
        End Function

        Public Function pas() As String
            Return "pas"
        End Function

        Public Function pat() As String
            Return "pat"
        End Function

        Public Function qjv() As String
            Return "qjv"
        End Function

        Public Function pau() As String
            Return "pau"
        End Function

        Public Function pav() As String
            Return "pav"
        End Function

        Public Function paw() As String
            Return "paw"
        End Function

        Public Function ShortWallDeletedMessage() As String
            Return "ShortWallDeletedMessage"
        End Function

        Public Function omn() As String
            Return "omn"
        End Function

        Public Function omo() As String
            Return "omo"
        End Function

        Public Function omp() As String
            Return "omp"
        End Function

        Public Function olf() As String
            Return "olf"
        End Function

        Public Function olg() As String
            Return "olg"
        End Function

        Public Function olh() As String
            Return "olh"
        End Function

        Public Function oli() As String
            Return "oli"
        End Function

        Public Function olj() As String
            Return "olj"
        End Function

        Public Function olk() As String
            Return "olk"
        End Function

        Public Function oll() As String
            Return "oll"
        End Function

        Public Function olm() As String
            Return "olm"
        End Function

        Public Function olo() As String
            Return "olo"
        End Function

        Public Function olp() As String
            Return "olp"
        End Function

        Public Function olq() As String
            Return "olq"
        End Function

        Public Function olr() As String
            Return "olr"
        End Function

        Public Function qjs() As String
            Return "qjs"
        End Function

        Public Function ols() As String
            Return "ols"
        End Function

        Public Function olt() As String
            Return "olt"
        End Function

        Public Function olu() As String
            Return "olu"
        End Function

        Public Function olv() As String
            Return "olv"
        End Function

        Public Function olw() As String
            Return "olw"
        End Function

        Public Function olx() As String
            Return "olx"
        End Function

        Public Function oly() As String
            Return "oly"
        End Function

        Public Function olz() As String
            Return "olz"
        End Function

        Public Function oma() As String
            Return "oma"
        End Function

        Public Function omb() As String
            Return "omb"
        End Function

        Public Function omc() As String
            Return "omc"
        End Function

        Public Function omd() As String
            Return "omd"
        End Function

        Public Function ome() As String
            Return "ome"
        End Function

        Public Function omf() As String
            Return "omf"
        End Function

        Public Function omg() As String
            Return "omg"
        End Function

        Public Function lvt() As String
            Return "lvt"
        End Function

        Public Function lvu() As String
            Return "lvu"
        End Function

        Public Function lvv() As String
            Return "lvv"
        End Function

        Public Function lvw() As String
            Return "lvw"
        End Function

        Public Function lvx() As String
            Return "lvx"
        End Function

        Public Function omh() As String
            Return "omh"
        End Function

        Public Function omi() As String
            Return "omi"
        End Function

        Public Function omj() As String
            Return "omj"
        End Function

        Public Function lvz() As String
            Return "lvz"
        End Function

        Public Function omk() As String
            Return "omk"
        End Function

        Public Function oml() As String
            Return "oml"
        End Function

        Public Function omm() As String
            Return "omm"
        End Function

        Public Function otf() As String
            Return "otf"
        End Function

        Public Function otg() As String
            Return "otg"
        End Function

        Public Function ovs() As String
            Return "ovs"
        End Function

        Public Function ovt() As String
            Return "ovt"
        End Function

        Public Function ovu() As String
            Return "ovu"
        End Function

        Public Function ovv() As String
            Return "ovv"
        End Function

        Public Function ovw() As String
            Return "ovw"
        End Function

        Public Function ovx() As String
            Return "ovx"
        End Function

        Public Function ovy() As String
            Return "ovy"
        End Function

        Public Function ovz() As String
            Return "ovz"
        End Function

        Public Function owa() As String
            Return "owa"
        End Function

        Public Function owb() As String
            Return "owb"
        End Function

        Public Function owd() As String
            Return "owd"
        End Function

        Public Function kzg() As String
            Return "kzg"
        End Function

        Public Function kzh() As String
            Return "kzh"
        End Function

        Public Function owe() As String
            Return "owe"
        End Function

        Public Function owf() As String
            Return "owf"
        End Function

        Public Function owg() As String
            Return "owg"
        End Function

        Public Function owh() As String
            Return "owh"
        End Function

        Public Function kzj() As String
            Return "kzj"
        End Function

        Public Function kzk() As String
            Return "kzk"
        End Function

        Public Function kzl() As String
            Return "kzl"
        End Function

        Public Function kzm() As String
            Return "kzm"
        End Function

        Public Function otu() As String
            Return "otu"
        End Function

        Public Function oth() As String
            Return "oth"
        End Function

        Public Function lwf() As String
            Return "lwf"
        End Function

        Public Function owi() As String
            Return "owi"
        End Function

        Public Function owj() As String
            Return "owj"
        End Function

        Public Function owk() As String
            Return "owk"
        End Function

        Public Function owl() As String
            Return "owl"
        End Function

        Public Function owm() As String
            Return "owm"
        End Function

        Public Function own() As String
            Return "own"
        End Function

        Public Function owo() As String
            Return "owo"
        End Function

        Public Function owp() As String
            Return "owp"
        End Function

        Public Function owq() As String
            Return "owq"
        End Function

        Public Function owr() As String
            Return "owr"
        End Function

        Public Function ows() As String
            Return "ows"
        End Function

        Public Function owt() As String
            Return "owt"
        End Function

        Public Function owu() As String
            Return "owu"
        End Function

        Public Function owv() As String
            Return "owv"
        End Function

        Public Function oww() As String
            Return "oww"
        End Function

        Public Function lwl() As String
            Return "lwl"
        End Function

        Public Function owx() As String
            Return "owx"
        End Function

        Public Function owy() As String
            Return "owy"
        End Function

        Public Function oxa() As String
            Return "oxa"
        End Function

        Public Function ixp() As String
            Return "ixp"
        End Function

        Public Function oxd() As String
            Return "oxd"
        End Function

        Public Function oxe() As String
            Return "oxe"
        End Function

        Public Function oxf() As String
            Return "oxf"
        End Function

        Public Function oxg() As String
            Return "oxg"
        End Function

        Public Function oxh() As String
            Return "oxh"
        End Function

        Public Function oxi() As String
            Return "oxi"
        End Function

        Public Function oxj() As String
            Return "oxj"
        End Function

        Public Function oxk() As String
            Return "oxk"
        End Function

        Public Function oxl() As String
            Return "oxl"
        End Function

        Public Function oxm() As String
            Return "oxm"
        End Function

        Public Function oxo() As String
            Return "oxo"
        End Function

        Public Function oxp() As String
            Return "oxp"
        End Function

        Public Function oxq() As String
            Return "oxq"
        End Function

        Public Function oxs() As String
            Return "oxs"
        End Function

        Public Function oxt() As String
            Return "oxt"
        End Function

        Public Function oxu() As String
            Return "oxu"
        End Function

        Public Function oxv() As String
            Return "oxv"
        End Function

        Public Function oxw() As String
            Return "oxw"
        End Function

        Public Function oxx() As String
            Return "oxx"
        End Function

        Public Function oxy() As String
            Return "oxy"
        End Function

        Public Function oxz() As String
            Return "oxz"
        End Function

        Public Function oya() As String
            Return "oya"
        End Function

        Public Function oyb() As String
            Return "oyb"
        End Function

        Public Function oyc() As String
            Return "oyc"
        End Function

        Public Function oyd() As String
            Return "oyd"
        End Function

        Public Function oye() As String
            Return "oye"
        End Function

        Public Function oyf() As String
            Return "oyf"
        End Function

        Public Function oyg() As String
            Return "oyg"
        End Function

        Public Function oyh() As String
            Return "oyh"
        End Function

        Public Function oyi() As String
            Return "oyi"
        End Function

        Public Function oyj() As String
            Return "oyj"
        End Function

        Public Function oyk() As String
            Return "oyk"
        End Function

        Public Function oyl() As String
            Return "oyl"
        End Function

        Public Function oym() As String
            Return "oym"
        End Function

        Public Function oyn() As String
            Return "oyn"
        End Function

        Public Function oyo() As String
            Return "oyo"
        End Function

        Public Function oyp() As String
            Return "oyp"
        End Function

        Public Function oyq() As String
            Return "oyq"
        End Function

        Public Function oyr() As String
            Return "oyr"
        End Function

        Public Function oys() As String
            Return "oys"
        End Function

        Public Function oyt() As String
            Return "oyt"
        End Function

        Public Function oyu() As String
            Return "oyu"
        End Function

        Public Function ouf() As String
            Return "ouf"
        End Function

        Public Function oyv() As String
            Return "oyv"
        End Function

        Public Function oyw() As String
            Return "oyw"
        End Function

        Public Function oyy() As String
            Return "oyy"
        End Function

        Public Function oyz() As String
            Return "oyz"
        End Function

        Public Function oza() As String
            Return "oza"
        End Function

        Public Function ozb() As String
            Return "ozb"
        End Function

        Public Function ouk() As String
            Return "ouk"
        End Function

        Public Function ozc() As String
            Return "ozc"
        End Function

        Public Function ozh() As String
            Return "ozh"
        End Function

        Public Function ozi() As String
            Return "ozi"
        End Function

        Public Function ozm() As String
            Return "ozm"
        End Function

        Public Function oky() As String
            Return "oky"
        End Function

        Public Function ProcessingStatus() As String
            Return "ProcessingStatus"
        End Function

        Public Function UnsetAxisName() As String
            Return "UnsetAxisName"
        End Function

        Public Function CaptionFontName() As String
            Return "CaptionFontName"
        End Function

        Public Function ZeroLevelLabel() As String
            Return "ZeroLevelLabel"
        End Function

        Public Function SecondAxisCaption() As String
            Return "SecondAxisCaption"
        End Function

        Public Function FirstAxisCaption() As String
            Return "FirstAxisCaption"
        End Function

        Public Function FirstFloorLevelLabel() As String
            Return "FirstFloorLevelLabel"
        End Function

        Public Function SecondFloorLevelLabel() As String
            Return "SecondFloorLevelLabel"
        End Function

        Public Function ThirdFloorLevelLabel() As String
            Return "ThirdFloorLevelLabel"
        End Function

        Public Function NegativePrefix() As String
            Return "NegativePrefix"
        End Function

        Public Function okj() As String
            Return "okj"
        End Function

        Public Function okk() As String
            Return "okk"
        End Function

        Public Function FontName() As String
            Return "FontName"
        End Function

        Public Function okf() As String
            Return "okf"
        End Function

        Public Function okh() As String
            Return "okh"
        End Function

        Public Function oki() As String
            Return "oki"
        End Function

        Public Function ovo() As String
            Return "ovo"
        End Function

        Public Function ovp() As String
            Return "ovp"
        End Function

        Public Function ShortSegmentMessage() As String
            Return "ShortSegmentMessage"
        End Function

        Public Function ShortSegmentTitle() As String
            Return "ShortSegmentTitle"
        End Function

        Public Function WallSpecMissingMessage() As String
            Return "WallSpecMissingMessage"
        End Function

        Public Function WallSpecIncompleteMessage() As String
            Return "WallSpecIncompleteMessage"
        End Function

        Public Function CalculatingMessage() As String
            Return "CalculatingMessage"
        End Function

        Public Function NonWoodFloorMissingMessage() As String
            Return "NonWoodFloorMissingMessage"
        End Function

        Public Function FloorCountFirstPrefix() As String
            Return "FloorCountFirstPrefix"
        End Function

        Public Function FloorCountSecondPrefix() As String
            Return "FloorCountSecondPrefix"
        End Function

        Public Function FloorCountThirdPrefix() As String
            Return "FloorCountThirdPrefix"
        End Function

        Public Function NoDiagonalAxisMessage() As String
            Return "NoDiagonalAxisMessage"
        End Function

        Public Function WallMismatchSeismicMessage() As String
            Return "WallMismatchSeismicMessage"
        End Function

        Public Function WallMismatchWindMessage() As String
            Return "WallMismatchWindMessage"
        End Function

        Public Function FloorLoadUnsetMessage() As String
            Return "FloorLoadUnsetMessage"
        End Function

        Public Function WallSpecChangedMessage() As String
            Return "WallSpecChangedMessage"
        End Function

        Public Function FoundationSpecChangedMessage() As String
            Return "FoundationSpecChangedMessage"
        End Function

        Public Function NoMatchingWallSpecMessage() As String
            Return "NoMatchingWallSpecMessage"
        End Function

        Public Function NoMatchingFoundationMessage() As String
            Return "NoMatchingFoundationMessage"
        End Function

        Public Function JointCalcConfirmMessage() As String
            Return "JointCalcConfirmMessage"
        End Function

        Public Function StatusAxisView() As String
            Return "StatusAxisView"
        End Function

        ' SendKeys code
        Public Function TabKey() As String
            Return "{TAB}"
        End Function

        Public Function Gentenheirtsm() As String
            Return "Gentenheirtsm"
        End Function

        Public Function Zokuseihensyu4() As String
            Return "Zokuseihensyu4"
        End Function

        Public Function Zokuseihensyu3() As String
            Return "Zokuseihensyu3"
        End Function

        ' lowest digit key let through (e.KeyChar)
        Public Function ZeroKey() As String
            Return "0"
        End Function

        ' highest digit key let through (e.KeyChar)
        Public Function EmKey() As String
            Return "9"
        End Function

        ' minus key let through (e.KeyChar)
        Public Function MinusKey() As String
            Return "-"
        End Function

        ' plus key let through (e.KeyChar)
        Public Function PlusKey() As String
            Return "+"
        End Function

        ' decimal point key let through (e.KeyChar)
        Public Function Piriod() As String
            Return "."
        End Function

        Public Function GenTenstslhj() As String
            Return "GenTenstslhj"
        End Function

        Public Function Zokuseihensyu2() As String
            Return "Zokuseihensyu2"
        End Function

        Public Function Zokuseihensyumsg1() As String
            Return "Zokuseihensyumsg1"
        End Function

        Public Function TheMseg001() As String
            Return "TheMseg001"
        End Function

        Public Function GentenYoteinituki() As String
            Return "GentenYoteinituki"
        End Function

        Public Function GentenYoteiutosikos() As String
            Return "GentenYoteiutosikos"
        End Function

        Public Function GentenYoteikaikaunokusa() As String
            Return "GentenYoteikaikaunokusa"
        End Function

        Public Function GentenIDOPM() As String
            Return "GentenIDOPM"
        End Function

        Public Function KoyauraHoureiMessage() As String
            Return "KoyauraHoureiMessage"
        End Function

        Public Function KaihiSochiMessage() As String
            Return "KaihiSochiMessage"
        End Function

    End Module

End Namespace
