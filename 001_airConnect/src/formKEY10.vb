' A keypad form that sends hex digits, Escape and a few command characters to a device over the
' current COM_MODE link and echoes the replies into the Display text box. Each button click or
' keystroke sends one character through Send, then InputWait reads the answer and either appends
' it or looks for the "[D]", "%" and "[C]" markers. A timer also polls for data that arrives on
' its own and gathers it in Recv_Buffer. Both paths answer a marker with "@" and set or clear the
' shared Dummy_Cmd_Flag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class formKEY10
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the character just sent, then the reply read back. InputWait does nothing while it is
	''' empty.
	''' </summary>
	Dim dummy As String
	''' <summary>
	''' Gathers incoming text across timer ticks until a marker is found.
	''' </summary>
	Dim Recv_Buffer As String
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Display.Text = ""
        Me.Close()
    End Sub

	Private Sub InputKey(ByRef KeyAscii As Short)

		If Chr(KeyAscii) >= "a" And Chr(KeyAscii) <= "z" Then
			' Shifts lowercase letters to uppercase, e.g. "b" (98) + 65 - 97 = 66, which is "B".
			KeyAscii = KeyAscii + Asc("A") - Asc("a")
		End If
		
		' Only Escape (27), 0-9 and A-F are sent. Any other key beeps and leaves dummy empty, so
		' the InputWait that follows does nothing.
		If KeyAscii = 27 Or (Chr(KeyAscii) >= "0" And Chr(KeyAscii) <= "9") Or (Chr(KeyAscii) >= "A" And Chr(KeyAscii) <= "F") Then
			dummy = Chr(KeyAscii)
            Send(COM_MODE, dummy)
		Else
			Beep()
		End If
		
		
	End Sub
    Private Sub KEY10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        dummy = ""
        ' Keys not listed here leave dummy empty, so InputWait skips the read.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1
                dummy = "U"
            Case System.Windows.Forms.Keys.F2
                dummy = "V"
            Case System.Windows.Forms.Keys.PageUp
                dummy = " "
            Case System.Windows.Forms.Keys.PageDown
                dummy = "/"
            Case System.Windows.Forms.Keys.Space
                dummy = vbCr
            Case System.Windows.Forms.Keys.End
                Display.Text = ""
                Me.Close()
        End Select
        Send(COM_MODE, dummy)
        KeyCode = 0
        InputWait()


        
    End Sub

	Private Sub KEY10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        dummy = ""
        ' The extra parentheses pass a copy, so the uppercase change made by InputKey does not
        ' reach KeyAscii here.
        Me.InputKey((KeyAscii))
		
		InputWait()
		
		eventArgs.KeyChar = Chr(KeyAscii)
		' A zero KeyAscii marks the key as handled, so the form does not process it further.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub KEY10_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		' KeyPreview lets the form's key handlers see keystrokes before the focused control does.
		KeyPreview = True
		tmrRecv.Enabled = True
		Recv_Buffer = ""

		
	End Sub
	
	Private Sub InputWait()
		
		Dim Dummy_Cmd As Boolean
        Dim Result As Boolean
        Dim Pos As Integer
		
		Dummy_Cmd = False
		
		If dummy <> "" Then
			' Waits 200 ms for the device to answer before reading one reply.
			Call Sleep(200)
			Receive(COM_MODE, 1, dummy)
				
			' Replies that contain ESC are not shown.
			If InStr(dummy, Chr(&H1B)) = 0 Then
				If Len(dummy) = 1 Then
					' A one-character reply is shown only if it is a data character, not one of
					' the command keys.
					If dummy <> "U" And dummy <> "V" And dummy <> vbCr And dummy <> " " And dummy <> "/" Then
						Display.Text = Display.Text & dummy
					End If
				Else
					' Shows the reply from the first "[" onward. For example, "xx[D]12" (length 7,
					' "[" at 3) keeps the last 5 characters, "[D]12".
					Pos = InStr(dummy, "[")
					If Pos > 0 Then
						Display.Text = Display.Text & VB.Right(dummy, Len(dummy) - Pos + 1) & vbCrLf
					Else
						Display.Text = Display.Text & dummy & vbCrLf
					End If
					
					Recv_Buffer = dummy
					
					If InStr(Recv_Buffer, "[D]") <> 0 Then
						Dummy_Cmd = True
						Dummy_Cmd_Flag = True
						' Keeps only the text after "[D]": for "ab[D]12", 7 - 3 - 2 = 2, leaving
						' "12".
						Recv_Buffer = VB.Right(Recv_Buffer, Len(Recv_Buffer) - InStr(Recv_Buffer, "[D]") - 2)
					End If
					
					If InStr(Recv_Buffer, "%") <> 0 Then
						Dummy_Cmd = True
						' A "%" replaces the whole display with the text before it.
						Display.Text = VB.Left(Recv_Buffer, InStr(Recv_Buffer, "%") - 1)
						Recv_Buffer = ""
						Dummy_Cmd_Flag = False
					End If
					
					If InStr(Recv_Buffer, "[C]") <> 0 Then
						Dummy_Cmd = True
						Recv_Buffer = ""
						Dummy_Cmd_Flag = False
					End If
					
				End If
			End If
				
		End If
		
		
		' Sends one "@" acknowledgment, however many markers were found.
		If Dummy_Cmd = True Then
            Result = Send(COM_MODE, "@")
		End If
		
		' Moves the caret to the end so the newest text is in view.
		Display.SelectionStart = Len(Display.Text)
		
	End Sub
	
	Private Sub Key_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Key.Click
        Dim Index As Short = Key.GetIndex(eventSender)

        Dim RetStr As String
        Dim Result As Boolean

        ' The form and the timer are disabled while this exchange runs, so the timer does not poll
        ' at the same time.
        Me.Enabled = False
        tmrRecv.Enabled = False

        RetStr = ""
        If Dummy_Cmd_Flag = True Then
            Result = Dummy_Recv(RetStr)
            If Result = False Then
                Display.Text = VB.Left(RetStr, InStr(RetStr, "%") - 1)
            End If
        End If

        BufferClear(COM_MODE)
        BufferClear(COM_MODE)

        dummy = ""

        ' Index 23 is not passed to Send. Instead it calls Remote.Reset_ESC, then re-enables the
        ' form and timer and returns.
        Select Case Index
            Case 0 : dummy = "0"
            Case 1 : dummy = "1"
            Case 2 : dummy = "2"
            Case 3 : dummy = "3"
            Case 6 : dummy = "4"
            Case 7 : dummy = "5"
            Case 8 : dummy = "6"
            Case 9 : dummy = "7"
            Case 12 : dummy = "8"
            Case 13 : dummy = "9"
            Case 14 : dummy = "A"
            Case 15 : dummy = "B"
            Case 18 : dummy = "C"
            Case 19 : dummy = "D"
            Case 20 : dummy = "E"
            Case 21 : dummy = "F"
            Case 5 : dummy = vbCr
            Case 10 : dummy = " "
            Case 11 : dummy = "/"
            Case 16 : dummy = "U"
            Case 17 : dummy = "V"
            Case 23
                If COM_MODE = 1 Then
                    dummy = Chr(&H1B)
                Else
                    dummy = Chr(&H18)
                End If
            Case 22 : dummy = "W"
            Case 4 : dummy = "X"
        End Select
        If Index = 23 Then
            Remote.Reset_ESC()
            Me.Enabled = True
            tmrRecv.Enabled = True
            Exit Sub
        End If

        Send(COM_MODE, dummy)
        InputWait()

        Me.Enabled = True
        tmrRecv.Enabled = True
    End Sub
	
	Private Sub tmrRecv_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrRecv.Tick
		Dim RetString As String
		Dim RetValue As Boolean
		Dim ReadLen As Short
		
		On Error GoTo ErrCheck
		
		' Stops the timer for the length of the tick. ErrCheck restarts it on both the normal path
		' and the error path.
		tmrRecv.Enabled = False

		If COM_MODE = ETHERNET Then
			If Remote.WinSock1(socket_no).BytesReceived Then
				Remote.WinSock1(socket_no).GetData(RetString) 'データ受信
				BufferClear(COM_MODE)
			End If
		ElseIf COM_MODE = USB Then 
			' Uses a short receive timeout for the USB poll, then sets the timeout back
			' afterwards.
			airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
			RetValue = Receive(COM_MODE, 0, RetString)
			
			airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)
			
			If RetValue = False Then
				RetString = ""
			End If
		End If
		
		' Appends to the buffer so a marker split across two ticks is still found.
		Recv_Buffer = Recv_Buffer & RetString
		
		If InStr(Recv_Buffer, "[D]") <> 0 Then
			RetValue = Send(COM_MODE, "@")
			Dummy_Cmd_Flag = True
			Recv_Buffer = VB.Right(Recv_Buffer, Len(Recv_Buffer) - InStr(Recv_Buffer, "[D]") - 2)
		End If
		
		If InStr(Recv_Buffer, "%") <> 0 Then
			RetValue = Send(COM_MODE, "@")
			Display.Text = VB.Left(Recv_Buffer, InStr (Recv_Buffer, "%") - 1)
			Recv_Buffer = ""
			Dummy_Cmd_Flag = False
		End If
		
		If InStr(Recv_Buffer, "[C]") <> 0 Then
			RetValue = Send(COM_MODE, "@")
			Recv_Buffer = ""
			Dummy_Cmd_Flag = False
		End If
		
ErrCheck: 
		tmrRecv.Enabled = True
		
	End Sub
End Class
