''' <summary>
''' Wraps MessageBox.Show so that a message can be set up once and shown later, either blocking or
''' on its own thread. It also offers shared shortcuts for error, info, warning and question boxes.
''' Every constructor chains into the five-argument one and passes Nothing for a missing owner or
''' button. Nothing for the buttons becomes 0, the OK-only set. Show blocks and stores the answer in
''' DialogResult. ShowAsync starts a new thread on each call and returns at once, so it records no
''' answer. Error always uses DVX as the title.
''' </summary>
Public Class Message

	Private Text As String = ""
	Private Title As String = Application.ProductName
	Private Icon As MessageBoxIcon = Nothing
	Private Button As MessageBoxButtons = Nothing
	Private Owner As System.Windows.Forms.IWin32Window
	Public DialogResult As DialogResult

	Public Sub New(text As String, title As String, icon As MessageBoxIcon)
		Me.New(CType(Nothing, Form), text, title, icon)
	End Sub

	Public Sub New(text As String, title As String, icon As MessageBoxIcon, button As MessageBoxButtons)
		Me.New(CType(Nothing, Form), text, title, icon, button)
	End Sub

	Public Sub New(owner As Form, text As String, title As String, icon As MessageBoxIcon)
		Me.New(owner, text, title, icon, Nothing)
	End Sub

	Public Sub New(owner As Form, text As String, title As String, icon As MessageBoxIcon, button As MessageBoxButtons)
		Me.Owner = owner
		Me.Text = text
		Me.Title = title
		Me.Icon = icon
		Me.Button = button
	End Sub

	Public Sub ShowAsync()
		Dim t As New Threading.Thread(AddressOf ShowAsyncThread)
		t.Start()
	End Sub

	Private Sub ShowAsyncThread()
		MessageBox.Show(Owner, Text, Title, Button, Icon)
	End Sub

	Public Shared Sub [Error](text As String)
		MessageBox.Show(text, "DVX", 0, MessageBoxIcon.Error)
	End Sub

	Public Shared Sub Info(text As String, title As String)
		MessageBox.Show(text, title, 0, MessageBoxIcon.Information)
	End Sub

	Public Shared Sub Exclamation(text As String, title As String)
		MessageBox.Show(text, title, 0, MessageBoxIcon.Warning)
	End Sub

	Public Shared Function Question(text As String, title As String, buttons As MessageBoxButtons) As DialogResult
		Return MessageBox.Show(text, title, buttons, MessageBoxIcon.Question)
	End Function

	Public Function Show() As DialogResult
		DialogResult = MessageBox.Show(Owner, Text, Title, Button, Icon)
		Return DialogResult
	End Function

End Class
