' Stand-in for K Mobile, the program that zalneTor launches. K Mobile is not part of this project
' and is not rebuilt: this only reports that it was started, on the console and in k-mobile.log
' in its own folder.
Module KMobile
    Sub Main()
        Dim line As String = "K Mobile started"
        Console.WriteLine(line)
        System.IO.File.WriteAllText(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "k-mobile.log"), line & Environment.NewLine)
    End Sub
End Module
