''' <summary>
''' Form1 fills messagelabel and numberselecter; OK keeps the chosen days and
''' "Don't remind me again" gives Ignore, through the buttons' DialogResult.
''' </summary>
Public Class Dialog1

End Class
