' Drives the receipt station of an OPOS POS printer control from one form. Step16_Load opens,
' claims and enables the device, then registers Logo.bmp as bitmap 1. cmdSetPaperType_Click sends
' the chosen paper type through DirectIO and switches between the receipt buttons and the label
' button; the shared bPaperSettingFlag lets OPOSPOSPrinter1_StatusUpdateEvent reapply that switch
' on later status changes. The receipt handlers wrap their output in a transaction with an
' Abort/Retry/Ignore loop. cmdPrintLabel_Click composes a page-mode label using printBarCode.
' Step16_FormClosed reverses the Load sequence.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class Step16
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Stays False until cmdSetPaperType_Click gets a zero ResultCode from its DirectIO call; while
	''' it is False, an online status event does not touch the print buttons, Frame1 or Frame4.
	''' </summary>
	Private bPaperSettingFlag As Boolean
	
	''' <summary>
	''' Used only by Step16_Load between SetBitmap attempts; it blocks the calling thread, here the
	''' UI thread, for the given milliseconds.
	''' </summary>
	Private Declare Sub Sleep Lib "kernel32" (ByVal milliseconds As Integer)


#Region "Async-button clicked"
	''' <summary>
	''' Prints the same receipt as cmdPrint_Click, but with AsyncMode on, so the calls return before
	''' printing finishes and OutputCompleteEvent reports completion later. Every exit after
	''' AsyncMode is set turns it back off, and every exit after the wait cursor is shown restores
	''' the cursor. MarkFeed(4) is issued after the transaction begins here, whereas cmdPrint_Click
	''' issues it before.
	''' </summary>
	Private Sub cmdAsync_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAsync.Click
		Dim ESC As New VB6.FixedLengthString(1)
		Dim NowDate As String
		Dim RetryFlag As Boolean
		Dim barcode As String
		Dim msg As MsgBoxResult

		With OPOSPOSPrinter1
			If Not .CapRecPresent Then
				MsgBox("This Printer doesn't have Receipt Station.", MsgBoxStyle.Exclamation)
				Return
			End If

			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

			' ESC prefixes each escape sequence below; the one-character VB6.FixedLengthString
			' holds exactly ChrW(&H1B).
			ESC.Value = ChrW(&H1B)
			barcode = "4902720005074"
			RetryFlag = False

			'Start TransactionMode
			.AsyncMode = True
			' Opens a transaction, so the lines, barcode and mark feed below are buffered until
			' the transaction is ended with PTR_TP_NORMAL.
			.TransactionPrint(PTR_S_RECEIPT, PTR_TP_TRANSACTION)

			' Nothing has been queued yet, so on failure only AsyncMode and the cursor are undone.
			If .ResultCode <> 0 Then
				MsgBox("Cannot use a POS Printer.", MsgBoxStyle.Exclamation)
				.AsyncMode = False
				Me.Cursor = System.Windows.Forms.Cursors.Default
				Exit Sub
			End If

			'Feed forward for the mark sensor
			If .CapRecMarkFeed And 4 Then
				' CapRecMarkFeed is a set of bits tested with And; for example, a value of 5 gives
				' 5 And 4 = 4, which is non-zero, so MarkFeed(4) runs.
				.MarkFeed(4)
			End If

			' Each pass queues the whole receipt again. Only the ResultCode left by the last call
			' made in the pass decides success. Retry clears the queued output and starts another
			' pass. Abort clears it and sets RetryFlag. Ignore leaves the loop and keeps what was
			' queued.
			Do
				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|4Capple    $1.00" & vbLf)
				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|200uF")

				'Create barcode data
				NowDate = VB6.Format(Now, "mmmm dd,")
				' Joins the month name, the two-digit day and a comma with the four-digit year,
				' with no space between the comma and the year.
				NowDate = NowDate & VB6.Format(Now, "yyyy")

				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|N" & ESC.Value & "|bC" & ESC.Value & "|cABest if used by " & NowDate & vbLf)

				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|200uF")

				'Print Bar code
				If .CapRecBarCode Then
					' The bar width is a quarter of RecLineWidth; for example, 512 gives 128.
					.PrintBarCode(PTR_S_RECEIPT, barcode, 104, 500, .RecLineWidth / 4, -3, PTR_BC_TEXT_BELOW)
				End If


				' Bit 1 is tested before bit 8, so a printer reporting both, for example 9, feeds
				' with MarkFeed(1) only.
				If .CapRecMarkFeed And 1 Then
					.MarkFeed(1)
				ElseIf .CapRecMarkFeed And 8 Then
					.MarkFeed(8)
				End If

				If .ResultCode = 0 Then
					Exit Do
				End If

				msg = MsgBox("Fails to output to a printer" & vbCrLf & vbCrLf & "Retry?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)
				Select Case msg
					Case MsgBoxResult.Abort
						.ClearOutput()
						RetryFlag = True
						Exit Do

					Case MsgBoxResult.Retry
						.ClearOutput()

					Case MsgBoxResult.Ignore
						Exit Do

				End Select
			Loop

			' RetryFlag is True only after Abort, and in that case ending the transaction is
			' skipped entirely.
			If Not RetryFlag Then
				' Ending the transaction with PTR_TP_NORMAL submits the buffered receipt; on
				' failure the buffer is also cleared before exiting.
				.TransactionPrint(PTR_S_RECEIPT, PTR_TP_NORMAL)

				If .ResultCode <> 0 Then
					MsgBox("Cannot use a POS Printer.", MsgBoxStyle.Exclamation)
					.AsyncMode = False
					.ClearOutput()
					Me.Cursor = System.Windows.Forms.Cursors.Default
					Exit Sub
				End If

			End If

			'End asynchronous print mode
			.AsyncMode = False
		End With
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
#End Region

	''' <summary>
	''' Closing the form raises FormClosed, whose handler disables, releases and closes the device.
	''' </summary>
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub

	
#Region "Print-button clicked"
	''' <summary>
	''' Prints the same receipt as cmdAsync_Click, synchronously. MarkFeed(4) is issued before the
	''' transaction begins, and after the loop the handler waits on CtlState before ending the
	''' transaction.
	''' </summary>
	Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
		Dim ESC As New VB6.FixedLengthString(1)
		Dim NowDate As String
		Dim RetryFlag As Boolean
		Dim barcode As String
		Dim msg As MsgBoxResult

		With OPOSPOSPrinter1
			If Not .CapRecPresent Then
				MsgBox("This Printer doesn't have Receipt Station.", MsgBoxStyle.Exclamation)
				Return
			End If

			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

			ESC.Value = ChrW(&H1B)
			barcode = "4902720005074"
			RetryFlag = False

			If .CapRecMarkFeed And 4 Then
				.MarkFeed(4)
			End If

			'Start TransactionMode
			.TransactionPrint(PTR_S_RECEIPT, PTR_TP_TRANSACTION)

			' The transaction did not start, so only the cursor is restored; the MarkFeed(4)
			' already issued is not undone.
			If .ResultCode <> 0 Then
				MsgBox("Cannot use a POS Printer.", MsgBoxStyle.Exclamation)
				Me.Cursor = System.Windows.Forms.Cursors.Default
				Exit Sub
			End If

			'Print loop of the receipt
			Do
				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|4Capple    $1.00" & vbLf)
				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|200uF")

				'Create barcode data
				NowDate = VB6.Format(Now, "mmmm dd,")
				NowDate = NowDate & VB6.Format(Now, "yyyy")

				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|N" & ESC.Value & "|bC" & ESC.Value & "|cABest if used by " & NowDate & vbLf)

				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|200uF")

				'Print Bar code
				If .CapRecBarCode Then
					.PrintBarCode(PTR_S_RECEIPT, barcode, 104, 500, .RecLineWidth / 4, -3, PTR_BC_TEXT_BELOW)
				End If

				If .CapRecMarkFeed And 1 Then
					.MarkFeed(1)
				ElseIf .CapRecMarkFeed And 8 Then
					.MarkFeed(8)
				End If


				If .ResultCode = 0 Then
					Exit Do
				End If

				msg = MsgBox("Fails to output to a printer." & vbCrLf & vbCrLf & "Retry?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)
				Select Case msg
					Case MsgBoxResult.Abort
						.ClearOutput()
						RetryFlag = True
						Exit Do

					Case MsgBoxResult.Retry
						.ClearOutput()

					Case MsgBoxResult.Ignore
						Exit Do
				End Select
			Loop

			'End transactionmode
			If Not RetryFlag Then
				' Spins with no pause between reads until CtlState equals 2; the UI thread is held
				' here until the control reports that state.
				Do While .CtlState <> 2
				Loop

				' Submits the buffered receipt; on failure the buffered output is cleared and the
				' handler exits with the cursor restored.
				.TransactionPrint(PTR_S_RECEIPT, PTR_TP_NORMAL)

				If .ResultCode <> 0 Then
					MsgBox("Cannot use a POS Printer.", MsgBoxStyle.Exclamation)
					.ClearOutput()
					Me.Cursor = System.Windows.Forms.Cursors.Default
					Exit Sub
				End If

			End If
		End With
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
#End Region


#Region "PrintLabel-button clicked"
	''' <summary>
	''' Builds one label in page mode. It checks capabilities, uses PageModeDescriptor to decide
	''' whether rotated bitmaps and barcodes can be used, and sizes the print area from
	''' PageModeArea. It then places text, DirectIO rules, the logo, the store name and a barcode,
	''' prints the page and cuts. There is no transaction or retry loop, and only the result after
	''' PageModePrint(3) is checked.
	''' </summary>
	Private Sub cmdPrintLabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintLabel.Click
		Dim BarCodeExist, BmExist As Boolean
		Dim ESC As New VB6.FixedLengthString(1)
		Dim NowTime As String
		Dim str, str1, x, y As String
		Dim o_x As Short
		Dim o_y As Short
		Dim NewX As Integer
		Dim SetDirectPrint As Integer
		Dim PageDescriptor As Integer
		Dim dest() As Integer
		' ReDim dest(2) gives three elements, indexes 0 to 2, matching the values 4, 8 and 16
		' assigned below.
		ReDim dest(2)

		With OPOSPOSPrinter1
			ESC.Value = ChrW(&H1B)
			NowTime = VB6.Format(Now, "mmmm dd, yyyy  AM/PM h:mm")

			dest(0) = 4
			dest(1) = 8
			dest(2) = 16

			If Not .CapRecPresent Then
				MsgBox("This Printer doesn't have Receipt Station.", MsgBoxStyle.Exclamation)
				Return
			End If

			' Page mode is required for everything below; without it the handler returns before
			' any feed is issued.
			If Not .CapRecPageMode Then
				MsgBox("This printer doesn't have a PageMode printing function.", MsgBoxStyle.Exclamation)
				Return
			End If

			'Mark feed ahpge to cut
			If .CapRecMarkFeed And 4 Then
				.MarkFeed(4)
			End If

			.PageModeStation = PTR_S_RECEIPT
			'Receipt station is set to the station of page mode printing

			'make type of label enable to search
			BmExist = False
			PageDescriptor = .PageModeDescriptor
			' Decomposes PageModeDescriptor greedily from the largest value down. For 12: 16 <= 12
			' fails; 8 <= 12 leaves 4 and runs the barcode check; 4 <= 4 leaves 0 and runs the
			' bitmap check. A matched 16 has no Case and changes nothing. Bits above 16 are not
			' removed first, so 40 would be read as 16, 8 and 4. Bits below 4 stay in the
			' remainder and are ignored.
			For loop1 As Integer = 2 To 0 Step -1
				If dest(loop1) <= PageDescriptor Then
					PageDescriptor = PageDescriptor - dest(loop1)

					Select Case (loop1)
						'permit to search Bitmap
						Case (0)
							' The logo is used only when the bitmap rotation list contains "R90";
							' otherwise BmExist stays False and no logo is printed.
							If .CapRecBitmap Then
								If InStr(.RecBitmapRotationList, "R90") <> 0 Then
									BmExist = True
								End If
							End If

							'permit to search Barcode
						Case (1)

							' BarCodeExist is never assigned before this point; as a local Boolean
							' it starts False, so printBarCode runs only when this test passes.
							If .CapRecBarCode Then
								If InStr(.RecBarCodeRotationList, "R90") <> 0 Then
									BarCodeExist = True
								End If
							End If

					End Select
				End If
			Next loop1

			'----------------------------------------------------------------
			'Set article in the label
			'----------------------------------------------------------------
			.PageModePrintArea = "0,0,0,0"

			.PageModeHorizontalPosition = 0
			.PageModeVerticalPosition = 0

			'Page mode label printing
			.PageModePrintDirection = 1

			'Calculate page mode area to set the next print-area property
			str1 = .PageModeArea

			' PageModeArea is read as "x,y" and split at the first comma; for example,
			' "5120,20000" gives x "5120" and y "20000". If there is no comma, NewX is 0 and Mid
			' with a length of -1 raises an exception.
			NewX = InStr(str1, ",")
			x = Mid(str1, 1, NewX - 1)
			y = Mid(str1, NewX + 1)


			'Change to use LabelLine, if printing that it's possible to acquire label length from posprinter, and page mode information acquired from .pagemodeprintarea.

			y = VB.Str(2200) 'Set to 40mm if TMP60P is 4inch printer.
			' The y read from PageModeArea is discarded. VB.Str adds a leading space to a positive
			' number, so with x "5120" the area string is "0,0,5120, 2200".
			str1 = "0,0," & x & "," & y

			.PageModePrintArea = str1

			' Comes after the area, start position and direction are set and before any content;
			' everything queued after it is followed by PageModePrint(3), or by PageModePrint(4)
			' on failure.
			.PageModePrint(1)


			'Define print area taking account of margin.
			o_x = Int(x) - 10
			' Int parses the strings under Option Strict Off; x "5120" gives o_x 5110, and y "
			' 2200" gives o_y 2180. These values feed the DirectIO(651) area and the width of the
			' row-4 rule below.
			o_y = Int(y) - 20
			'o_x = cut position - 6mm(Label) - 4mm(Modify or margin)
			'o_y = margin

			'Adjust print-area taking account of margin
			str1 = "0,0," & VB.Str(o_x) & "," & VB.Str(o_y)

			' SetDirectPrint is set again before each DirectIO call because DirectIO takes its
			' data argument by reference.
			SetDirectPrint = 3
			.DirectIO(651, SetDirectPrint, str1)

			'String ! "000,000,XXX,YYY" (X~: posprinter, Y~ margin)


			'----------------------------------------------------------------
			'Set article
			'----------------------------------------------------------------

			.PageModeHorizontalPosition = 150
			.PageModeVerticalPosition = 100
			.PrintNormal(PTR_S_RECEIPT, "Item")

			' Row n is placed at RecLineSpacing * n + 100; for example, with RecLineSpacing 300
			' the four captions land at 100, 400, 700 and 1000.
			.PageModeVerticalPosition = (.RecLineSpacing * 1) + 100
			.PrintNormal(PTR_S_RECEIPT, "Price")

			.PageModeVerticalPosition = (.RecLineSpacing * 2) + 100
			.PrintNormal(PTR_S_RECEIPT, "Tax(5%)")

			.PageModeVerticalPosition = (.RecLineSpacing * 3) + 100
			.PrintNormal(PTR_S_RECEIPT, "Total")

			'----------------------------------------------------------------
			'Set Price and tax
			'----------------------------------------------------------------

			Dim x1 As Short
			Dim x2 As Short
			Dim y1 As Short

			' x1 and x2 are the column positions: values are printed at x1 + 100 = 1300, and the
			' last two DirectIO strings use x1 and x2. The Short variables hold these values and
			' RecLineSpacing * 4 only while that product stays below 32768.
			x1 = 1200
			x2 = 2100

			.PageModeHorizontalPosition = x1 + 100
			.PageModeVerticalPosition = 100
			.PrintNormal(PTR_S_RECEIPT, "Apple")

			' y1 leaves out the 100 added to text positions, so each rule string carries
			' RecLineSpacing * n while that row's text sits at RecLineSpacing * n + 100.
			y1 = .RecLineSpacing * 1
			'Column 
			.PageModeVerticalPosition = y1 + 100
			.PrintNormal(PTR_S_RECEIPT, "$1.00")


			' With RecLineSpacing 300 this builds "0, 300, 2100, 300"; VB.Str puts a space before
			' each positive number, and the second and fourth values are equal.
			str = "0," & VB.Str(y1) & "," & VB.Str(x2) & "," & VB.Str(y1)
			'String ! "000,000,XXX,YYY" (X~:width, Y~:height)

			SetDirectPrint = 1
			.DirectIO(650, SetDirectPrint, str)


			'Setting Line (different specified methods
			' from ESC type Line setting)
			' specified method
			'----------------------------------------------------------------
			y1 = .RecLineSpacing * 2
			.PageModeVerticalPosition = y1 + 100
			.PrintNormal(PTR_S_RECEIPT, "$0.05")

			str = "0," & VB.Str(y1) & "," & VB.Str(x2) & "," & VB.Str(y1)
			' String ! "000,000,XXX,YYY" (X~:width, Y~:height)

			SetDirectPrint = 1
			.DirectIO(650, SetDirectPrint, str)

			'----------------------------------------------------------------

			y1 = .RecLineSpacing * 3

			.PageModeVerticalPosition = y1 + 100
			.PrintNormal(PTR_S_RECEIPT, "$1.05")

			str = "0," & VB.Str(y1) & "," & VB.Str(x2) & "," & VB.Str(y1)
			' String ! "000,000,XXX,YYY" (X~:width, Y~:height)

			SetDirectPrint = 1
			.DirectIO(650, SetDirectPrint, str)

			'Set line as a specified print-area.
			'----------------------------------------------------------------

			y1 = .RecLineSpacing * 4
			.PageModeVerticalPosition = y1 + 100

			' Follows the same pattern at row 4, but ends at o_x instead of x2 and is sent with
			' SetDirectPrint 2 instead of 1.
			str = "0," & VB.Str(y1) & "," & VB.Str(o_x) & "," & VB.Str(y1)
			' String ! "000,000,000,YYY" (X~:width, Y~:height)

			SetDirectPrint = 2
			.DirectIO(650, SetDirectPrint, str)


			' These two strings keep the first and third values equal (x1, then x2) and run the
			' second and fourth from 0 to y1, the reverse of the strings above; for example, "
			' 1200,0, 1200, 1200" with RecLineSpacing 300.
			str = VB.Str(x1) & ",0," & VB.Str(x1) & "," & VB.Str(y1)
			SetDirectPrint = 2
			.DirectIO(650, SetDirectPrint, str)

			str = VB.Str(x2) & ",0," & VB.Str(x2) & "," & VB.Str(y1)
			SetDirectPrint = 2
			.DirectIO(650, SetDirectPrint, str)

			'----------------------------------------------------------------
			'Print a logo, bar code, and character data.
			'----------------------------------------------------------------
			.PageModeVerticalPosition = (.RecLineSpacing * 4) + 100
			.PageModeHorizontalPosition = 150

			' Logo.bmp is read from the application directory here at print time, separately from
			' the copy registered in Step16_Load.
			If BmExist Then
				.PrintBitmap(PTR_S_RECEIPT, My.Application.Info.DirectoryPath & "\Logo.bmp", .RecLineWidth / 10, -1)
			End If

			.PageModeVerticalPosition = (.RecLineSpacing * 4) + 200
			.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|2C" & ESC.Value & "|cAOPOS Store")

			If BarCodeExist Then
				' The position is set here because printBarCode sets only the symbol parameters,
				' not the page-mode position.
				.PageModeHorizontalPosition = 2300
				.PageModeVerticalPosition = 500
				Call printBarCode()
			End If
			'Make the specified data to read in the buffer
			'----------------------------------------------------------------
			.PageModePrint(3)


			'----------------------------------------------------------------
			If .ResultCode = 0 Then
				' This ResultCode is the one from PageModePrint(3); the cut happens only on
				' success and only if the printer reports a cutter.
				If .CapRecPapercut Then
					.CutPaper(100)
				End If
			Else
				MsgBox("Cannot use a POS Printer" & _
				vbCrLf & "ResultCode = " & .ResultCode & vbCrLf & "ResultCodeExtended = " & .ResultCodeExtended, MsgBoxStyle.Critical, "Label Printing")

				' On failure PageModePrint(4) replaces the cut; the mark feed below runs on both
				' paths.
				.PageModePrint(4)
			End If

			'Mark feed ahpge to cut
			'----------------------------------------------------------------
			If .CapRecMarkFeed And 1 Then
				.MarkFeed(1)
			ElseIf .CapRecMarkFeed And 8 Then
				.MarkFeed(8)
			End If

		End With
	End Sub
