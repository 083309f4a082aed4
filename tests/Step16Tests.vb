Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Xunit

Public Class Step16Tests
	<Fact>
	Public Sub StartOpensClaimsAndEnablesThePrinter()
		Using session As New Session()
			Assert.Equal({"First, specify the paper's type."}, session.Messages)
			Assert.Equal(2, session.Form.OPOSPOSPrinter1.CtlState)
			Assert.True(session.Form.OPOSPOSPrinter1.DeviceEnabled)
		End Using
	End Sub

	<Fact>
	Public Sub StartWithAnUnknownDeviceLeavesOnlyClose()
		Using session As New Session("Unit2")
			Assert.Equal({"Fails to open the device."}, session.Messages)
			For Each control As Control In session.Form.Controls
				' Only cmdExit and the printer control may stay enabled.
				Assert.Equal(control Is session.Form.cmdExit OrElse control Is session.Form.OPOSPOSPrinter1, control.Enabled)
			Next
		End Using
	End Sub

	<Fact>
	Public Sub SetPaperTypeEnablesTheChosenPapersButtons()
		Using session As New Session()
			' Clicked before SetPaper has checked a paper button.
			session.Form.cmdSetPaperType.PerformClick()
			Assert.Equal("Failed to get the paper's information.", session.Messages.Last())

			session.SetPaper(session.Form.optReceipt)
			Assert.True(session.Form.Frame1.Enabled AndAlso session.Form.cmdPrint.Enabled)
			Assert.False(session.Form.Frame4.Enabled)

			session.SetPaper(session.Form.optLabel)
			Assert.True(session.Form.Frame4.Enabled AndAlso session.Form.cmdPrintLabel.Enabled)
			Assert.False(session.Form.Frame1.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub PrintPrintsTheReceipt()
		Using session As New Session()
			session.SetPaper(session.Form.optReceipt)
			session.Form.cmdPrint.PerformClick()
			' PrintNormal trims CR and LF and writes char 27 as the text ESC, so escape sequences
			' appear literally.
			Assert.Contains("ESC|4Capple    $1.00", session.Output)
			Assert.Contains("Best if used by " & Now.ToString("MMMM dd,yyyy"), session.Output)
			Assert.Contains("barcode EAN-13: 4902720005074", session.Output)
		End Using
	End Sub

	<Fact>
	Public Sub AsynchronousPrintingPrintsOnceThenCompletes()
		Using session As New Session()
			session.SetPaper(session.Form.optReceipt)
			session.Form.cmdAsync.PerformClick()
			' AsyncMode makes Deliver queue the lines and post PrintPending, so nothing is printed
			' until the form's thread runs.
			Assert.DoesNotContain("apple", session.Output)

			session.Settle()
			' PrintPending dequeues each output once, then raises OutputCompleteEvent.
			Assert.Single(Regex.Matches(session.Output, "apple"))
			Assert.Equal("Complete printing", session.Messages.Last())
		End Using
	End Sub

	<Fact>
	Public Sub PrintReceiptPrintsRotated()
		Using session As New Session()
			session.SetPaper(session.Form.optReceipt)
			session.Form.cmdReceipt.PerformClick()
			' Rotated adds "[left 90] " when the rotation's low bits are &H102; a barcode gets it
			' only if &H1000 is also set.
			Assert.Contains("[left 90] ESC|4CESC|bCapple", session.Output)
			Assert.Contains("[left 90] barcode EAN-8: 49027200", session.Output)
		End Using
	End Sub

	<Fact>
	Public Sub MerchandiseLabelPrintingPrintsThePageThenAsksToRemoveTheLabel()
		Using session As New Session()
			session.SetPaper(session.Form.optLabel)
			session.Form.cmdPrintLabel.PerformClick()
			session.Settle()

			' PageModePrint(3) frames the held lines between "page area" and "end of page";
			' Singleline lets the pattern run across lines up to the cut.
			Dim page As String = Regex.Match(session.Output, "page area 0,0,4800, 2200.*end of page\s+cut 100%", RegexOptions.Singleline).Value
			For Each text As String In {"Item", "Price", "Tax(5%)", "Total", "Apple", "$1.00", "$0.05", "$1.05", "print area 0,0, 4790, 2180", "ruled line 1: 0, 375, 2100, 375", "ruled line 2:  1200,0, 1200, 1500", "OPOS Store", "barcode EAN-13: 4902720005074"}
				Assert.Contains(text, page)
			Next
			Assert.Equal("Remove the label.", session.Messages.Last())
		End Using
	End Sub

	<Fact>
	Public Sub CoverOpenLeavesOnlyCloseAndCoverCloseBringsBackThePapersButtons()
		Using session As New Session()
			session.SetPaper(session.Form.optLabel)
			' StatusUpdateEvent is raised directly, without posting, so no Settle is needed.
			session.Form.OPOSPOSPrinter1.DeviceCondition("cover open")
			For Each control As Control In {session.Form.Frame2, session.Form.cmdSetPaperType, session.Form.Frame4, session.Form.cmdPrintLabel}
				Assert.False(control.Enabled)
			Next
			Assert.True(session.Form.cmdExit.Enabled)

			session.Form.OPOSPOSPrinter1.DeviceCondition("cover close")
			Assert.True(session.Form.cmdSetPaperType.Enabled AndAlso session.Form.cmdPrintLabel.Enabled)
			Assert.False(session.Form.cmdPrint.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub PrinterErrorCancelDropsTheAsynchronousOutput()
		Using session As New Session()
			session.SetPaper(session.Form.optReceipt)
			session.Answer = DialogResult.Cancel
			session.Form.cmdAsync.PerformClick()
			' Sets the cover open before Settle runs the posted PrintPending, which then raises
			' ErrorEvent with 114 and 201.
			session.Form.OPOSPOSPrinter1.DeviceCondition("cover open")
			session.Settle()

			Assert.Equal("Printer Error." & vbCrLf & vbCrLf & "ResultCode = 114" & vbCrLf & "ResultCodeExtended = 201", session.Messages.Last())
			' The queue is dropped only when the error response comes back as 12.
			Assert.DoesNotContain("apple", session.Output)
		End Using
	End Sub

	<Fact>
	Public Sub CloseDisablesReleasesAndClosesThePrinter()
		Using session As New Session()
			session.Form.cmdExit.PerformClick()
			Assert.False(session.Form.OPOSPOSPrinter1.DeviceEnabled)
			Assert.Equal(1, session.Form.OPOSPOSPrinter1.CtlState)
		End Using
	End Sub
End Class
