' AppSettingsEditor.vb

''' <summary>
''' Edits the appSettings entries of one XML file of the shape
''' &lt;configuration&gt;&lt;appSettings&gt;&lt;add key="K" value="V"/&gt;…&lt;/appSettings&gt;&lt;/configuration&gt;.
''' Add and Remove change the document in memory; Save writes the whole document back.
''' </summary>
Public Class AppSettingsEditor

    Private ReadOnly _document As New XmlDocument()
    Private ReadOnly _appSettings As XmlNode
    Private ReadOnly _filePath As String

    ' Throws when the file is not XML or holds no configuration/appSettings section.
    Public Sub New(ByVal filePath As String)
        _filePath = filePath
        _document.Load(filePath)
        _appSettings = _document.SelectSingleNode("/configuration/appSettings")
        If IsNothing(_appSettings) Then
            Throw New XmlException("No configuration/appSettings section in " & filePath)
        End If
    End Sub

    Public ReadOnly Property FilePath() As String
        Get
            Return _filePath
        End Get
    End Property

    ' The entry with this key, or Nothing when there is none.
    Public Function Item(ByVal key As String) As AppSettingsItem
        For Each element As XmlElement In _appSettings.SelectNodes("add")
            If element.GetAttribute("key") = key Then
                Return New AppSettingsItem(element)
            End If
        Next
        Return Nothing
    End Function

    Public Function GetItem(ByVal key As DesignerSettings.ConfigurationKey) As AppSettingsItem
        Return Item(key.ToString)
    End Function

    Public Sub Add(ByVal key As String, ByVal value As String)
        Dim element As XmlElement = _document.CreateElement("add")
        element.SetAttribute("key", key)
        element.SetAttribute("value", value)
        _appSettings.AppendChild(element)
    End Sub

    Public Sub Remove(ByVal item As AppSettingsItem)
        _appSettings.RemoveChild(item.Element)
    End Sub

    Public Sub Save()
        _document.Save(_filePath)
    End Sub

End Class