#End Region



#Region "PrintReceipt-button clicked"
	''' <summary>
	''' Prints the receipt rotated, inside a transaction. A rotation list containing "L90" adds 8192
	''' for bitmaps and 4096 for barcodes, so with both the RotatePrint argument is 258 + 12288 =
	''' 12546, and with neither it is 258. Unlike the other receipt handlers, the cursor is never
	''' changed, and the CtlState wait and the transaction end also run after Abort.
	''' </summary>
	Private Sub cmdReceipt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReceipt.Click
		Dim barcode As String
		Dim ESC As New VB6.FixedLengthString(1)
		Dim BMExist As Boolean
		Dim BCExist As Boolean
		Dim RotateVal As Integer
		Dim RetryFlag As Boolean
		Dim LineSpacing, LineHeight As Integer
		Dim Msg As MsgBoxResult

		Dim str As String

		'Verify if the printer has the print station.
		If Not OPOSPOSPrinter1.CapRecPresent Then
			MsgBox("This Printer doesn't have Receipt Station.", MsgBoxStyle.Exclamation)
			Return
		End If

		'Check if the printer can use rotating print
		If Not OPOSPOSPrinter1.CapRecLeft90 Then
			MsgBox("This printer does not have a rotation printing function.", MsgBoxStyle.Exclamation)
			Return
		End If

		'-----------------------------------------------------------------------------------------
		'In standard printing, rotating print is regarded as the last operation.
		'So always use the specified rotating location to do the prints.
		'Get bitmap rotative print and Bar code rotative print resources to be used in print and do it after.
		'-----------------------------------------------------------------------------------------
		'Initialize the variable flags with respect to rotational direction.
		RotateVal = 0
		BMExist = False
		BCExist = False

		With OPOSPOSPrinter1
			'Adjust rotational direction.
			'Resource of bitmap enable to rotate printing with L90
			If .CapRecBitmap Then
				If InStr(.RecBitmapRotationList, "L90") <> 0 Then
					RotateVal = RotateVal + 8192
					BMExist = True
				End If
			End If

			'Resource of barcode enable to rotate printing with L90
			If .CapRecBarCode Then
				If InStr(.RecBarCodeRotationList, "L90") <> 0 Then
					RotateVal = RotateVal + 4096
					BCExist = True
				End If
			End If
		End With


		ESC.Value = ChrW(&H1B)
		RetryFlag = False
		' An eight-digit value, printed below with symbol 103 and a third of RecLineWidth as its
		' width.
		barcode = "49027200"


		With OPOSPOSPrinter1
			If .CapRecMarkFeed And 4 Then
				.MarkFeed(4)
			End If

			.TransactionPrint(PTR_S_RECEIPT, PTR_TP_TRANSACTION)

			' After a failed TransactionPrint the handler returns without ClearOutput, and the
			' MarkFeed(4) issued above is not undone.
			If .ResultCode <> 0 Then
				MsgBox("Cannot use a POS Printer.", MsgBoxStyle.Exclamation)
				Return
			End If

			' Every line queued in the loop falls inside this rotated section. The RotatePrint
			' call with 1 after the loop is made whether the loop succeeded or was aborted or
			' ignored.
			.RotatePrint(PTR_S_RECEIPT, 258 + RotateVal)

			Do
				' The spacing and height are read on each pass, so the values restored after the
				' transaction are those read at the start of the last pass.
				LineSpacing = .RecLineSpacing
				LineHeight = .RecLineHeight

				' ESC|1B is sent only when the printer supports bitmaps; its 1 matches the bitmap
				' number passed to SetBitmap in Step16_Load.
				If .CapRecBitmap Then
					'Print LF with smallest line spacing
					.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|1B")
				End If

				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|4C" & ESC.Value & "|bC" & "apple" & vbCrLf)
				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|2uC" & ESC.Value & "|4C" & "$1.00" & vbCrLf)
				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|600uF")

				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|NBest if used " & vbLf)
				.PrintNormal(PTR_S_RECEIPT, "by" & vbLf)

				' The date is sent as two lines: the month name with day and comma, then the year.
				str = VB6.Format(Now, "mmmm dd,")
				.PrintNormal(PTR_S_RECEIPT, str & vbLf)

				str = VB6.Format(Now, "yyyy")
				.PrintNormal(PTR_S_RECEIPT, str & vbLf)

				.PrintNormal(PTR_S_RECEIPT, ESC.Value & "|600uF")

				'print barcode
				If .CapRecBarCode Then
					.PrintBarCode(PTR_S_RECEIPT, barcode, 103, 500, .RecLineWidth / 3, -3, PTR_BC_TEXT_BELOW)
				End If

				' As in the other handlers, only the ResultCode of the last call in the pass is
				' checked.
				If .ResultCode = 0 Then
					Exit Do
				End If

				Msg = MsgBox("Fails to output to a printer." & vbCrLf & vbCrLf & "Retry?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)
				Select Case Msg
					Case MsgBoxResult.Abort
						.ClearOutput()
						RetryFlag = True
						Exit Do

					Case MsgBoxResult.Retry
						.ClearOutput()

					Case MsgBoxResult.Ignore
						Exit Do

				End Select
			Loop

			.RotatePrint(PTR_S_RECEIPT, 1)

			' After Abort, both the mark feed and the error dialog are skipped; otherwise the
			' ResultCode tested here is the one from the RotatePrint call with 1.
			If Not RetryFlag Then
				If .ResultCode = 0 Then
					'Mark feed ahpge to cut
					If .CapRecMarkFeed And 1 Then
						.MarkFeed(1)
					ElseIf .CapRecMarkFeed And 8 Then
						.MarkFeed(8)
					End If
				Else
					MsgBox("Cannot use a POS Printer" & vbCrLf & "ResultCode = " & .ResultCode & vbCrLf & "ResultCodeExtended = " & .ResultCodeExtended, MsgBoxStyle.OkOnly, "Print Receipt")
					.ClearOutput()
				End If


			End If

			' This wait runs even after Abort; it has no pause and no exit other than CtlState
			' reaching 2.
			Do While .CtlState <> 2
			Loop

			' The transaction is ended on every path. Both branches restore the spacing and height
			' saved in the loop, and the failure branch also clears output.
			.TransactionPrint(PTR_S_RECEIPT, PTR_TP_NORMAL)
			If .ResultCode <> 0 Then
				MsgBox("Cannot use a POS Printer.", MsgBoxStyle.Exclamation)
				.RecLineSpacing = LineSpacing
				.RecLineHeight = LineHeight
				'Clear output
				.ClearOutput()
			Else
				.RecLineSpacing = LineSpacing
				.RecLineHeight = LineHeight
			End If

		End With
	End Sub
#End Region

	
	''' <summary>
	''' Sends the chosen type and its six parameters as one comma-separated string through
	''' DirectIO(700). For optReceipt, Str(48) is " 48", so w is " 48,0,0,0,0,0,6000", trimmed to
	''' "48,0,0,0,0,0,6000". With no option checked, type is 0, para is Nothing and w becomes "0,";
	''' a successful call then sets the flag but matches neither enabling branch.
	''' </summary>
	Private Sub cmdSetPaperType_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetPaperType.Click
		Dim type As Short
		Dim para As String
		Dim w As String
		Dim dummy As Integer

		' The four tests are independent, so if several options were checked the last one in this
		' order would win.
		If optReceipt.Checked = True Then
			type = 48
			para = "0,0,0,0,0,6000"
		End If

		If optBMReceipt.Checked = True Then
			type = 51
			para = "0,250,-250,0,0,6000"
		End If

		If optLabel.Checked = True Then
			type = 49
			para = "0,150,250,0,-150,6000"
		End If

		If optBMLabel.Checked = True Then
			type = 50
			para = "0,150,250,0,-150,6000"
		End If

		w = Str(type) & "," & para

		w = Trim(w)

		Call OPOSPOSPrinter1.DirectIO(700, dummy, w)

		If OPOSPOSPrinter1.ResultCode <> 0 Then
			MsgBox("Failed to get the paper's information.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		' Set only after a zero ResultCode; OPOSPOSPrinter1_StatusUpdateEvent reads it to reapply
		' the button layout below from the checked option.
		bPaperSettingFlag = True

		' 49 and 50 come from optLabel and optBMLabel, and 48 and 51 from optReceipt and
		' optBMReceipt, so the split here matches the option tests in StatusUpdateEvent.
		If type = 49 Or type = 50 Then
			cmdPrint.Enabled = False
			cmdAsync.Enabled = False
			cmdReceipt.Enabled = False
			Frame1.Enabled = False
			cmdPrintLabel.Enabled = True
			Frame4.Enabled = True
		ElseIf type = 48 Or type = 51 Then
			cmdPrint.Enabled = True
			cmdAsync.Enabled = True
			cmdReceipt.Enabled = True
			Frame1.Enabled = True
			cmdPrintLabel.Enabled = False
			Frame4.Enabled = False
		End If
	End Sub


#Region "OPOSPOSPrinter1_ErrorEvent"
	''' <summary>
	''' Shows the result codes and sets pErrorResponse to 12 only when the user chooses Cancel; on
	''' OK the response keeps the value the control passed in.
	''' </summary>
	Private Sub OPOSPOSPrinter1_ErrorEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxOposPOSPrinter_CCO._IOPOSPOSPrinterEvents_ErrorEventEvent) Handles OPOSPOSPrinter1.ErrorEvent
		Dim res As MsgBoxResult

		res = MsgBox("Printer Error." & vbCrLf & vbCrLf & "ResultCode = " & eventArgs.resultCode & vbCrLf & "ResultCodeExtended = " & eventArgs.resultCodeExtended, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information)

		If res = MsgBoxResult.Cancel Then
			eventArgs.pErrorResponse = 12
		End If

	End Sub
#End Region

#Region "OPOSPOSPrinter1_OutputCompleteEvent"
	''' <summary>
	''' Fires for output queued asynchronously, so in this form it follows the transaction submitted
	''' by cmdAsync_Click.
	''' </summary>
	Private Sub OPOSPOSPrinter1_OutputCompleteEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxOposPOSPrinter_CCO._IOPOSPOSPrinterEvents_OutputCompleteEventEvent) Handles OPOSPOSPrinter1.OutputCompleteEvent

		'The ASYNC print process is complete
		MsgBox("Complete printing", MsgBoxStyle.Information)
	End Sub
