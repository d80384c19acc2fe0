Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Floor side of the diagnosis: floor areas, extents, required strength and centres of mass.
    ''' </summary>
    Private Sub CalculateFloorDiagnosis()
        Call 緒凝床面積()
        If SharedState.TairyokuKeisan = 1 Or SharedState.TairyokuKeisan = 11 Then
            Call ComputeCenterOfMass()
        End If
    End Sub

    ''' <summary>
    ''' Wall side of the diagnosis: wall tables and totals, then the judgement.
    ''' </summary>
    Private Sub CalculateWallDiagnosis()
        Call ComputeWallAmounts()
        Call CheckRequiredWallLines()
    End Sub

    ''' <summary>
    ''' The whole score calculation: floors first, then walls and judgement.
    ''' </summary>
    Private Sub 評点算定1()
        Call CalculateFloorDiagnosis()
        Call CalculateWallDiagnosis()
    End Sub

    ''' <summary>
    ''' Rebuilds the per-floor wall tables from CadData. The collectors add to the counters and
    ''' running sums, so they are cleared here first.
    ''' </summary>
    Private Sub ComputeWallAmounts()
        Dim i As Integer
        For i = 0 To 3
            SharedState.KabeMaisuDataX(i) = 0
            SharedState.KabeMaisuDataY(i) = 0
            SharedState.SumHasiraRyoX(i) = 0
            SharedState.SumHasiraRyoY(i) = 0
            SharedState.SumHasiraRyoXK(i) = 0
            SharedState.SumHasiraRyoYK(i) = 0
            SharedState.SumKabeRyoX(i) = 0
            SharedState.SumKabeRyoY(i) = 0
            SharedState.SumKabeRyoXK(i) = 0
            SharedState.SumKabeRyoYK(i) = 0
            SharedState.GosinX(i) = 0
            SharedState.GosinY(i) = 0
            SharedState.GosinXK(i) = 0
            SharedState.GosinYK(i) = 0
            _cornerItems(i) = 0
            _edgeItems(i) = 0
            _shadowItems(i) = 0
            _highlightItems(i) = 0
            _iconSlots(i) = 0
            _badgeSlots(i) = 0
            _markerSlots(i) = 0
            _overlaySlots(i) = 0
        Next i
        If SharedState.LineCount = 0 Then Exit Sub
        Call CollectBearingWalls()
        Call CollectWallLoads()
        Call CalculateWallLoads()
        Call CalculateWallResults()
        Call ComputeQuarterWallRatios()
    End Sub

    ''' <summary>
    ''' Enters each bearing wall (type 4) in the table of its storey and direction (column 12: 1 or 3
    ''' along X, 2 or 4 along Y) as CalculateWallLoads enters type 201: strength times length in
    ''' column 20, reduced by the smaller of the joint and deterioration factors, added to the running
    ''' sums and centres that the later collectors carry on. Then sums the torsional terms about the
    ''' centres, in square metres, for the eccentricity, keeping each wall's term in column 25
    ''' (column 28 for the precise strength) for the results lists.
    ''' </summary>
    Private Sub CollectBearingWalls()
        Dim i, f, r As Integer
        Dim isX As Boolean
        Dim L, pos, d As Double
        Dim t(,) As Object
        For f = 0 To 3
            SharedState.SumZatuKabeRyoX(f) = 0 : SharedState.SumZatuKabeRyoY(f) = 0
            SharedState.SumZatuKabeRyoXK(f) = 0 : SharedState.SumZatuKabeRyoYK(f) = 0
            SharedState.SumKabeNejiriX(f) = 0 : SharedState.SumKabeNejiriY(f) = 0
            SharedState.SumKabeNejiriXK(f) = 0 : SharedState.SumKabeNejiriYK(f) = 0
        Next f
        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 0) <> 4 Then Continue For
            f = Val(SharedState.CadData(i, 8))
            If f < 1 Or f > 3 Then Continue For
            isX = (Val(SharedState.CadData(i, 12)) = 1 Or Val(SharedState.CadData(i, 12)) = 3)
            If isX Then
                L = Math.Abs(Val(SharedState.CadData(i, 3)) - Val(SharedState.CadData(i, 1)))
                pos = (Val(SharedState.CadData(i, 2)) + Val(SharedState.CadData(i, 4))) / 2
                If SharedState.KabeMaisuDataX(f) = 200 Then Continue For
                SharedState.KabeMaisuDataX(f) = SharedState.KabeMaisuDataX(f) + 1
                r = SharedState.KabeMaisuDataX(f)
                t = Choose(f, SharedState.KabeSyuturyokuData1X, SharedState.KabeSyuturyokuData2X, SharedState.KabeSyuturyokuData3X)
            Else
                L = Math.Abs(Val(SharedState.CadData(i, 4)) - Val(SharedState.CadData(i, 2)))
                pos = (Val(SharedState.CadData(i, 1)) + Val(SharedState.CadData(i, 3))) / 2
                If SharedState.KabeMaisuDataY(f) = 200 Then Continue For
                SharedState.KabeMaisuDataY(f) = SharedState.KabeMaisuDataY(f) + 1
                r = SharedState.KabeMaisuDataY(f)
                t = Choose(f, SharedState.KabeSyuturyokuData1Y, SharedState.KabeSyuturyokuData2Y, SharedState.KabeSyuturyokuData3Y)
            End If
            SharedState.WWCount = f
            SharedState.WSetugoNo = SharedState.CadData(i, 16)
            SharedState.WKaikoHaba = 0
            SharedState.WKaikoBetu = 0
            SharedState.WKabeTiryoku = SharedState.CadData(i, 14)
            SharedState.WHasiraSetugoTa = SharedState.CadData(i, 27)
            SharedState.WKabeNagasa = L / 1000
            If Val(SharedState.CadData(i, 23)) = 0 Then
                SharedState.WKisoBunRui = SharedState.KisoBunRui
            Else
                SharedState.WKisoBunRui = SharedState.CadData(i, 23)
            End If
            ' The deterioration level as the wall painter reads it (blank counts as sound), and its
            ' factor as the type-6 collector maps it: 1 gives 1, 2 gives 0.5, any other 0.
            SharedState.WRekaNo = Val(SharedState.CadData(i, 18))
            If SharedState.WRekaNo = 0 Then SharedState.WRekaNo = 1
            SharedState.KabeTairyokuTeigen()
            If SharedState.TaiShindan = 1 Or SharedState.WRekaNo = 1 Then
                SharedState.WRekaTeigen = 1
            ElseIf SharedState.WRekaNo = 2 Then
                SharedState.WRekaTeigen = 0.5
            Else
                SharedState.WRekaTeigen = 0
            End If
            ' Column 0 is the position across the wall, column 8 the start along it (X tables swap).
            t(r, 0) = SharedState.CadData(i, If(isX, 2, 1)) : t(r, 8) = SharedState.CadData(i, If(isX, 1, 2))
            t(r, 1) = 4 : t(r, 2) = L : t(r, 7) = 1 : t(r, 15) = L / 1000
            t(r, 10) = SharedState.CadData(i, 14) : t(r, 11) = SharedState.CadData(i, 15)
            t(r, 12) = 0 : t(r, 13) = 0 : t(r, 18) = SharedState.WRekaNo
            t(r, 16) = SharedState.WSetugoNo : t(r, 17) = SharedState.WSetugoTeigen
            t(r, 19) = SharedState.WRekaTeigen : t(r, 22) = SharedState.WKisoBunRui
            t(r, 20) = Fix(Val(t(r, 10)) * t(r, 15) * 100) / 100
            t(r, 21) = Fix(Val(t(r, 11)) * t(r, 15))
            ' The wall rating that the joint tables read from CadData 65, taken as for type 201.
            t(r, 49) = Fix((Math.Max(Val(SharedState.CadData(i, 14)), Val(SharedState.CadData(i, 49))) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
            SharedState.CadData(i, 65) = t(r, 49)
            If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then
                t(r, 20) = Fix(t(r, 20) * SharedState.WSetugoTeigen * 100) / 100
                t(r, 21) = Fix(t(r, 21) * SharedState.WSetugoTeigen)
            Else
                t(r, 20) = Fix(t(r, 20) * SharedState.WRekaTeigen * 100) / 100
                t(r, 21) = Fix(t(r, 21) * SharedState.WRekaTeigen)
            End If
            t(r, 23) = Fix(t(r, 20) * pos) / 1000
            t(r, 26) = Fix(t(r, 21) * pos) / 1000
            If isX Then
                If SharedState.TaiShindan = 2 Then
                    _iconSlots(f) += Fix(t(r, 21) * pos) : _cornerItems(f) += t(r, 21)
                    If Val(SharedState.CadData(i, 20)) > 0 Then SharedState.SumZatuKabeRyoX(f) += t(r, 21)
                    If _cornerItems(f) > 0 Then SharedState.GosinY(f) = Fix(_iconSlots(f) / _cornerItems(f))
                    SharedState.SumKabeRyoX(f) = _cornerItems(f)
                End If
                _markerSlots(f) += Fix(t(r, 20) * pos) : _shadowItems(f) += t(r, 20)
                If Val(SharedState.CadData(i, 20)) > 0 Then SharedState.SumZatuKabeRyoXK(f) += t(r, 20)
                If _shadowItems(f) > 0 Then SharedState.GosinYK(f) = Fix(_markerSlots(f) / _shadowItems(f))
                SharedState.SumKabeRyoXK(f) = _shadowItems(f)
            Else
                If SharedState.TaiShindan = 2 Then
                    _badgeSlots(f) += Fix(t(r, 21) * pos) : _edgeItems(f) += t(r, 21)
                    If Val(SharedState.CadData(i, 20)) > 0 Then SharedState.SumZatuKabeRyoY(f) += t(r, 21)
                    If _edgeItems(f) > 0 Then SharedState.GosinX(f) = Fix(_badgeSlots(f) / _edgeItems(f))
                    SharedState.SumKabeRyoY(f) = _edgeItems(f)
                End If
                _overlaySlots(f) += Fix(t(r, 20) * pos) : _highlightItems(f) += t(r, 20)
                If Val(SharedState.CadData(i, 20)) > 0 Then SharedState.SumZatuKabeRyoYK(f) += t(r, 20)
                If _highlightItems(f) > 0 Then SharedState.GosinXK(f) = Fix(_overlaySlots(f) / _highlightItems(f))
                SharedState.SumKabeRyoYK(f) = _highlightItems(f)
            End If
        Next i
        For f = 1 To 3
            For r = 1 To SharedState.KabeMaisuDataX(f)
                t = Choose(f, SharedState.KabeSyuturyokuData1X, SharedState.KabeSyuturyokuData2X, SharedState.KabeSyuturyokuData3X)
                d = (Val(t(r, 0)) - SharedState.GosinYK(f)) / 1000
                t(r, 25) = Val(t(r, 20)) * d * d : SharedState.SumKabeNejiriXK(f) += t(r, 25)
                d = (Val(t(r, 0)) - Val(SharedState.GosinY(f))) / 1000
                t(r, 28) = Val(t(r, 21)) * d * d : SharedState.SumKabeNejiriX(f) += t(r, 28)
            Next r
            For r = 1 To SharedState.KabeMaisuDataY(f)
                t = Choose(f, SharedState.KabeSyuturyokuData1Y, SharedState.KabeSyuturyokuData2Y, SharedState.KabeSyuturyokuData3Y)
                d = (Val(t(r, 0)) - SharedState.GosinXK(f)) / 1000
                t(r, 25) = Val(t(r, 20)) * d * d : SharedState.SumKabeNejiriYK(f) += t(r, 25)
                d = (Val(t(r, 0)) - Val(SharedState.GosinX(f))) / 1000
                t(r, 28) = Val(t(r, 21)) * d * d : SharedState.SumKabeNejiriY(f) += t(r, 28)
            Next r
        Next f
    End Sub

    ''' <summary>
    ''' Compares the wall amounts with the required strength: wall ratios for TaiShindan 1, the
    ''' seismic judgements otherwise.
    ''' </summary>
    Private Sub CheckRequiredWallLines()
        If SharedState.LineCount = 0 Then Exit Sub
        If SharedState.TaiShindan = 1 Then
            Call EvaluateWallRatios()
        Else
            Call ComputeSeismicJudgements()
        End If
    End Sub

    ''' <summary>
    ''' Sums the floor areas of each storey from the drawn floor shapes: four-line groups (type 2
    ''' or 21) by their bounding box, three-line groups (type 5 or 51) as triangles. Types 21 and
    ''' 51 are the attic storage shapes. Areas are kept in hundredths of a square metre, as
    ''' CalculateShearCapacity expects, and moments in square metres times metres.
    ''' </summary>
    Private Sub 緒凝床面積()
        Dim i, j, f, n As Integer
        Dim x(3), y(3) As Double
        Dim area, cx, cy As Double
        Dim kind As Integer
        Dim shapes As New List(Of Double())

        For f = 0 To 3
            SharedState.SumYukaMenseki(f) = 0
            SharedState.SumKoyauraMenseki(f) = 0
            SharedState.KoyauraMenseki(f) = 0
            SharedState.SumNX(f) = 0
            SharedState.SumNY(f) = 0
            SharedState.YukaMaisu(f) = 0
        Next f

        For j = 1 To SharedState.Kaku4Count + SharedState.Kaku3Count
            For kind = 0 To 3
                n = 0
                f = 0
                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 0) = Choose(kind + 1, 2, 21, 5, 51) And SharedState.CadData(i, 9) = j And n <= 3 Then
                        x(n) = Val(SharedState.CadData(i, 1))
                        y(n) = Val(SharedState.CadData(i, 2))
                        f = Val(SharedState.CadData(i, 8))
                        n = n + 1
                    End If
                Next i
                If f < 1 Or f > 3 Then Continue For
                area = 0
                If kind < 2 And n = 4 Then
                    Dim minX As Double = Math.Min(Math.Min(x(0), x(1)), Math.Min(x(2), x(3)))
                    Dim maxX As Double = Math.Max(Math.Max(x(0), x(1)), Math.Max(x(2), x(3)))
                    Dim minY As Double = Math.Min(Math.Min(y(0), y(1)), Math.Min(y(2), y(3)))
                    Dim maxY As Double = Math.Max(Math.Max(y(0), y(1)), Math.Max(y(2), y(3)))
                    area = (maxX - minX) * (maxY - minY) / 1000000
                    cx = (minX + maxX) / 2000
                    cy = (minY + maxY) / 2000
                    If area > 0 Then Call AddFloorRow(f, maxX - minX, maxY - minY, area, 2)
                    x(0) = minX : y(0) = minY : x(1) = maxX : y(1) = minY : x(2) = maxX : y(2) = maxY : x(3) = minX : y(3) = maxY
                ElseIf kind >= 2 And n = 3 Then
                    area = Math.Abs((x(1) - x(0)) * (y(2) - y(0)) - (x(2) - x(0)) * (y(1) - y(0))) / 2000000
                    cx = (x(0) + x(1) + x(2)) / 3000
                    cy = (y(0) + y(1) + y(2)) / 3000
                    If area > 0 Then Call AddFloorRow(f, Math.Max(Math.Max(x(0), x(1)), x(2)) - Math.Min(Math.Min(x(0), x(1)), x(2)), Math.Max(Math.Max(y(0), y(1)), y(2)) - Math.Min(Math.Min(y(0), y(1)), y(2)), area, 3)
                End If
                If area <= 0 Then Continue For
                If kind = 1 Or kind = 3 Then
                    SharedState.SumKoyauraMenseki(f) = SharedState.SumKoyauraMenseki(f) + area
                    SharedState.KoyauraMenseki(f) = SharedState.KoyauraMenseki(f) + area
                Else
                    SharedState.SumYukaMenseki(f) = SharedState.SumYukaMenseki(f) + area * 100
                    SharedState.SumNX(f) = SharedState.SumNX(f) + area * cx
                    SharedState.SumNY(f) = SharedState.SumNY(f) + area * cy
                    shapes.Add(New Double() {f, n, x(0), y(0), x(1), y(1), x(2), y(2), x(3), y(3)})
                End If
            Next kind
        Next j
        ' Registers each storey's floor area in square metres, the area that the roof and floor
        ' weight buttons take when no area outline is drawn.
        For f = 1 To 3
            SharedState.重床面積(f) = SharedState.SumYukaMenseki(f) / 100
        Next f

        Call UpdateFloorExtents()
        Call UpdateWallExtents()
        ' Floor area of each storey in its four side quarters (0 left, 1 right, 2 lower, 3 upper
        ' quarter of its extent), which CalculateWallRatioAreas shows for the 4-split check.
        For f = 0 To 3
            For j = 0 To 3
                SharedState.TakakuMenseki(f, j) = 0
            Next j
        Next f
        For Each s As Double() In shapes
            f = s(0) : n = s(1)
            For i = 0 To n - 1 : x(i) = s(2 + 2 * i) : y(i) = s(3 + 2 * i) : Next i
            cx = (SharedState.MaxWidthX2(f) - SharedState.MaxWidthX1(f)) / 4
            cy = (SharedState.MaxWidthY2(f) - SharedState.MaxWidthY1(f)) / 4
            area = AreaUpTo(x, y, n, Double.MaxValue, True)
            SharedState.TakakuMenseki(f, 0) += AreaUpTo(x, y, n, SharedState.MaxWidthX1(f) + cx, True)
            SharedState.TakakuMenseki(f, 1) += area - AreaUpTo(x, y, n, SharedState.MaxWidthX2(f) - cx, True)
            SharedState.TakakuMenseki(f, 2) += AreaUpTo(x, y, n, SharedState.MaxWidthY1(f) + cy, False)
            SharedState.TakakuMenseki(f, 3) += area - AreaUpTo(x, y, n, SharedState.MaxWidthY2(f) - cy, False)
        Next s
        For f = 0 To 3
            For j = 0 To 3
                SharedState.TakakuMenseki(f, j) = Fix(SharedState.TakakuMenseki(f, j) * 100 + 0.9) / 100
                SharedState.JusokuTakakuMenseki(f, j) = SharedState.TakakuMenseki(f, j)
            Next j
        Next f
        ' Centre of mass of each storey as the centroid of its floor, in mm (areas in hundredths
        ' here). ComputeFloorCenters keeps it for a storey it does not weight: the top one.
        For f = 1 To 3
            If SharedState.SumYukaMenseki(f) > 0 Then
                SharedState.JusinX(f) = Fix(SharedState.SumNX(f) * 100000 / SharedState.SumYukaMenseki(f))
                SharedState.JusinY(f) = Fix(SharedState.SumNY(f) * 100000 / SharedState.SumYukaMenseki(f))
            End If
        Next f
        ' Converts the areas to square metres and sets the required strength of each storey, and
        ' the load-weighted centres of the storeys below the top.
        Call ComputeFloorCenters()
    End Sub

    ''' <summary>
    ''' Area in square metres of the part of polygon (x, y) of n vertices in mm whose X (or Y, when
    ''' alongX is False) is at most c: the polygon clipped at c, then the shoelace sum.
    ''' </summary>
    Private Function AreaUpTo(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal c As Double, ByVal alongX As Boolean) As Double
        Dim px As New List(Of Double), py As New List(Of Double)
        Dim i, k As Integer
        Dim a, b, t As Double
        For i = 0 To n - 1
            k = (i + 1) Mod n
            a = If(alongX, x(i), y(i)) : b = If(alongX, x(k), y(k))
            If a <= c Then px.Add(x(i)) : py.Add(y(i))
            If (a < c And b > c) Or (a > c And b < c) Then
                t = (c - a) / (b - a)
                px.Add(x(i) + t * (x(k) - x(i))) : py.Add(y(i) + t * (y(k) - y(i)))
            End If
        Next i
        For i = 0 To px.Count - 1
            k = (i + 1) Mod px.Count
            AreaUpTo += px(i) * py(k) - px(k) * py(i)
        Next i
        Return Math.Abs(AreaUpTo) / 2000000
    End Function

    ''' <summary>
    ''' 4-split check of each storey, per side quarter s (0 left, 1 right, 2 lower, 3 upper, as
    ''' TakakuMenseki): Y walls are checked in the left and right quarters (sides 0 and 1 of the Y
    ''' arrays), X walls in the lower and upper ones (sides 0 and 1 of the X arrays). The existing
    ''' amount sums column 20 of the walls whose position (column 0) lies in the quarter band; the
    ''' required amount is the quarter area (the entered one with TyokuKaberituMensekiChk) times the
    ''' storey's required strength per square metre; the sufficiency ratio is their quotient cut to
    ''' hundredths, 0 when nothing is required.
    ''' </summary>
    Private Sub ComputeQuarterWallRatios()
        Dim f, s, r, n As Integer
        Dim a, lo, hi, e, q, p As Double
        Dim t(,) As Object
        For f = 1 To 3
            a = If(SharedState.TyokuYukaMensekiChk, SharedState.TyokuYukaMenseki(f), SharedState.SumYukaMenseki(f))
            For s = 0 To 3
                SharedState.MaxTakakuMenseki(f, s) = If(SharedState.TyokuKaberituMensekiChk, SharedState.MaxKaberituMenseki(f, s), SharedState.TakakuMenseki(f, s))
                q = If(a > 0, Fix(SharedState.MaxTakakuMenseki(f, s) * SharedState.HituyoTairyoku(f) / a * 100 + 0.9) / 100, 0)
                If s < 2 Then
                    t = Choose(f, SharedState.KabeSyuturyokuData1Y, SharedState.KabeSyuturyokuData2Y, SharedState.KabeSyuturyokuData3Y)
                    n = SharedState.KabeMaisuDataY(f) : lo = SharedState.MaxWidthX1(f) : hi = SharedState.MaxWidthX2(f)
                Else
                    t = Choose(f, SharedState.KabeSyuturyokuData1X, SharedState.KabeSyuturyokuData2X, SharedState.KabeSyuturyokuData3X)
                    n = SharedState.KabeMaisuDataX(f) : lo = SharedState.MaxWidthY1(f) : hi = SharedState.MaxWidthY2(f)
                End If
                e = 0
                For r = 1 To n
                    p = Val(t(r, 0))
                    If (s Mod 2 = 0 And p <= lo + (hi - lo) / 4) Or (s Mod 2 = 1 And p >= hi - (hi - lo) / 4) Then e += Val(t(r, 20))
                Next r
                e = Math.Round(e, 2)
                If s < 2 Then
                    SharedState.SumKabe1P4Y(f, s) = e : SharedState.HituyoKabe1P4Y(f, s) = q
                    SharedState.JusokuRituY(f, s) = If(q > 0, Fix(e / q * 100) / 100, 0)
                Else
                    SharedState.SumKabe1P4X(f, s - 2) = e : SharedState.HituyoKabe1P4X(f, s - 2) = q
                    SharedState.JusokuRituX(f, s - 2) = If(q > 0, Fix(e / q * 100) / 100, 0)
                End If
            Next s
        Next f
    End Sub

    ''' <summary>
    ''' 分割ライン表示: the quarter lines of the current storey's extent that the 4-split check
    ''' uses, dotted like the 3 m outline.
    ''' </summary>
    Private Sub DrawQuarterLines()
        Dim f As Integer = SharedState.Kaisu
        If f < 1 Or f > 3 Then Exit Sub
        Dim x1 As Double = SharedState.MaxWidthX1(f), x2 As Double = SharedState.MaxWidthX2(f)
        Dim y1 As Double = SharedState.MaxWidthY1(f), y2 As Double = SharedState.MaxWidthY2(f)
        Dim pen As New Pen(Color.Green, 50) With {.DashStyle = Drawing2D.DashStyle.Dot}
        For Each x As Double In {x1 + (x2 - x1) / 4, x2 - (x2 - x1) / 4}
            _graphics.DrawLine(pen, CInt(x), CInt(y1), CInt(x), CInt(y2))
        Next
        For Each y As Double In {y1 + (y2 - y1) / 4, y2 - (y2 - y1) / 4}
            _graphics.DrawLine(pen, CInt(x1), CInt(y), CInt(x2), CInt(y))
        Next
    End Sub

    ''' <summary>
    ''' Adds one row to the floor table of storey f: widths in mm, area in square metres, shape 2
    ''' for a rectangle and 3 for a triangle. Columns not measured hold 99999999.
    ''' </summary>
    Private Sub AddFloorRow(ByVal f As Integer, ByVal wx As Double, ByVal wy As Double, ByVal area As Double, ByVal shape As Integer)
        Dim r As Integer
        If SharedState.YukaMaisu(f) >= 100 Then Exit Sub
        SharedState.YukaMaisu(f) = SharedState.YukaMaisu(f) + 1
        r = SharedState.YukaMaisu(f)
        Select Case f
            Case 1
                SharedState.YukaSyuturyokuData1(r, 0) = wx : SharedState.YukaSyuturyokuData1(r, 1) = wy
                SharedState.YukaSyuturyokuData1(r, 2) = 99999999 : SharedState.YukaSyuturyokuData1(r, 3) = 99999999
                SharedState.YukaSyuturyokuData1(r, 4) = Fix(area * 100 + 0.9) / 100 : SharedState.YukaSyuturyokuData1(r, 5) = shape
                SharedState.YukaSyuturyokuData1(r, 6) = 99999999 : SharedState.YukaSyuturyokuData1(r, 7) = 99999999
                SharedState.YukaSyuturyokuData1(r, 8) = "" : SharedState.YukaSyuturyokuData1(r, 9) = 0
            Case 2
                SharedState.YukaSyuturyokuData2(r, 0) = wx : SharedState.YukaSyuturyokuData2(r, 1) = wy
                SharedState.YukaSyuturyokuData2(r, 2) = 99999999 : SharedState.YukaSyuturyokuData2(r, 3) = 99999999
                SharedState.YukaSyuturyokuData2(r, 4) = Fix(area * 100 + 0.9) / 100 : SharedState.YukaSyuturyokuData2(r, 5) = shape
                SharedState.YukaSyuturyokuData2(r, 6) = 99999999 : SharedState.YukaSyuturyokuData2(r, 7) = 99999999
                SharedState.YukaSyuturyokuData2(r, 8) = "" : SharedState.YukaSyuturyokuData2(r, 9) = 0
            Case 3
                SharedState.YukaSyuturyokuData3(r, 0) = wx : SharedState.YukaSyuturyokuData3(r, 1) = wy
                SharedState.YukaSyuturyokuData3(r, 2) = 99999999 : SharedState.YukaSyuturyokuData3(r, 3) = 99999999
                SharedState.YukaSyuturyokuData3(r, 4) = Fix(area * 100 + 0.9) / 100 : SharedState.YukaSyuturyokuData3(r, 5) = shape
                SharedState.YukaSyuturyokuData3(r, 6) = 99999999 : SharedState.YukaSyuturyokuData3(r, 7) = 99999999
                SharedState.YukaSyuturyokuData3(r, 8) = "" : SharedState.YukaSyuturyokuData3(r, 9) = 0
        End Select
    End Sub

    ''' <summary>
    ''' Sets MaxWidthX1/X2 and MaxWidthY1/Y2 of each storey to the smallest and largest
    ''' coordinates of its floor shapes (types 2, 21, 5 and 51). A storey with none gets 0.
    ''' </summary>
    Private Sub UpdateFloorExtents()
        Dim i, f As Integer
        For f = 0 To 3
            SharedState.MaxWidthX1(f) = 0
            SharedState.MaxWidthX2(f) = 0
            SharedState.MaxWidthY1(f) = 0
            SharedState.MaxWidthY2(f) = 0
        Next f
        For i = 1 To SharedState.LineCount
            Select Case SharedState.CadData(i, 0)
                Case 2, 21, 5, 51
                    Call WidenExtents(Val(SharedState.CadData(i, 8)), i)
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Widens each storey's extents to take in its wall lines (type 4), so a storey drawn with
    ''' walls but no floor shape still has extents.
    ''' </summary>
    Private Sub UpdateWallExtents()
        Dim i As Integer
        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 0) = 4 Then
                Call WidenExtents(Val(SharedState.CadData(i, 8)), i)
            End If
        Next i
    End Sub

    Private Sub WidenExtents(ByVal f As Integer, ByVal row As Integer)
        Dim k As Integer
        Dim px, py As Double
        If f < 1 Or f > 3 Then Exit Sub
        For k = 0 To 1
            px = Val(SharedState.CadData(row, 1 + k * 2))
            py = Val(SharedState.CadData(row, 2 + k * 2))
            If SharedState.MaxWidthX1(f) = 0 And SharedState.MaxWidthX2(f) = 0 And SharedState.MaxWidthY1(f) = 0 And SharedState.MaxWidthY2(f) = 0 Then
                SharedState.MaxWidthX1(f) = px
                SharedState.MaxWidthX2(f) = px
                SharedState.MaxWidthY1(f) = py
                SharedState.MaxWidthY2(f) = py
            Else
                If px < SharedState.MaxWidthX1(f) Then SharedState.MaxWidthX1(f) = px
                If px > SharedState.MaxWidthX2(f) Then SharedState.MaxWidthX2(f) = px
                If py < SharedState.MaxWidthY1(f) Then SharedState.MaxWidthY1(f) = py
                If py > SharedState.MaxWidthY2(f) Then SharedState.MaxWidthY2(f) = py
            End If
        Next k
    End Sub

End Class
End Namespace
