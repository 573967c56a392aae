' CodeLanguage.vb

''' <summary>
''' The language the designer generates code in. DesignerSettings stores it by member name.
''' </summary>
Public Enum CodeLanguage
    VB
    CSharp
End Enum