#End Region


#Region "OPOSPOSPrinter1_StatusUpdateEvent"
	''' <summary>
	''' Recomputes the enabled state of the controls on every status event. Data values 11 and 24
	''' count as offline; any other value counts as online. Online with a receipt station re-enables
	''' the paper-type controls and, once bPaperSettingFlag is set, the buttons for the checked
	''' paper option; otherwise everything except cmdExit is disabled.
	''' </summary>
	Private Sub OPOSPOSPrinter1_StatusUpdateEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxOposPOSPrinter_CCO._IOPOSPOSPrinterEvents_StatusUpdateEventEvent) Handles OPOSPOSPrinter1.StatusUpdateEvent
		Dim OnlineFlag As Boolean

		OnlineFlag = True
		Select Case eventArgs.data
			Case 11
				OnlineFlag = False
			Case 24
				OnlineFlag = False
		End Select
		With OPOSPOSPrinter1
			If .CapRecPresent And OnlineFlag Then
				If bPaperSettingFlag Then
					If optReceipt.Checked Or optBMReceipt.Checked Then
						cmdPrint.Enabled = True
						cmdAsync.Enabled = True
						cmdReceipt.Enabled = True
						Frame1.Enabled = True
						cmdPrintLabel.Enabled = False
						Frame4.Enabled = False
					ElseIf optLabel.Checked Or optBMLabel.Checked Then
						cmdPrint.Enabled = False
						cmdAsync.Enabled = False
						cmdReceipt.Enabled = False
						Frame1.Enabled = False
						cmdPrintLabel.Enabled = True
						Frame4.Enabled = True
					End If

				End If
				Frame2.Enabled = True
				cmdSetPaperType.Enabled = True
				optReceipt.Enabled = True
				optLabel.Enabled = True
				optBMReceipt.Enabled = True
				optBMLabel.Enabled = True
			Else
				cmdPrint.Enabled = False
				cmdAsync.Enabled = False
				cmdReceipt.Enabled = False
				Frame1.Enabled = False
				Frame2.Enabled = False
				cmdSetPaperType.Enabled = False
				optReceipt.Enabled = False
				optLabel.Enabled = False
				optBMReceipt.Enabled = False
				optBMLabel.Enabled = False
				cmdPrintLabel.Enabled = False
				Frame4.Enabled = False
			End If

			' Runs after both branches, so cmdReceipt stays disabled whenever either 90-degree
			' rotation is missing, although cmdReceipt_Click itself checks only CapRecLeft90.
			If (Not .CapRecLeft90) Or (Not .CapRecRight90) Then
				cmdReceipt.Enabled = False
			End If
		End With
		' Enabled on every status so the form can always be closed.
		cmdExit.Enabled = True
	End Sub
