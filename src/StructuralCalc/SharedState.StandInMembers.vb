' Stand-in: SharedState members that no piece declared; the hidden strings (nmn–nmq, lzo) return
' their own names, as in Messages.vb.
Namespace StructuralCalc
Partial Module SharedState

    ' The Ehime survey sheet's text slots (EhimeSyosiki): SankozuSansyo.CopySurveyFieldsToRecord writes them under
    ' this name and SankozuSansyo.PopulateSurveyControls.vb reads them back under that one.
    Public ReadOnly Property SyvovanSyosiki As Object()
        Get
            Return EhimeSyosiki
        End Get
    End Property

    ' One decimal, as 壁仕変設定 rounds these KabeYoso columns when it stores them (maincad.SaveWallSpec.vb).
    Public TaniFormat As String = "0.0"
    ' Base64 of its own name; DecodeFirstStoredText decodes it.
    Public acettaa As String = "YWNldHRhYQ=="

    Public Function nmn() As String
        Return "nmn"
    End Function

    Public Function nmo() As String
        Return "nmo"
    End Function

    Public Function nmp() As String
        Return "nmp"
    End Function

    Public Function nmq() As String
        Return "nmq"
    End Function

    Public Function lzo() As String
        Return "lzo"
    End Function

End Module
End Namespace
