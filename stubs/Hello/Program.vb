' Stand-in for a program that the loader hands out: shows that it was started by writing started.txt into its working folder.
Module Program
    Sub Main()
        IO.File.WriteAllText("started.txt", "started")
    End Sub
End Module
