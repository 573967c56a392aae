' Program.vb: prints a few designer preferences and, given a folder, opens it as the last
' application and prints the recent-application list.
Module Program

    Sub Main(ByVal args As String())
        Dim settings As DesignerSettings = DesignerSettings.Current
        Console.WriteLine("Designer.config:   " & SharedUtils.GetDesignerPath("", "Designer.config"))
        Console.WriteLine("Code language:     " & DesignerSettings.GetCodeLanguageString(settings.CodeLanguage))
        Console.WriteLine("Framework version: " & DesignerSettings.GetFrameworkString(settings.FrameworkVersion))
        Console.WriteLine("Compiler:          " & DesignerSettings.GetCompilerString(settings.CompilerValue))
        Console.WriteLine("Theme colour:      " & settings.CameleonSelectedColor)

        If args.Length > 0 Then
            ' An empty argument is passed through unchanged because Path.GetFullPath throws on an
            ' empty string. Any other argument is made absolute against the current directory
            ' before it becomes the last open application.
            settings.LastOpenApplication = If(args(0) = "", args(0), Path.GetFullPath(args(0)))
            Console.WriteLine("Recent applications:")
            ' The slots are read after the assignment above, so the folder just opened comes
            ' first. The five slots are printed in order, and an unused slot prints as bare
            ' indentation.
            For Each application As String In {settings.RecentApplication1, settings.RecentApplication2,
                                               settings.RecentApplication3, settings.RecentApplication4,
                                               settings.RecentApplication5}
                Console.WriteLine("  " & application)
            Next
        End If
    End Sub

End Module