#End Region

#Region "OPOSPOSPrinter1_DirectIOEvent"
	''' <summary>
	''' Handles only event number 111, by asking the user to remove the label; other numbers are
	''' ignored.
	''' </summary>
	Private Sub OPOSPOSPrinter1_DirectIOEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxOposPOSPrinter_CCO._IOPOSPOSPrinterEvents_DirectIOEventEvent) Handles OPOSPOSPrinter1.DirectIOEvent

		Select Case eventArgs.eventNumber
			Case 111
				MsgBox("Remove the label.", MsgBoxStyle.Exclamation)
		End Select

	End Sub
#End Region

#Region "Step16_Load"
	''' <summary>
	''' Runs Open, ClaimDevice and DeviceEnabled in that order, each checked before the next; any
	''' failure jumps to DisableControls, which leaves only cmdExit usable. On success it sets the
	''' mapping mode, registers the logo and asks for the paper type.
	''' </summary>
	Private Sub Step16_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim param As Integer
		Dim cnt As Integer
		Dim ctl As Object

		bPaperSettingFlag = False
		With OPOSPOSPrinter1
			.Open("Unit1")

			If .ResultCode <> 0 Then
				MsgBox("Fails to open the device.")
				GoTo DisableControls
			End If

			' Waits up to 1000 milliseconds to claim the device.
			.ClaimDevice(1000)

			If .ResultCode <> 0 Then
				MsgBox("Fails to claim the device.")
				GoTo DisableControls
			End If

			.DeviceEnabled = True

			If .ResultCode <> 0 Then
				MsgBox("Disable to use the device.")
				GoTo DisableControls
			End If

			' MapMode 4 sets the unit for every position, width and feed value the handlers pass,
			' including the literals 150, 2200 and 2300 in cmdPrintLabel_Click.
			.MapMode = 4
			.RecLetterQuality = True

			If .CapRecBitmap Then
				' Makes up to five SetBitmap attempts. Only ResultCode 106 together with
				' ResultCodeExtended 10019 waits one second and retries; any other result ends the
				' loop. If all five attempts return that pair, the form has slept five seconds,
				' ResultCode is still non-zero and the controls are disabled.
				For cnt = 0 To 4
					'Convert BMP data
					.SetBitmap(1, PTR_S_RECEIPT, My.Application.Info.DirectoryPath & "\Logo.bmp", .RecLineWidth / 2, -2)

					If .ResultCode = 106 And .ResultCodeExtended = 10019 Then
						Sleep(1000)
					Else
						Exit For
					End If
				Next

				If .ResultCode <> 0 Then
					MsgBox("Fails to set bitmap.")
					GoTo DisableControls
				End If
			End If

			' Uses the same rotation test as StatusUpdateEvent, which reapplies it on every status
			' change.
			If (Not .CapRecLeft90) Or (Not .CapRecRight90) Then
				cmdReceipt.Enabled = False
			End If

			param = 1
			Call .DirectIO(750, param, "")
		End With

		MsgBox("First, specify the paper's type.", MsgBoxStyle.Exclamation)
		Exit Sub

DisableControls:
		' Me.Controls holds only the form's direct children, so controls inside frames become
		' unusable through their disabled frame. Name and Enabled are read late-bound, which
		' Option Strict Off allows, and the printer control is skipped by its name.
		For Each ctl In Me.Controls

			If ctl.Name <> "OPOSPOSPrinter1" Then
				ctl.Enabled = False
			End If
		Next ctl
		' Re-enabled after the loop because the loop disabled it with the rest.
		cmdExit.Enabled = True
	End Sub
#End Region

	''' <summary>
	''' Disables, releases and closes in the reverse of the Load order, whether or not Load
	''' succeeded, and checks no ResultCode.
	''' </summary>
	Private Sub Step16_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

		With OPOSPOSPrinter1
			.DeviceEnabled = False
			.ReleaseDevice()
			.Close()
		End With

	End Sub

#Region "Check status change of OptBMLabel"
	Private Sub optBMLabel_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBMLabel.CheckedChanged
		If eventSender.Checked Then
			Dim para As Object
			para = "0,150,250,0,-150,6000"
		End If
	End Sub
#End Region

#Region "Check status change of OptBMReceipt"
	Private Sub optBMReceipt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBMReceipt.CheckedChanged
		If eventSender.Checked Then
			Dim para As Object
			para = "0,250,-250,0,0,6000"
		End If
	End Sub
#End Region

#Region "Check status change of OptLabel"
	Private Sub optLabel_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLabel.CheckedChanged
		If eventSender.Checked Then
			Dim para As Object
			para = "0,150,250,0,-150,6000"
		End If
	End Sub
#End Region

#Region "Check status change of OptReceipt"
	Private Sub optReceipt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optReceipt.CheckedChanged
		If eventSender.Checked Then
			Dim para As Object
			para = "0,0,0,0,0,6000"
		End If
	End Sub
#End Region


#Region "BarcodePrint-Sub procedure"
	''' <summary>
	''' Prints one barcode at the current page-mode position. BarCodeSymbol is fixed at 104, so the
	''' call made is the one for "4902720005074" with height 450, width RecLineWidth / 4, alignment
	''' -1 and text below. Cases with maxHeight added put buf, "1A2B3C4D5E\|", in front of the data.
	''' </summary>
	Private Sub printBarCode()
		Dim BarCodeHeight As Short
		Dim BarCodeWidth As Short
		Dim HRIPos As Short
		Dim maxHeight As Integer
		Dim buf As String
		Dim term As String
		Dim BarCodeSymbol As Integer

		'Set Maximum height
		maxHeight = 13172736
		'Set Separate String
		term = "\" & "|"

		'Set Data(String Fromat enable to make CodeType as Functional Character) 
		buf = "1A2B3C4D5E" & term

		With OPOSPOSPrinter1

			'Bar Code Height
			BarCodeHeight = 450

			'Bar Code Width
			BarCodeWidth = .RecLineWidth / 4

			'Alignment
			HRIPos = -1

			BarCodeSymbol = 104

			Select Case BarCodeSymbol
				Case 103
					.PrintBarCode(PTR_S_RECEIPT, "4902720", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 104
					.PrintBarCode(PTR_S_RECEIPT, "4902720005074", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 120
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 109
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 108
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 110
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 123
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 101
					.PrintBarCode(PTR_S_RECEIPT, "012345678905", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 102
					.PrintBarCode(PTR_S_RECEIPT, "123456", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 107
					.PrintBarCode(PTR_S_RECEIPT, "A1234A", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 106
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 202
					.PrintBarCode(PTR_S_RECEIPT, "", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 501
					.PrintBarCode(PTR_S_RECEIPT, "", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 502
					.PrintBarCode(PTR_S_RECEIPT, "1A2B3C4D5E", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 503
					.PrintBarCode(PTR_S_RECEIPT, "1A2B3C4D5E", BarCodeSymbol, 1000, 1000, HRIPos, PTR_BC_TEXT_BELOW)

				Case 201
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 504
					.PrintBarCode(PTR_S_RECEIPT, "1A2B3C4D5E", BarCodeSymbol, 1000, 1000, HRIPos, PTR_BC_TEXT_BELOW)

				Case 505
					.PrintBarCode(PTR_S_RECEIPT, "1A2B3C4D5E", BarCodeSymbol, 1000, 1000, HRIPos, PTR_BC_TEXT_BELOW)

				Case 131
					.PrintBarCode(PTR_S_RECEIPT, "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 506
					.PrintBarCode(PTR_S_RECEIPT, "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 508
					.PrintBarCode(PTR_S_RECEIPT, "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 509
					.PrintBarCode(PTR_S_RECEIPT, "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 132
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 507
					.PrintBarCode(PTR_S_RECEIPT, "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 510
					.PrintBarCode(PTR_S_RECEIPT, "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				' For example, 103 + maxHeight is 13172839, and this Case sends
				' "1A2B3C4D5E\|4902720".
				Case 103 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "4902720", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 104 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "4902720005074", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 120 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 101 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "012345678905", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 102 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "123456", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 131 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 132 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 506 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 508 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 509 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 507 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234567890123", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				Case 510 + maxHeight
					.PrintBarCode(PTR_S_RECEIPT, buf & "1234", BarCodeSymbol, BarCodeHeight, BarCodeWidth, HRIPos, PTR_BC_TEXT_BELOW)

				' A symbol that no Case lists shows a message and prints nothing.
				Case Else
					MsgBox("Unable to print the specified barcode.", MsgBoxStyle.Exclamation)
			End Select

			' A failure is reported here but not passed back to cmdPrintLabel_Click, whose own
			' check comes after PageModePrint(3).
			If .ResultCode <> 0 Then
				MsgBox("Failed BarCode Printing.", MsgBoxStyle.Exclamation)
			End If

		End With
	End Sub
#End Region

End Class
