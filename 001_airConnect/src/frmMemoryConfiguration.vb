' Edits the memory layout held in M_ParaChr and M_ParaChr_2 through a window: the flash range, the
' FUNC F5 buffer area, fourteen ROM block groups and a RAM disk. When the window loads,
' CRTset_MemoryConfiguration fills the boxes and turns each stored offset into an absolute address
' by adding the flash first address. Every box filters its keys through Remote.data1_chk, and most
' boxes are padded to eight hex digits when focus leaves them. Changing either flash bound resets
' the buffer area and the RAM disk, which depend on it. The set button runs
' CHK_MemoryConfigurationWindowData first; only on a zero result does it write the offsets back
' and call Remote.Para_Execute.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports Microsoft.VisualBasic.Compatibility

Public Class frmMemoryConfiguration
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Flash first and last as they were last loaded or applied. The Leave handlers of F_D6_F and
	''' F_D6_S compare against these to tell a real edit from a plain focus move.
	''' </summary>
	Private strD6FirstNow As String
	Private strD6LastNow As String

	''' <summary>
	''' Remote.data1_chk maps the typed character. A result of 0 marks the key handled, so it never
	''' reaches the box. Every KeyPress handler here uses the same pattern.
	''' </summary>
	Private Sub Ram_disk_faddr_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Ram_disk_faddr.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Ram_disk_faddr_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ram_disk_faddr.Leave
		' Pads to eight hex digits so that the four-digit Left/Right split below reads the upper
		' and lower 16 bits; for example "10123" becomes "00010123".
		Ram_disk_faddr.Text = VB.Right("00000000" & Ram_disk_faddr.Text, 8)
		Dim dblFlashFirst, dblFlashLast, dblDiskSize As Double
		Dim dblDiskFirst As Double = CDbl("&H" & VB.Left(Ram_disk_faddr.Text, 4)) * 65536 + CDbl("&H" & VB.Right(Ram_disk_faddr.Text, 4))
		' Aligns the start down to a 512-byte boundary: 0x00010123 (65827) gives Int(128.57) * 512
		' = 65536, which is 0x00010000.
		dblDiskFirst = Int(dblDiskFirst / 512) * 512
		dblFlashFirst = CDbl("&H" & VB.Left(F_D6_F.Text, 4)) * 65536 + CDbl("&H" & VB.Right(F_D6_F.Text, 4))
		dblFlashLast = CDbl("&H" & VB.Left(F_D6_S.Text, 4)) * 65536 + CDbl("&H" & VB.Right(F_D6_S.Text, 4))
		Dim strUpper, strLower As String
		' A start outside the flash range falls back to flash first, aligned up to the next 512
		' boundary if needed. The size is zeroed because it no longer applies to the new start.
		If dblDiskFirst < dblFlashFirst Or dblDiskFirst > dblFlashLast Then
			dblDiskFirst = dblFlashFirst
			Dim intLowValue As Integer
			Dim strLow3 As String = VB.Right(F_D6_F.Text, 3)
			intLowValue = CInt("&H" & strLow3)
			' The low three hex digits span 4096, a multiple of 512, so they alone decide
			' alignment. With flash first 00010100 the low part is 0x100 = 256, so the start
			' becomes 128 * 512 + 512 = 66048 (0x00010200). If that passes flash last, the start
			' becomes 0.
			If intLowValue Mod 512 <> 0 Then
				dblDiskFirst = Int(dblDiskFirst / 512) * 512 + 512
				If dblDiskFirst > dblFlashLast Then
					dblDiskFirst = 0
				End If
			End If
			Ram_disk_size.Text = "00000000"
		End If
		dblDiskSize = CDbl("&H" & VB.Left(Ram_disk_size.Text, 4)) * 65536 + CDbl("&H" & VB.Right(Ram_disk_size.Text, 4))
		' A nonzero size that would run past flash last is cleared; a zero size is not checked.
		If Not (dblDiskSize = 0) And dblDiskFirst + dblDiskSize > dblFlashLast Then
			Ram_disk_size.Text = "00000000"
		End If
		' Rebuilds eight hex digits from two 16-bit halves: 66048 gives upper Hex(1) = "0001" and
		' lower 66048 - 65536 = 512 = "0200".
		If dblDiskFirst >= 65536 Then
			strUpper = VB.Right("0000" & Hex(Int(dblDiskFirst / 65536)), 4)
			strLower = VB.Right("0000" & Hex(dblDiskFirst - CDbl("&H" & strUpper) * 65536), 4)
		Else
			strUpper = "0000"
			strLower = VB.Right("0000" & Hex(dblDiskFirst), 4)
		End If
		Ram_disk_faddr.Text = strUpper & strLower
	End Sub

	Private Sub Ram_disk_size_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Ram_disk_size.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' The size is aligned down to 512 and capped at 0x10000. For example "1234" (4660) becomes
	''' 4608 = "00001200", and "00020000" becomes "00010000". The size is zeroed if start plus size
	''' passes flash last.
	''' </summary>
	Private Sub Ram_disk_size_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ram_disk_size.Leave
		Dim dblFlashLast, dblDiskSize As Double
		Dim dblDiskFirst As Double = CDbl("&H" & VB.Left(Ram_disk_faddr.Text, 4)) * 65536 + CDbl("&H" & VB.Right(Ram_disk_faddr.Text, 4))
		Ram_disk_size.Text = VB.Right("00000000" & Ram_disk_size.Text, 8)
		dblDiskSize = CDbl("&H" & VB.Left(Ram_disk_size.Text, 4)) * 65536 + CDbl("&H" & VB.Right(Ram_disk_size.Text, 4))
		dblDiskSize = Int(dblDiskSize / 512) * 512
		If dblDiskSize > 65536 Then
			dblDiskSize = 65536
		End If
		dblFlashLast = CDbl("&H" & VB.Left(F_D6_S.Text, 4)) * 65536 + CDbl("&H" & VB.Right(F_D6_S.Text, 4))
		If Not (dblDiskSize = 0) And dblDiskFirst + dblDiskSize > dblFlashLast Then
			Ram_disk_size.Text = "00000000"
			dblDiskSize = 0
		End If
		Ram_disk_size.Text = VB.Right("00000000" & Hex(dblDiskSize), 8)
	End Sub

	''' <summary>
	''' Returns 0 when the window is consistent. Otherwise it shows a critical message naming the
	''' item and returns the code of the first failing check: 1 flash order, 2 and 3 buffer bound
	''' outside flash, 4 buffer reversed, 5 any ROM block group problem.
	''' </summary>
	Public Function CHK_MemoryConfigurationWindowData() As Short
		Dim shtResult As Short
		Dim intRest, intIndex As Integer
		Dim strItem As String = ""
		If CULng("&H" & F_D6_F.Text) > CULng("&H" & F_D6_S.Text) Then
			shtResult = 1
			strItem = "Flash ROM Address"
		ElseIf CULng("&H" & F_F5_F.Text) < CULng("&H" & F_D6_F.Text) Or CULng("&H" & F_F5_F.Text) > CULng("&H" & F_D6_S.Text) Then
			shtResult = 2
			strItem = "Buffer Area(FUNC F5) Data"
		ElseIf CULng("&H" & F_F5_L.Text) < CULng("&H" & F_D6_F.Text) Or CULng("&H" & F_F5_L.Text) > CULng("&H" & F_D6_S.Text) Then
			shtResult = 3
			strItem = "Buffer Area(FUNC F5) Data"
		ElseIf CULng("&H" & F_F5_F.Text) > CULng("&H" & F_F5_L.Text) Then
			shtResult = 4
			strItem = "Buffer Area(FUNC F5) Data"
		Else
			' Groups are walked in order, and the loop stops at the first error. A group with a
			' start needs a nonzero size, a size with no start is an address error, and a group
			' with both boxes blank is skipped.
			For intIndex = 0 To 13
				If G_STS(intIndex).Text <> "" Then
					If Not (G_BSZ(intIndex).Text = "00000000") And Not (G_BSZ(intIndex).Text = "") Then
						If intIndex = 0 Then
							' Group 0 must start either at the flash first address or at that
							' address plus the offset in the first eight characters of
							' M_ParaChr.s_erase_block(0).
							If CULng("&H" & G_STS(intIndex).Text) <> CULng("&H" & VB.Left(M_ParaChr.s_erase_block(intIndex), 8)) + CULng("&H" & F_D6_F.Text) Then
								If CULng("&H" & G_STS(intIndex).Text) <> CULng("&H" & F_D6_F.Text) Then
									shtResult = 5
									strItem = "ROM Block Address"
									Exit For
								End If
							End If
						Else
							' A later group needs a filled previous group and must start above it.
							' A start equal to flash first plus this group's stored offset passes
							' if that sum stays within flash last; any other start must lie inside
							' the flash range.
							If G_STS(intIndex - 1).Text <> "" Then
								If CULng("&H" & G_STS(intIndex).Text) > CULng("&H" & G_STS(intIndex - 1).Text) Then
									If CULng("&H" & G_STS(intIndex).Text) = CULng("&H" & VB.Left(M_ParaChr.s_erase_block(intIndex), 8)) + CULng("&H" & F_D6_F.Text) Then
										If CULng("&H" & VB.Left(M_ParaChr.s_erase_block(intIndex), 8)) + CULng("&H" & F_D6_F.Text) > CULng("&H" & F_D6_S.Text) Then
											shtResult = 5
											strItem = "ROM Block Address"
											Exit For
										End If
									Else
										If CULng("&H" & G_STS(intIndex).Text) < CULng("&H" & F_D6_F.Text) Or CULng("&H" & G_STS(intIndex).Text) > CULng("&H" & F_D6_S.Text) Then
											shtResult = 5
											strItem = "ROM Block Address"
											Exit For
										End If
									End If
								Else
									shtResult = 5
									strItem = "ROM Block Address"
									Exit For
								End If
							Else
								shtResult = 5
								strItem = "ROM Block Address"
								Exit For
							End If
						End If
					Else
						shtResult = 5
						strItem = "ROM Block Address"
						Exit For
					End If
					' Each block must end before the next group's start, and the gap to that start
					' must be a whole number of blocks. Example: start 00000000, size 00001000,
					' next start 00008000 gives 0x8000 Mod 0x1000 = 0, so it passes.
					If intIndex < 13 Then
						If G_STS(intIndex + 1).Text <> "" Then
							If CULng("&H" & G_STS(intIndex).Text) + CULng("&H" & G_BSZ(intIndex).Text) > CULng("&H" & G_STS(intIndex + 1).Text) Then
								shtResult = 5
								strItem = "ROM Block Size"
								Exit For
							End If
							intRest = CInt(CInt(CDbl("&H" & G_STS(intIndex + 1).Text) - CDbl("&H" & G_STS(intIndex).Text)) Mod CULng("&H" & G_BSZ(intIndex).Text))
							If intRest <> 0 Then
								shtResult = 5
								strItem = "ROM Block Size"
								Exit For
							End If
						Else
							' For the last filled group, the end is shifted back by group 0's
							' offset from flash first, so the shifted span must fit and be a
							' multiple of the size. With flash 0 to FFFF, group 0 at 0, and this
							' group at 8000 with size 2000: the end 9FFF fits, and 0x10000 -
							' 0x8000 = 0x8000 is four blocks.
							If CULng("&H" & G_STS(intIndex).Text) + CULng("&H" & G_BSZ(intIndex).Text) - 1 - (CULng("&H" & G_STS(0).Text) - CULng("&H" & F_D6_F.Text)) > CULng("&H" & F_D6_S.Text) Then
								shtResult = 5
								strItem = "ROM Block Size"
								Exit For
							End If
							intRest = CInt(CInt(CDbl("&H" & F_D6_S.Text) + 1 - (CDbl("&H" & G_STS(intIndex).Text) - (CDbl("&H" & G_STS(0).Text) - CDbl("&H" & F_D6_F.Text)))) Mod CULng("&H" & G_BSZ(intIndex).Text))
							If intRest <> 0 Then
								shtResult = 5
								strItem = "ROM Block Size"
								Exit For
							End If
						End If
					Else
						' Group 13 has no successor, so its span up to flash last, without the
						' group 0 shift, must be a whole number of blocks.
						intRest = CInt(CInt(CDbl("&H" & F_D6_S.Text) - CDbl("&H" & G_STS(intIndex).Text) + 1) Mod CULng("&H" & G_BSZ(intIndex).Text))
						If intRest <> 0 Then
							shtResult = 5
							strItem = "ROM Block Size"
							Exit For
						End If
					End If
				ElseIf Not (G_BSZ(intIndex).Text = "00000000") And Not (G_BSZ(intIndex).Text = "") Then
					shtResult = 5
					strItem = "ROM Block Address"
					Exit For
				End If
			Next
		End If
		If shtResult <> 0 Then
			MsgBox(strItem & vbCrLf & "Data Error", MsgBoxStyle.Critical, "Irregal parameter")
		End If
		Return shtResult
	End Function

	''' <summary>
	''' Parameters to window. Flash first and last are absolute; the buffer area, the ROM block
	''' starts (s_erase_block: 8 hex offset + 8 hex size) and the RAM disk start are offsets from
	''' flash first, as Para_Get and the checks above read them. A zero block size is an unused
	''' group.
	''' </summary>
	Public Sub CRTset_MemoryConfiguration()
		' A conversion error moves on to the next statement instead of stopping the load.
		On Error Resume Next
		Dim i As Integer
		' Flash first is the base that every stored offset is added to; for example, s_mcu_first
		' 00010000 and s_out_first 00000200 show a buffer first of 00010200.
		Dim buf As ULong = CULng("&H" & M_ParaChr.s_mcu_first)

		F_D6_F.Text = M_ParaChr.s_mcu_first
		F_D6_S.Text = M_ParaChr.s_mcu_last
		F_F5_F.Text = VB.Right("00000000" & Hex(CULng("&H" & M_ParaChr.s_out_first) + buf), 8)
		F_F5_L.Text = VB.Right("00000000" & Hex(CULng("&H" & M_ParaChr.s_out_last) + buf), 8)
		For i = 0 To 13
			G_STS(i).Text = ""
			G_BSZ(i).Text = ""
			' Characters 1 to 8 of s_erase_block hold the offset and 9 to 16 the block size. A
			' zero size leaves both boxes blank, which the check treats as an unused group.
			If CULng("&H" & Mid(M_ParaChr.s_erase_block(i), 9, 8)) <> 0 Then
				G_STS(i).Text = VB.Right("00000000" & Hex(CULng("&H" & VB.Left(M_ParaChr.s_erase_block(i), 8)) + buf), 8)
				G_BSZ(i).Text = Mid(M_ParaChr.s_erase_block(i), 9, 8)
			End If
		Next
		Ram_disk_faddr.Text = VB.Right("00000000" & Hex(CULng("&H" & M_ParaChr_2.s_ram_disk_first) + buf), 8)
		Ram_disk_size.Text = M_ParaChr_2.s_ram_disk_size
		' Sets the baseline for the flash-bound Leave handlers.
		strD6FirstNow = F_D6_F.Text
		strD6LastNow = F_D6_S.Text
	End Sub

	''' <summary>
	''' Window to parameters, the reverse of CRTset_MemoryConfiguration; runs after
	''' CHK_MemoryConfigurationWindowData has passed.
	''' </summary>
	Public Sub SetMemoryConfigurationWindowDataToParameter()
		Dim i As Integer
		' Subtracting flash first turns the absolute boxes back into offsets. The check has
		' already required the buffer area and the group starts to lie at or above flash first.
		Dim buf As ULong = CULng("&H" & F_D6_F.Text)

		M_ParaChr.s_mcu_first = F_D6_F.Text
		M_ParaChr.s_mcu_last = F_D6_S.Text
		M_ParaChr.s_out_first = VB.Right("00000000" & Hex(CULng("&H" & F_F5_F.Text) - buf), 8)
		M_ParaChr.s_out_last = VB.Right("00000000" & Hex(CULng("&H" & F_F5_L.Text) - buf), 8)
		For i = 0 To 13
			If G_STS(i).Text = "" Then
				' A blank start is stored as sixteen zeros, meaning a zero size, which
				' CRTset_MemoryConfiguration shows as an unused group.
				M_ParaChr.s_erase_block(i) = "0000000000000000"
			Else
				M_ParaChr.s_erase_block(i) = VB.Right("00000000" & Hex(CULng("&H" & G_STS(i).Text) - buf), 8) & G_BSZ(i).Text
			End If
		Next
		M_ParaChr_2.s_ram_disk_first = VB.Right("00000000" & Hex(CULng("&H" & Ram_disk_faddr.Text) - buf), 8)
		M_ParaChr_2.s_ram_disk_size = Ram_disk_size.Text
	End Sub

	Private Sub frmMemoryConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Every box is filled before the baseline for change detection on the flash bounds is
		' taken.
		CRTset_MemoryConfiguration()
		strD6FirstNow = F_D6_F.Text
		strD6LastNow = F_D6_S.Text
	End Sub

	Private Sub F_D6_F_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles F_D6_F.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub F_D6_F_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_D6_F.Leave
		F_D6_F.Text = VB.Right("00000000" & F_D6_F.Text, 8)
		' Only a real change resets the boxes that depend on it: the buffer area widens to the
		' whole flash range, and the RAM disk moves to flash first with a size of zero. ROM block
		' groups stay as typed.
		If F_D6_F.Text <> strD6FirstNow Then
			F_F5_F.Text = F_D6_F.Text
			F_F5_L.Text = F_D6_S.Text
			Ram_disk_faddr.Text = F_D6_F.Text
			Ram_disk_size.Text = "00000000"
			strD6FirstNow = F_D6_F.Text
		End If
	End Sub

	Private Sub F_D6_S_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles F_D6_S.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub F_D6_S_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_D6_S.Leave
		F_D6_S.Text = VB.Right("00000000" & F_D6_S.Text, 8)
		' The same reset as for flash first, triggered by a change of flash last.
		If F_D6_S.Text <> strD6LastNow Then
			F_F5_F.Text = F_D6_F.Text
			F_F5_L.Text = F_D6_S.Text
			Ram_disk_faddr.Text = F_D6_F.Text
			Ram_disk_size.Text = "00000000"
			strD6LastNow = F_D6_S.Text
		End If
	End Sub

	Private Sub F_F5_F_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles F_F5_F.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub F_F5_F_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_F5_F.Leave
		F_F5_F.Text = VB.Right("00000000" & F_F5_F.Text, 8)
	End Sub

	Private Sub F_F5_L_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles F_F5_L.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub F_F5_L_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_F5_L.Leave
		F_F5_L.Text = VB.Right("00000000" & F_F5_L.Text, 8)
	End Sub

	Private Sub G_BSZ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles G_BSZ.KeyPress
		Dim Index As Short
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Index = G_BSZ.GetIndex(eventSender)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub G_BSZ_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles G_BSZ.Leave
		Dim Index As Short = G_BSZ.GetIndex(eventSender)
		' A blank size stays blank rather than becoming 00000000; the check treats both as no
		' size.
		If Len(G_BSZ(Index).Text) > 0 Then
			G_BSZ(Index).Text = VB.Right("00000000" & G_BSZ(Index).Text, 8)
		End If
	End Sub

	Private Sub G_STS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles G_STS.KeyPress
		Dim Index As Short
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Index = G_STS.GetIndex(eventSender)
		KeyAscii = Remote.data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub G_STS_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles G_STS.Leave
		Dim Index As Short = G_STS.GetIndex(eventSender)
		' A blank start stays blank, which both the check and the write-back treat as an unused
		' group.
		If Len(G_STS(Index).Text) > 0 Then
			G_STS(Index).Text = VB.Right("00000000" & G_STS(Index).Text, 8)
		End If
	End Sub

	Private Sub cmdMemoryConfigurationSetParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMemoryConfigurationSetParameter.Click
		' Controls are disabled while checking and writing, so the values cannot change midway;
		' they are enabled again on both the success and the failure path.
		EnableMemoryConfigurationWindowControl(False)
		Dim shtResult As Short = CHK_MemoryConfigurationWindowData()
		If shtResult = 0 Then
			SetMemoryConfigurationWindowDataToParameter()
			' Runs only after the window values have been written back into the parameters.
			Remote.Para_Execute()
			EnableMemoryConfigurationWindowControl(True)
			Me.Close()
		End If
		EnableMemoryConfigurationWindowControl(True)
	End Sub

	Private Sub cmdMemoryConfigurationCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMemoryConfigurationCancel.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Enables or disables the four input frames and both buttons together.
	''' </summary>
	Private Sub EnableMemoryConfigurationWindowControl(ByVal blnmode As Boolean)
		Frame9.Enabled = blnmode
		Frame10.Enabled = blnmode
		Frame7.Enabled = blnmode
		Frame31.Enabled = blnmode
		cmdMemoryConfigurationCancel.Enabled = blnmode
		cmdMemoryConfigurationSetParameter.Enabled = blnmode
	End Sub
End Class
