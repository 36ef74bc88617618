' Stand-in for the program's installer, a host program that can't be had here. The catalogue server's stand-in serves
' it as instalador_welriza.exe, whose ProductVersion verifica_versao compares with the program's; run, it only says
' that it ran.
Module Instalador
    Sub Main()
        Dim versao = Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        Console.WriteLine("instalador_welriza " & versao & " executado")
        IO.File.AppendAllText("/tmp/welriza-stand-ins.log", "instalador " & versao & vbLf)
    End Sub
End Module
