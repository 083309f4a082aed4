Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

'Runs Step16 as the program does: shows the form and answers its message boxes,
'keeping their texts and what the printer printed on standard output
Friend Class Session
	Implements IDisposable

	Public ReadOnly Form As Step16
	Public ReadOnly Messages As New List(Of String)
	Public Answer As DialogResult = DialogResult.OK
	Private ReadOnly printed As New StringWriter()
	Private ReadOnly standardOutput As TextWriter = Console.Out
	Private ReadOnly answerer As New Timer With {.Interval = 20}
	Private answered As Form

	Public Sub New(Optional ByVal deviceName As String = "Unit1")
		Environment.SetEnvironmentVariable("POSPRINTER_DEVICE_NAME", deviceName)
		Console.SetOut(printed)
		AddHandler answerer.Tick, AddressOf AnswerMessageBox
		answerer.Start()
		Form = New Step16()
		Form.Show()
	End Sub

	Public ReadOnly Property Output As String
		Get
			Return printed.ToString()
		End Get
	End Property

	Public Sub SetPaper(ByVal paper As RadioButton)
		paper.Checked = True
		Form.cmdSetPaperType.PerformClick()
	End Sub

	'Lets the form's thread run what the printer posted to it
	Public Sub Settle()
		Dim until As Date = Now.AddMilliseconds(300)
		Do While Now < until
			Application.DoEvents()
			Threading.Thread.Sleep(10)
		Loop
	End Sub

	Private Sub AnswerMessageBox(ByVal sender As Object, ByVal e As EventArgs)
		For Each box As Form In Application.OpenForms
			If box.GetType().Name = "MessageBoxForm" AndAlso box IsNot answered Then
				Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
				answered = box
				box.DialogResult = Answer
				Return
			End If
		Next
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		If Not Form.IsDisposed Then Form.Close()
		answerer.Dispose()
		Console.SetOut(standardOutput)
	End Sub
End Class
