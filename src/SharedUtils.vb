' SharedUtils.vb

''' <summary>
''' Paths, file writing and environment checks that the designer's parts share.
''' </summary>
Public Class SharedUtils

    Public Enum ApplicationProjectType
        WebApplicationForDotNet
    End Enum

    Public Shared Function GetAppTypeString(ByVal type As ApplicationProjectType) As String
        Return type.ToString
    End Function

    ' The inverse of GetAppTypeString. Text that names no type throws.
    Public Shared Function GetAppTypeNum(ByVal text As String) As ApplicationProjectType
        For Each type As ApplicationProjectType In System.Enum.GetValues(GetType(ApplicationProjectType))
            If GetAppTypeString(type) = text Then
                Return type
            End If
        Next
        Throw New ArgumentException("Unknown application type: " & text)
    End Function

    ' fileName in folder under the designer's own folder, the program's base directory.
    Public Shared Function GetDesignerPath(ByVal folder As String, ByVal fileName As String) As String
        Return Path.Combine(AppContext.BaseDirectory, folder, fileName)
    End Function

    ' The same under the Design Themes folder, which holds one subfolder per theme.
    Public Shared Function GetDesignThemesPath(ByVal folder As String, ByVal fileName As String) As String
        Return GetDesignerPath(Path.Combine("Design Themes", folder), fileName)
    End Function

    ' Writes text in the named encoding ("UTF8" is taken as "utf-8"). Without append or
    ' overwrite, an existing file is left alone and an IOException is thrown.
    Public Shared Sub WriteTextFile(ByVal fileName As String, ByVal text As String, ByVal append As Boolean, ByVal overwrite As Boolean, ByVal encodingName As String)
        Dim encoding As Encoding = Encoding.GetEncoding(If(encodingName = "UTF8", "utf-8", encodingName))
        If append Then
            File.AppendAllText(fileName, text, encoding)
        ElseIf overwrite OrElse Not File.Exists(fileName) Then
            File.WriteAllText(fileName, text, encoding)
        Else
            Throw New IOException("File already exists: " & fileName)
        End If
    End Sub

    ' A Visual Studio 2008 install sets VS90COMNTOOLS to its tools folder.
    Public Shared Function IsVS2008Installed() As Boolean
        Return Directory.Exists(Environment.GetEnvironmentVariable("VS90COMNTOOLS"))
    End Function

End Class
