' Shows one warning per floor, for floors 1 to 3, when any qualifying wall panel there has
' KabeYoso column 14 set to 1 or 2.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports VB = Microsoft.VisualBasic
Imports System
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form
	
	
	
	Private Sub CheckWallErrors()
		Dim e1 As Integer
		Dim e2 As Integer
		Dim e3 As Integer
		Dim h As Integer
		Dim i1 As Integer
		
		e1 = 0
		e2 = 0
		e3 = 0
		
		' Floors run up to Kaidate+1, but only h of 1 to 3 can set a flag.
		For h = 1 To SharedState.Kaidate + 1
			For i1 = 1 To SharedState.LineCount
				If Val(SharedState.CadData(i1, 8)) = h And Val(SharedState.CadData(i1, 0)) = 4 And Val(SharedState.CadData(i1, 20)) > 0 Then	'入力機能を装備している本体パネルだけ
					' The KabeYoso row is CadData column 9 less one; values 1 and 2 flag the floor
					' alike.
					If SharedState.KabeYoso(SharedState.CadData(i1, 9) - 1, 14) = 1 Then	'横２重
						If h = 1 Then e1 = 1
						If h = 2 Then e2 = 1
						If h = 3 Then e3 = 1
					ElseIf SharedState.KabeYoso(SharedState.CadData(i1, 9) - 1, 14) = 2 Then	'縦２重
						If h = 1 Then e1 = 1
						If h = 2 Then e2 = 1
						If h = 3 Then e3 = 1
					End If
				End If
			Next i1
		Next h
		' Each flag stays 1 however many panels matched, so matches on floors 1 and 3 give two
		' boxes.
		If e1 = 1 Then MessageBox.Show(Messages.omn(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
		If e2 = 1 Then MessageBox.Show(Messages.omo(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
		If e3 = 1 Then MessageBox.Show(Messages.omp(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
		
	End Sub
End Class
End Namespace
