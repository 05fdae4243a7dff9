' The XML settings file of the program: every setting of My.MySettings in one file under the user's application data folder.
Imports System.Xml
Imports System.ComponentModel

Namespace My

    ''' <summary>
    ''' Reads and writes the settings as &lt;Settings&gt;&lt;Setting Name="..."&gt;value&lt;/Setting&gt;...
    ''' in ApplicationData\VelviDor\VelviDor.settings.xml. A setting missing from the file keeps
    ''' the value it has.
    ''' </summary>
    Public NotInheritable Class SettingsManager

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property FileSettings() As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "VelviDor", "VelviDor.settings.xml")
            End Get
        End Property

        Public Shared Sub ImportXmlSettings(ByVal settings As ApplicationSettingsBase)
            If Not File.Exists(FileSettings) Then Return
            Dim xmlSettings As New XmlDocument()
            xmlSettings.Load(FileSettings)
            For Each nodo As XmlElement In xmlSettings.DocumentElement.SelectNodes("Setting")
                Dim prop As SettingsProperty = settings.Properties(nodo.GetAttribute("Name"))
                If prop IsNot Nothing Then
                    settings(prop.Name) = TypeDescriptor.GetConverter(prop.PropertyType).ConvertFromInvariantString(nodo.InnerText)
                End If
            Next
        End Sub

        Public Shared Sub ExportXmlSettings(ByVal settings As ApplicationSettingsBase)
            Dim xmlSettings As New XmlDocument()
            xmlSettings.AppendChild(xmlSettings.CreateElement("Settings"))
            For Each prop As SettingsProperty In settings.Properties
                Dim nodo As XmlElement = xmlSettings.CreateElement("Setting")
                nodo.SetAttribute("Name", prop.Name)
                nodo.InnerText = TypeDescriptor.GetConverter(prop.PropertyType).ConvertToInvariantString(settings(prop.Name))
                xmlSettings.DocumentElement.AppendChild(nodo)
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(FileSettings))
            xmlSettings.Save(FileSettings)
        End Sub

    End Class

End Namespace
