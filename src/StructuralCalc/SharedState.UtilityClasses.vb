Namespace StructuralCalc
    Partial Module SharedState

        Public Class ByteCounter
            ''' <summary>
            ''' 文字列の長さをバイト数で返す。
            ''' </summary>
            ''' <param name="stTarget">長さを返したい文字列</param>
            ''' <returns>文字列の長さ（バイト数表現）</returns>
            ''' <remarks></remarks>
            Public Shared Function LenB(ByVal stTarget As String) As Integer
                ' A Nothing string makes GetByteCount throw.
                Return Text.Encoding.GetEncoding(Messages.nme()).GetByteCount(stTarget)
            End Function
        End Class

        Public Class TabPageVisibility
            Private _pageStates() As TabPageState = Nothing
            Private _tabControl As TabControl = Nothing

            ''' <summary>
            ''' No3　traicontrol_tabControl1　対応
            ''' traicontrol_tabControl1.TabPagesのコレクションへの読み替え
            ''' </summary>
            ''' <param name="crl"></param>
            ''' <remarks></remarks>
            Public Sub New(ByVal crl As TabControl)
                _tabControl = crl
                ReDim _pageStates(_tabControl.TabPages.Count - 1)
                For i As Integer = 0 To _tabControl.TabPages.Count - 1
                    ' Every page starts visible, and pages added to the control later are not
                    ' tracked and drop out on the next rebuild.
                    _pageStates(i) = New TabPageState(_tabControl.TabPages(i), True)
                Next
            End Sub

            ''' <summary>
            ''' The index counts pages as they were at construction, not the currently visible
            ''' TabPages.
            ''' </summary>
            Public Sub ChangeTabPageVisible(ByVal index As Integer, ByVal v As Boolean)
                If _pageStates(index).Visible = v Then Return
                _pageStates(index).Visible = v
                ' Mono throws when Clear takes the page that holds the form's active control (focused
                ' or not, as when the window itself lacks the focus), so the tab control becomes the
                ' active control first.
                Dim form As Form = _tabControl.FindForm()
                If form IsNot Nothing AndAlso _tabControl.Contains(form.ActiveControl) Then form.ActiveControl = _tabControl
                _tabControl.SuspendLayout()
                ' Rebuilding from the stored array, rather than inserting or removing one page,
                ' keeps pages in their original order, so a re-shown page returns to its old
                ' position.
                _tabControl.TabPages.Clear()
                For i As Integer = 0 To _pageStates.Length - 1
                    If _pageStates(i).Visible Then
                        _tabControl.TabPages.Add(_pageStates(i).TabPage)
                    End If
                Next
                _tabControl.ResumeLayout()
            End Sub

            Friend Class TabPageState
                Public TabPage As TabPage
                Public Visible As Boolean
                Public Sub New(ByVal page As TabPage, ByVal v As Boolean)
                    TabPage = page
                    Visible = v
                End Sub
            End Class
        End Class
    End Module
End Namespace
