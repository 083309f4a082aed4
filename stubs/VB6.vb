' Stand-in for Microsoft.VisualBasic.Compatibility.VB6, the VB6 compatibility library, which is not to be had here.
' It holds only what Step16 calls: FixedLengthString and Format with the date styles that Step16 passes.
Imports System.Text.RegularExpressions

Namespace Microsoft.VisualBasic.Compatibility.VB6
	Public Class FixedLengthString
		Private ReadOnly length As Integer
		Private text As String

		Public Sub New(ByVal length As Integer)
			Me.length = length
			Value = ""
		End Sub

		'The value is always exactly the length: padded with spaces or cut
		Public Property Value() As String
			Get
				Return text
			End Get
			Set(ByVal value As String)
				text = (value & New String(" "c, length)).Substring(0, length)
			End Set
		End Property
	End Class

	Public Module DateFormat
		'Formats a date by VB6's named parts: mmmm month name, dd day, yyyy year, h hour,
		'mm the month, or the minutes when it follows h, and AM/PM, which also makes h count to 12
		Public Function Format(ByVal expression As Object, ByVal style As String) As String
			Dim moment As Date = CDate(expression)
			Dim afterHour As Boolean = False

			Return Regex.Replace(style, "mmmm|yyyy|AM/PM|dd|mm|h", Function(part As Match)
				Select Case part.Value
					Case "mmmm"
						Return moment.ToString("MMMM")
					Case "yyyy"
						Return moment.ToString("yyyy")
					Case "AM/PM"
						Return If(moment.Hour < 12, "AM", "PM")
					Case "dd"
						Return moment.ToString("dd")
					Case "h"
						afterHour = True
						Return moment.ToString(If(style.Contains("AM/PM"), "%h", "%H"))
					Case Else
						Return moment.ToString(If(afterHour, "mm", "MM"))
				End Select
			End Function)
		End Function
	End Module
End Namespace
