' Stand-in for the printer's OPOS control (AxOposPOSPrinter_CCO.AxOPOSPOSPrinter), which Step16 places on its form.
' The printer is a device and is not rebuilt: this control plays a 58 mm receipt and label printer with a cutter
' and a mark sensor, in metric units (MapMode 4), with only the members that Step16 calls. What it prints goes to
' standard output, one line an item. It answers only to the logical device name in the environment variable
' POSPRINTER_DEVICE_NAME, and takes the person at the printer's "cover open", "cover close", "paper empty" and
' "paper ok" from standard input.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Namespace AxOposPOSPrinter_CCO
	Public Class AxOPOSPOSPrinter
		Inherits Control
		Implements System.ComponentModel.ISupportInitialize

		Private Const ReceiptStation As Integer = 2

		Public Event ErrorEvent(ByVal sender As Object, ByVal e As _IOPOSPOSPrinterEvents_ErrorEventEvent)
		Public Event OutputCompleteEvent(ByVal sender As Object, ByVal e As _IOPOSPOSPrinterEvents_OutputCompleteEventEvent)
		Public Event StatusUpdateEvent(ByVal sender As Object, ByVal e As _IOPOSPOSPrinterEvents_StatusUpdateEventEvent)
		Public Event DirectIOEvent(ByVal sender As Object, ByVal e As _IOPOSPOSPrinterEvents_DirectIOEventEvent)

		Private ReadOnly context As SynchronizationContext = SynchronizationContext.Current
		Private claimed, isEnabled, inTransaction, labelNotice, pagePrinted, coverOpen, paperEmpty As Boolean
		Private paperType, rotation As Integer
		Private held As New List(Of String)
		Private page As List(Of String)
		Private ReadOnly pending As New Queue(Of List(Of String))
		Private ReadOnly bitmaps As New Dictionary(Of Integer, String)

		Public Property OcxState As AxHost.State
		Public Property ResultCode As Integer
		Public Property ResultCodeExtended As Integer
		Public Property CtlState As Integer = 1
		Public Property AsyncMode As Boolean
		Public Property MapMode As Integer = 4
		Public Property RecLetterQuality As Boolean
		Public Property RecLineSpacing As Integer = 375
		Public Property RecLineHeight As Integer = 300
		Public Property PageModeStation As Integer = ReceiptStation
		Public Property PageModePrintArea As String = "0,0,0,0"
		Public Property PageModePrintDirection As Integer = 1
		Public Property PageModeHorizontalPosition As Integer
		Public Property PageModeVerticalPosition As Integer

		Public ReadOnly Property CapRecPresent As Boolean = True
		Public ReadOnly Property CapRecBitmap As Boolean = True
		Public ReadOnly Property CapRecBarCode As Boolean = True
		Public ReadOnly Property CapRecLeft90 As Boolean = True
		Public ReadOnly Property CapRecRight90 As Boolean = True
		Public ReadOnly Property CapRecPageMode As Boolean = True
		Public ReadOnly Property CapRecPapercut As Boolean = True
		'Feeds to the take-up, to the current and to the next top of form
		Public ReadOnly Property CapRecMarkFeed As Integer = 1 + 4 + 8
		Public ReadOnly Property RecBitmapRotationList As String = "0,R90,L90"
		Public ReadOnly Property RecBarCodeRotationList As String = "0,R90,L90"
		Public ReadOnly Property RecLineWidth As Integer = 4800
		'Bitmaps (4) and barcodes (8) in page mode, as Step16 reads it
		Public ReadOnly Property PageModeDescriptor As Integer = 4 + 8
		Public ReadOnly Property PageModeArea As String = "4800,8300"

		Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
		End Sub

		Public Sub Open(ByVal deviceName As String)
			If deviceName <> Environment.GetEnvironmentVariable("POSPRINTER_DEVICE_NAME") Then
				SetResult(109)
				Return
			End If
			CtlState = 2
			SetResult(0)
			Dim reader As New Thread(AddressOf ReadConditions) With {.IsBackground = True}
			reader.Start()
		End Sub

		Public Sub ClaimDevice(ByVal timeout As Integer)
			If IsOpen() Then claimed = True
		End Sub

		Public Property DeviceEnabled As Boolean
			Get
				Return isEnabled
			End Get
			Set(ByVal value As Boolean)
				If IsClaimed() Then isEnabled = value
			End Set
		End Property

		Public Sub ReleaseDevice()
			If IsClaimed() Then
				claimed = False
				isEnabled = False
			End If
		End Sub

		Public Sub Close()
			If IsOpen() Then
				CtlState = 1
				claimed = False
				isEnabled = False
			End If
		End Sub

		Public Sub SetBitmap(ByVal bitmapNumber As Integer, ByVal station As Integer, ByVal fileName As String, ByVal width As Integer, ByVal alignment As Integer)
			If Ready(station) Then
				Dim picture As String = LoadBitmap(fileName)
				If picture IsNot Nothing Then bitmaps(bitmapNumber) = picture
			End If
		End Sub

		Public Sub PrintBitmap(ByVal station As Integer, ByVal fileName As String, ByVal width As Integer, ByVal alignment As Integer)
			If Ready(station) Then
				Dim picture As String = LoadBitmap(fileName)
				If picture IsNot Nothing Then Output(station, Rotated(picture, &H2000))
			End If
		End Sub

		Public Sub PrintNormal(ByVal station As Integer, ByVal data As String)
			Dim text As String = data.TrimEnd(ChrW(13), ChrW(10)).Replace(ChrW(27), "ESC")
			For Each bitmap As KeyValuePair(Of Integer, String) In bitmaps
				text = text.Replace("ESC|" & bitmap.Key & "B", "[" & bitmap.Value & "]")
			Next
			Output(station, Rotated(text, 0))
		End Sub

		Public Sub PrintBarCode(ByVal station As Integer, ByVal data As String, ByVal symbology As Integer, ByVal height As Integer, ByVal width As Integer, ByVal alignment As Integer, ByVal textPosition As Integer)
			Dim name As String = "symbology " & symbology
			If symbology = 103 Then name = "EAN-8"
			If symbology = 104 Then name = "EAN-13"
			Output(station, Rotated("barcode " & name & ": " & data, &H1000))
		End Sub

		Public Sub MarkFeed(ByVal type As Integer)
			If (CapRecMarkFeed And type) = 0 Then
				SetResult(106)
			Else
				Output(ReceiptStation, "mark feed " & type)
			End If
		End Sub

		Public Sub CutPaper(ByVal percentage As Integer)
			If Output(ReceiptStation, "cut " & percentage & "%") AndAlso pagePrinted AndAlso labelNotice AndAlso (paperType = 49 OrElse paperType = 50) Then
				'The label is issued: tell the program to have it taken
				context.Post(Sub(state) RaiseEvent DirectIOEvent(Me, New _IOPOSPOSPrinterEvents_DirectIOEventEvent With {.eventNumber = 111}), Nothing)
			End If
			pagePrinted = False
		End Sub

		'Transaction (11) holds what is printed until normal (12) prints it as one output
		Public Sub TransactionPrint(ByVal station As Integer, ByVal control As Integer)
			If Not Ready(station) Then Return
			If control = 11 Then
				inTransaction = True
			ElseIf control = 12 AndAlso inTransaction Then
				inTransaction = False
				Deliver(held)
				held = New List(Of String)
			Else
				SetResult(106)
			End If
		End Sub

		'Left (&H102) or right (&H101) 90 degrees, with barcodes (&H1000) and bitmaps (&H2000) when added; 1 is normal
		Public Sub RotatePrint(ByVal station As Integer, ByVal rotation As Integer)
			If Not Ready(station) Then Return
			Select Case rotation And &HFFF
				Case 1, &H101, &H102
					Me.rotation = rotation
				Case Else
					SetResult(106)
			End Select
		End Sub

		'Enter (1) holds what is printed with its position; print (3) prints the page and leaves; cancel (4) drops it
		Public Sub PageModePrint(ByVal control As Integer)
			If Not Ready(PageModeStation) Then Return
			If control = 1 Then
				page = New List(Of String)
			ElseIf control = 3 AndAlso page IsNot Nothing Then
				Dim lines As New List(Of String) From {"page area " & PageModePrintArea & ", direction " & PageModePrintDirection}
				lines.AddRange(page)
				lines.Add("end of page")
				If Deliver(lines) Then
					page = Nothing
					pagePrinted = True
				End If
			ElseIf control = 4 AndAlso page IsNot Nothing Then
				page = Nothing
			Else
				SetResult(106)
			End If
		End Sub

		'700 sets the paper layout "type,n,n,n,n,n,n"; 750 turns the label notice on (1) or off;
		'650 rules a line and 651 sets the print area, both held in page mode
		Public Sub DirectIO(ByVal command As Integer, ByRef data As Integer, ByRef text As String)
			If Not Ready() Then Return
			Select Case command
				Case 700
					Dim layout() As String = text.Split(","c)
					If layout.Length = 7 AndAlso Array.TrueForAll(layout, AddressOf IsNumeric) AndAlso Val(layout(0)) >= 48 AndAlso Val(layout(0)) <= 51 Then
						paperType = CInt(layout(0))
					Else
						SetResult(106)
					End If
				Case 750
					labelNotice = (data = 1)
				Case 650
					Output(ReceiptStation, "ruled line " & data & ": " & text)
				Case 651
					Output(ReceiptStation, "print area " & text)
				Case Else
					SetResult(106)
			End Select
		End Sub

		Public Sub ClearOutput()
			If Ready() Then
				held.Clear()
				pending.Clear()
				CtlState = 2
			End If
		End Sub

		'Takes the person at the printer's word for the cover and the paper, and tells the program
		Public Sub DeviceCondition(ByVal line As String)
			Dim data As Integer
			Select Case line.Trim().ToLowerInvariant()
				Case "cover open"
					coverOpen = True
					data = 11
				Case "cover close"
					coverOpen = False
					data = 12
				Case "paper empty"
					paperEmpty = True
					data = 24
				Case "paper ok"
					paperEmpty = False
					data = 26
				Case Else
					Return
			End Select
			RaiseEvent StatusUpdateEvent(Me, New _IOPOSPOSPrinterEvents_StatusUpdateEventEvent With {.data = data})
		End Sub

		Private Sub ReadConditions()
			Dim line As String = Console.ReadLine()
			Do While line IsNot Nothing
				Dim condition As String = line
				context.Post(Sub(state) DeviceCondition(condition), Nothing)
				line = Console.ReadLine()
			Loop
		End Sub

		Private Function SetResult(ByVal code As Integer, Optional ByVal extended As Integer = 0) As Boolean
			ResultCode = code
			ResultCodeExtended = extended
			Return code = 0
		End Function

		Private Function IsOpen() As Boolean
			Return SetResult(If(CtlState = 1, 101, 0))
		End Function

		Private Function IsClaimed() As Boolean
			Return IsOpen() AndAlso SetResult(If(claimed, 0, 103))
		End Function

		'The device must be open, claimed and enabled, and the station the receipt
		Private Function Ready(Optional ByVal station As Integer = ReceiptStation) As Boolean
			If Not IsClaimed() Then Return False
			Return SetResult(If(Not isEnabled, 105, If(station <> ReceiptStation, 106, 0)))
		End Function

		'In synchronous mode a cover open or paper out stops printing: 114 with 201 or 203
		Private Function Offline() As Boolean
			If AsyncMode OrElse ConditionCode() = 0 Then Return False
			SetResult(114, ConditionCode())
			Return True
		End Function

		Private Function ConditionCode() As Integer
			Return If(coverOpen, 201, If(paperEmpty, 203, 0))
		End Function

		Private Function LoadBitmap(ByVal fileName As String) As String
			Try
				Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read), picture As New Bitmap(stream)
					Return "bitmap " & fileName & " " & picture.Width & "x" & picture.Height
				End Using
			Catch ex As IOException
				SetResult(109)
			Catch ex As ArgumentException
				SetResult(114, 206)
			End Try
			Return Nothing
		End Function

		'Marks what is printed while rotated: text always, a barcode or a bitmap where its bit is in the rotation
		Private Function Rotated(ByVal line As String, ByVal kind As Integer) As String
			Dim direction As Integer = rotation And &HFFF
			If (direction <> &H101 AndAlso direction <> &H102) OrElse (kind <> 0 AndAlso (rotation And kind) = 0) Then Return line
			Return If(direction = &H102, "[left 90] ", "[right 90] ") & line
		End Function

		'Takes one item: held with its position in page mode, held in a transaction, else printed or queued
		Private Function Output(ByVal station As Integer, ByVal line As String) As Boolean
			If Not Ready(station) Then Return False
			If page IsNot Nothing Then
				page.Add("at " & PageModeHorizontalPosition & "," & PageModeVerticalPosition & ": " & line)
			ElseIf inTransaction Then
				If Offline() Then Return False
				held.Add(line)
			Else
				Return Deliver(New List(Of String) From {line})
			End If
			Return True
		End Function

		'Prints the lines now, or in asynchronous mode queues them as one output for the form's thread
		Private Function Deliver(ByVal lines As List(Of String)) As Boolean
			If AsyncMode Then
				pending.Enqueue(lines)
				CtlState = 3
				context.Post(AddressOf PrintPending, Nothing)
				Return True
			End If
			If Offline() Then Return False
			lines.ForEach(AddressOf Console.WriteLine)
			Return True
		End Function

		'Prints the oldest queued output; a cover open or paper out raises ErrorEvent, whose response clears (12) or retries (11)
		Private Sub PrintPending(ByVal state As Object)
			If pending.Count = 0 Then Return
			If ConditionCode() <> 0 Then
				Dim errorArgs As New _IOPOSPOSPrinterEvents_ErrorEventEvent With {.resultCode = 114, .resultCodeExtended = ConditionCode(), .errorLocus = 1, .pErrorResponse = 11}
				RaiseEvent ErrorEvent(Me, errorArgs)
				If errorArgs.pErrorResponse = 12 Then
					pending.Clear()
					CtlState = 2
				Else
					context.Post(AddressOf PrintPending, Nothing)
				End If
				Return
			End If
			pending.Dequeue().ForEach(AddressOf Console.WriteLine)
			If pending.Count = 0 Then CtlState = 2
			RaiseEvent OutputCompleteEvent(Me, New _IOPOSPOSPrinterEvents_OutputCompleteEventEvent)
		End Sub
	End Class

	Public Class _IOPOSPOSPrinterEvents_ErrorEventEvent
		Public resultCode As Integer
		Public resultCodeExtended As Integer
		Public errorLocus As Integer
		Public pErrorResponse As Integer
	End Class

	Public Class _IOPOSPOSPrinterEvents_OutputCompleteEventEvent
	End Class

	Public Class _IOPOSPOSPrinterEvents_StatusUpdateEventEvent
		Public data As Integer
	End Class

	Public Class _IOPOSPOSPrinterEvents_DirectIOEventEvent
		Public eventNumber As Integer
	End Class
End Namespace
