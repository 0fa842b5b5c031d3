''' <summary>
''' Holds the Text_Select text box, which Main fills with the first command-line argument.
''' </summary>
Public Class Loader_Form1
    Inherits Form

    Friend Text_Select As New TextBox
End Class
