''' <summary>
''' Gives the program the user32 WinHelpA call, with its data argument passed as a string.
''' </summary>
Module WinHelp

    Public Declare Function WinHelpByStr Lib "user32" Alias "WinHelpA" (ByVal hWnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As String) As Integer

End Module
