' Fits stored text into byte-limited print lines and checks an external file's size at startup.
' Both size checks read the file named by SharedState.CbrDestination under the startup folder.
' When that file's length differs from a stored value by more than 10, they set AP終了Chk and exit
' the application. WrapTextToLines fills _lineBuffer and _lineCount from _currentText, and
' TruncatePrintText cuts _currentText down to 8 bytes.
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form

	'**************************************************************************
	'	機能		AP起動判定(本体部分)
	'	返送値		無し
	'	機能説明	AP起動判定(本体部分)
	'	備考		
	'**************************************************************************
	Private Sub CheckAbdttaaFileSize()
		Dim sts As String

		sts = Application.StartupPath & SharedState.CbrDestination
		Dim otp_file_info As New System.IO.FileInfo(sts)
		' When the file is absent, no check runs and the method returns normally.
		If otp_file_info.Exists Then
			Dim file_size As Long
			file_size = otp_file_info.Length

			' Lengths within 10 of the stored value pass. For example, a stored 1000 accepts
			' lengths from 990 through 1010.
			If Val(SharedState.WorkKeyB) + 10 >= otp_file_info.Length And Val(SharedState.WorkKeyB) - 10 <= otp_file_info.Length Then
			Else
				SharedState.AP終了Chk = True
				Application.Exit()
				Exit Sub
			End If
		End If
	End Sub

	'**************************************************************************
	'	機能		印字文字データ作成(本体部分)
	'	返送値		無し
	'	機能説明	PP1を印字する為の文字列を作成する
	'	備考		
	'**************************************************************************
	Private Sub WrapTextToLines()
		Dim sts As String
		Dim wk_foCnt As Integer
		Dim fno As Integer
		Dim ary(30) As String
		Dim i As Integer
		Dim j As Integer
		Dim wk_bytCnt As Object
		Dim wk_baiCnt As Object
		Dim k As Object

		' Clears all 101 slots so that lines from an earlier, longer text cannot remain.
		For i = 0 To 100
			_lineBuffer(i) = ""						'印字用データ配列初期化
		Next
		_lineCount = 0										'印字用データ数初期化
		If _currentText = "" Then Exit Sub
		sts = _outputPath & Messages.ims()								'一時ファイル名セット
		fno = FreeFile()
		' Writing the text out and reading it back with LineInput splits it at its line breaks.
		FileOpen(fno, sts, OpenMode.Output)
		Print(fno, _currentText)
		FileClose(fno)
		wk_foCnt = 0
		fno = FreeFile()
		FileOpen(fno, sts, OpenMode.Input)
		Do Until EOF(fno)
			ary(wk_foCnt) = LineInput(fno)
			wk_foCnt = wk_foCnt + 1
			' The ary array holds 31 lines (indexes 0 to 30), so any lines after the 31st are
			' dropped.
			If wk_foCnt = 31 Then					'配列の上限を越えていないかどうか確認する
				Exit Do
			End If
		Loop
		FileClose(fno)
		If SharedState.FozonHenkoChk2 = True Then
			System.IO.File.Delete(sts)
		Else
			Kill(sts)
		End If
		i = 0
		For j = 0 To wk_foCnt - 1
			wk_bytCnt = System.Text.Encoding.Default.GetByteCount(ary(j))
			If wk_bytCnt > _byteLimit Then								'基準値を超えていた場合
				wk_baiCnt = 0
				' Counts bytes per character in the default encoding. With a limit of 10, nine
				' one-byte characters and then a two-byte one make 11 at k=10, so only the first 9
				' characters are kept.
				For k = 1 To Len(ary(j))
					wk_baiCnt = wk_baiCnt + System.Text.Encoding.Default.GetByteCount(Mid(ary(j), k, 1))					'半角なら1バイト、全角なら2バイト
					If wk_baiCnt = _byteLimit Then
						_lineBuffer(i) = Strings.Left(ary(j), k)					'印字用データに保存
						Exit For
					ElseIf wk_baiCnt > _byteLimit Then
						_lineBuffer(i) = Strings.Left(ary(j), k - 1)				'印字用データに保存
						Exit For
					End If
				Next
				' The rest of the line, with leading spaces removed, replaces the line so it can
				' be split again.
				ary(j) = LTrim(Mid(ary(j), Len(_lineBuffer(i)) + 1))
				i = i + 1
				_lineCount = i
				If i = 13 Then
					Exit For
				End If
				' Offsets the Next step so that the shortened remainder is processed again.
				j = j - 1
			ElseIf i = 13 Then
				Exit For
			Else
				_lineBuffer(i) = ary(j)
				i = i + 1
				_lineCount = i
			End If
		Next
		' At most 13 print lines are kept.
		If _lineCount > 13 Then _lineCount = 13
	End Sub

	'**************************************************************************
	'	機能		AP起動判定(本体部分)
	'	返送値		無し
	'	機能説明	AP起動判定(本体部分)
	'	備考		
	'**************************************************************************
	Private Sub CheckAcettaaFileSize()
		Dim sts As String

		sts = Application.StartupPath & SharedState.CbrDestination
		Dim otp_file_info As New System.IO.FileInfo(sts)
		If otp_file_info.Exists Then
			Dim file_size As Long
			file_size = otp_file_info.Length

			If Val(SharedState.acettaa) + 10 >= otp_file_info.Length And Val(SharedState.acettaa) - 10 <= otp_file_info.Length Then
			Else
				SharedState.AP終了Chk = True
				Application.Exit()
				Exit Sub
			End If
		End If
	End Sub

	'**************************************************************************
	'	機能		前回欄文字の処理を行う
	'	返送値		無し
	'	機能説明	前回欄文字の処理を行う
	'	備考		
	'**************************************************************************
	Private Sub TruncatePrintText()
		Dim wk_str As String
		Dim k As Object
		Dim wk_bytCnt As Object
		Dim wk_baiCnt As Object

		wk_str = ""
		If _currentText = "" Then Exit Sub
		' The limit is 8 bytes. Text at or under it is left unchanged.
		wk_baiCnt = 8
		If System.Text.Encoding.Default.GetByteCount(_currentText) > wk_baiCnt Then		'基準値を超えていた場合
			wk_bytCnt = 0
			For k = 1 To Len(_currentText)
				wk_bytCnt = wk_bytCnt + System.Text.Encoding.Default.GetByteCount(Mid(_currentText, k, 1))			'半角なら1バイト、全角なら2バイト
				If wk_bytCnt = wk_baiCnt Then
					wk_str = Strings.Left(_currentText, k)						'印字用データに保存
					Exit For
				ElseIf wk_bytCnt > wk_baiCnt Then
					wk_str = Strings.Left(_currentText, k - 1)					'印字用データに保存
					Exit For
				End If
			Next
			_currentText = wk_str
		End If
	End Sub
End Class
End Namespace
