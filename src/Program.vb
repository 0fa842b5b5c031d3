''' <summary>
''' Puts the file name and optional language from the command line into the forms' default
''' instances, then runs Download_Form1 as the main window.
''' </summary>
Module Program
    ' ZalveTra.exe <file name> [language]
    Sub Main(args As String())
        Loader_Form1.Text_Select.Text = args(0)
        If args.Length > 1 Then Login_Form1.Text_Language.Text = args(1)
        Application.Run(Download_Form1)
    End Sub
End Module
