Imports Microsoft.VisualBasic.CompilerServices

Namespace StructuralCalc
Partial Module SharedState

    ''' <summary>
    ''' Running total that RenkabeChk adds each candidate's truncated length to, then tests against
    ''' 899; RenkabeChk only reads it, so callers must set it before the call.
    ''' </summary>
    Public SumSyahen As Object

    Public Sub KabeTuyosaSantei()

    End Sub

    '線が重なっているか検索
    Public Sub RenkabeChk()
        ' Declared as Object, so the loop counter and each CadData index that uses it are
        ' late-bound.
        Dim i As Object
        Dim Haba As Object = 10
        ' Used only for kinds 3 and 4, where it is the allowed gap between the two slope ratios.
        Dim Sa As Object = 0.01

        ' Cleared first so that a pass that finds no match leaves False; the only way it becomes
        ' True is just before an early Exit Sub.
        Renkabe = False
        ' CadData rows run from 1 through LineCount; with LineCount 0 the loop body never runs and
        ' Renkabe stays False.
        For i = 1 To LineCount
            ' Only rows with column 0 equal to 4 whose column 8 equals RenkabeDATAChk(5) are
            ' candidates. VB's And does not short-circuit, so both sides are always evaluated.
            If CadData(i, 0) = 4 And CadData(i, 8) = RenkabeDATAChk(5) Then
                ' This skips only a row with the same endpoints in the same order; a reversed copy
                ' is still tested.
                If CadData(i, 1) = RenkabeDATAChk(1) And CadData(i, 2) = RenkabeDATAChk(2) And _
                   CadData(i, 3) = RenkabeDATAChk(3) And CadData(i, 4) = RenkabeDATAChk(4) Then
                    ' Skips the checked segment itself, so it cannot match its own endpoints.
                    Continue For
                End If

                ' Length is truncated before adding. Example: (0,0) to (300,400) gives 500, so
                ' SumSyahen 400 reaches 900 and passes.
                If CadData(i, 20) = 0 And CadData(i, 12) = RenkabeDATAChk(6) And _
                   SumSyahen + Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2)) >= 899 Then

                    ' Haba is an inclusive tolerance on each side. For kind 1, an x endpoint must
                    ' lie within 10 of either checked x, and y1 within 10 of the checked y1.
                    If RenkabeDATAChk(6) = 1 And _
                       ((CadData(i, 1) - Haba <= RenkabeDATAChk(1) And CadData(i, 1) + Haba >= RenkabeDATAChk(1)) Or _
                        (CadData(i, 3) - Haba <= RenkabeDATAChk(1) And CadData(i, 3) + Haba >= RenkabeDATAChk(1)) Or _
                        (CadData(i, 1) - Haba <= RenkabeDATAChk(3) And CadData(i, 1) + Haba >= RenkabeDATAChk(3)) Or _
                        (CadData(i, 3) - Haba <= RenkabeDATAChk(3) And CadData(i, 3) + Haba >= RenkabeDATAChk(3))) Then
                        ' Kind 1 rows from ClassifyWallDirections have y1 = y2, so checking y1
                        ' alone covers the whole row. Example: checked (100,50)-(300,50) and
                        ' candidate (305,55)-(800,55); x1 305 is within 10 of 300 and y 55 is
                        ' within 10 of 50, so this matches.
                        If CadData(i, 2) - Haba <= RenkabeDATAChk(2) And CadData(i, 2) + Haba >= RenkabeDATAChk(2) Then
                            Renkabe = True
                            ' The search stops at the first match, so later rows are never looked
                            ' at.
                            Exit Sub
                        End If
                    ElseIf RenkabeDATAChk(6) = 2 And _
                       ((CadData(i, 2) - Haba <= RenkabeDATAChk(2) And CadData(i, 2) + Haba >= RenkabeDATAChk(2)) Or _
                        (CadData(i, 4) - Haba <= RenkabeDATAChk(2) And CadData(i, 4) + Haba >= RenkabeDATAChk(2)) Or _
                        (CadData(i, 2) - Haba <= RenkabeDATAChk(4) And CadData(i, 2) + Haba >= RenkabeDATAChk(4)) Or _
                        (CadData(i, 4) - Haba <= RenkabeDATAChk(4) And CadData(i, 4) + Haba >= RenkabeDATAChk(4))) Then
                        ' Mirror of kind 1 for kind 2 rows, which have x1 = x2: an endpoint must
                        ' match on y, and x1 is then compared with the checked x1.
                        If CadData(i, 1) - Haba <= RenkabeDATAChk(1) And CadData(i, 1) + Haba >= RenkabeDATAChk(1) Then
                            Renkabe = True
                            Exit Sub
                        End If
                    ElseIf (RenkabeDATAChk(6) = 3 Or RenkabeDATAChk(6) = 4) And _
                       ((CadData(i, 1) - Haba <= RenkabeDATAChk(1) And CadData(i, 1) + Haba >= RenkabeDATAChk(1) And CadData(i, 2) - Haba <= RenkabeDATAChk(2) And CadData(i, 2) + Haba >= RenkabeDATAChk(2)) Or _
                        (CadData(i, 3) - Haba <= RenkabeDATAChk(1) And CadData(i, 3) + Haba >= RenkabeDATAChk(1) And CadData(i, 4) - Haba <= RenkabeDATAChk(2) And CadData(i, 4) + Haba >= RenkabeDATAChk(2)) Or _
                        (CadData(i, 1) - Haba <= RenkabeDATAChk(3) And CadData(i, 1) + Haba >= RenkabeDATAChk(3) And CadData(i, 2) - Haba <= RenkabeDATAChk(4) And CadData(i, 2) + Haba >= RenkabeDATAChk(4)) Or _
                        (CadData(i, 3) - Haba <= RenkabeDATAChk(3) And CadData(i, 3) + Haba >= RenkabeDATAChk(3) And CadData(i, 4) - Haba <= RenkabeDATAChk(4) And CadData(i, 4) + Haba >= RenkabeDATAChk(4))) Then
                        ' The two ratios of Math results must then agree within Sa (0.01).
                        If NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {CadData(i, 1) - CadData(i, 3)}, Nothing, Nothing, Nothing) / _
                           NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {CadData(i, 2) - CadData(i, 4)}, Nothing, Nothing, Nothing) - Sa <= _
                           NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {RenkabeDATAChk(1) - RenkabeDATAChk(3)}, Nothing, Nothing, Nothing) / _
                           NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {RenkabeDATAChk(2) - RenkabeDATAChk(4)}, Nothing, Nothing, Nothing) And _
                           NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {CadData(i, 1) - CadData(i, 3)}, Nothing, Nothing, Nothing) / _
                           NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {CadData(i, 2) - CadData(i, 4)}, Nothing, Nothing, Nothing) + Sa >= _
                           NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {RenkabeDATAChk(1) - RenkabeDATAChk(3)}, Nothing, Nothing, Nothing) / _
                           NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {RenkabeDATAChk(2) - RenkabeDATAChk(4)}, Nothing, Nothing, Nothing) Then
                            ' For kinds 3 and 4, a match needs one endpoint of each segment to lie
                            ' within 10 of the other in both x and y, and the two slope ratios to
                            ' agree.
                            Renkabe = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Public Sub KabeSeiri11()

    End Sub

    Public Sub KabeSeiri12()

    End Sub

    ''' <summary>
    ''' Writes the direction kind into column 12 of each row whose column 0 is 4. RenkabeChk reads
    ''' that column to choose its endpoint test, so this must run before RenkabeChk. Rows of other
    ''' types keep whatever value column 12 already holds.
    ''' </summary>
    Public Sub ClassifyWallDirections()
        ' With no lines there is nothing to classify, so the method returns at once.
        If LineCount = 0 Then Exit Sub

        Dim i As Integer
        For i = 1 To LineCount
            If CadData(i, 0) = 4 Then
                ' The y test comes first, so a zero-length segment gets kind 1.
                If CadData(i, 2) = CadData(i, 4) Then
                    ' Kind 1 means equal y at both ends.
                    CadData(i, 12) = 1
                ElseIf CadData(i, 1) = CadData(i, 3) Then
                    ' Kind 2 means equal x but differing y.
                    CadData(i, 12) = 2
                Else
                    ' Kind 3 when the Math result for the x difference is at least that for the y
                    ' difference, otherwise kind 4.
                    If NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {CadData(i, 1) - CadData(i, 3)}, Nothing, Nothing, Nothing) >= _
                       NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {CadData(i, 2) - CadData(i, 4)}, Nothing, Nothing, Nothing) Then
                        ' Example: (0,0)-(10,5) gives x difference -10 and y difference -5; the
                        ' result depends on how the Math member named by Messages.idw() compares
                        ' those two values.
                        CadData(i, 12) = 3
                    Else
                        CadData(i, 12) = 4
                    End If
                End If
            End If
        Next
    End Sub

End Module
End Namespace
