''' <summary>
''' Holds the Text_Language text box, which Main fills with the second command-line argument when
''' one is given.
''' </summary>
Public Class Login_Form1
    Inherits Form

    Friend Text_Language As New TextBox
End Class
