' AppSettingsItem.vb

''' <summary>
''' One &lt;add key="K" value="V"/&gt; entry of the appSettings section that AppSettingsEditor opened.
''' </summary>
Public Class AppSettingsItem

    ' The entry's element, which AppSettingsEditor.Remove takes out of its document.
    Friend ReadOnly Element As XmlElement

    Friend Sub New(ByVal element As XmlElement)
        Me.Element = element
    End Sub

    Public ReadOnly Property Value() As String
        Get
            Return Element.GetAttribute("value")
        End Get
    End Property

End Class
