' Writes fixed groups of text lines to the file open under _fileNumber, using the legacy VB
' PrintLine, which puts each item on its own line. Each group is sixteen lines: eight constant
' lines from StructuralCalc.Messages, then four values, each after its own message line, and one
' closing message line. PrintStandardLines writes three groups and PrintExtendedLines writes the
' same three plus a fourth. Both methods share the four fields below and the _fileNumber handle.
' The file must already be open for output before either is called.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The four fields are read but never written here, so the caller must set them before
    ''' printing. Because they are Object, each addition such as + 18100 is resolved at run time on
    ''' whatever value they hold.
    ''' </summary>
    Dim _baseValue As Object
    Dim _baseX As Object
    Dim _rateValue As Object
    Dim _altValue As Object

    ''' <summary>
    ''' Emits three groups whose only difference is which field or offset fills each value slot. The
    ''' message calls must stay in this exact order, because every group reuses the same label
    ''' sequence.
    ''' </summary>
    Private Sub PrintStandardLines()
        ' The eight lines from ocb to obv come before the first value in every group, and ocj
        ' closes each group.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hrj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.ock())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        ' First group, with example fields _baseValue=100, _baseX=50 and _rateValue=70: the values
        ' written are 100, 50, 18200 and 50. The first and third values differ by 18100, and the
        ' second and fourth are equal.
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())

        ' Second group: it puts _rateValue in the second slot and repeats _baseValue unchanged in
        ' the third, so with the example it writes 100, 70, 100 and 50.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hrj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.ock())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
        ' Third group: _baseValue + 18100 fills both the first and third slots, so with the
        ' example it writes 18200, 70, 18200 and 50.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hrj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.ock())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
    End Sub

    ''' <summary>
    ''' Its first three groups repeat PrintStandardLines line for line, so a change to one method's
    ''' groups must be copied to the other to keep their output the same. It then appends a fourth
    ''' group that uses _altValue.
    ''' </summary>
    Private Sub PrintExtendedLines()
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hrj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.ock())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())

        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hrj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.ock())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hrj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.ock())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())


        ' Fourth group: the same sixteen-line label pattern, with a 9100 offset instead of 18100.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hrj())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.ock())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        ' With _baseValue=100 and _altValue=30, this group writes 9200, 30, 9200 and then _baseX
        ' (50), so its first and third values are equal.
        PrintLine(_fileNumber, _baseValue + 9100)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, _altValue)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, _baseValue + 9100)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
    End Sub
End Class
End Namespace
