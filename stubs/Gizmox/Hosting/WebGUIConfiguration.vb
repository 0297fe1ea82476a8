' Stand-in for Visual WebGUI's configuration (Gizmox.WebGUI.Hosting): the section handler of
' <WebGUI><Applications><Application Code="…" Type="…"/></Applications><Authentication Mode="…" Type="…"/></WebGUI>,
' declared in <configSections> as <section name="WebGUI" type="Gizmox.WebGUI.Hosting.WebGUIConfigurationHandler, Gizmox.WebGUI"/>.
Imports System.Configuration
Imports System.Xml

Namespace Gizmox.WebGUI.Hosting

    Public Class WebGUIConfiguration
        ''' <summary>The forms that start the applications, by application code (type names).</summary>
        Public ReadOnly Property Applications As New Dictionary(Of String, String)
        Public Property AuthenticationMode As String
        ''' <summary>The logon form (type name).</summary>
        Public Property AuthenticationType As String
    End Class

    Public Class WebGUIConfigurationHandler
        Implements IConfigurationSectionHandler

        Public Function Create(parent As Object, configContext As Object, section As XmlNode) As Object Implements IConfigurationSectionHandler.Create
            Dim config As New WebGUIConfiguration()
            For Each app As XmlElement In section.SelectNodes("Applications/Application")
                config.Applications(app.GetAttribute("Code")) = app.GetAttribute("Type")
            Next
            Dim auth = TryCast(section.SelectSingleNode("Authentication"), XmlElement)
            If auth IsNot Nothing Then
                config.AuthenticationMode = auth.GetAttribute("Mode")
                config.AuthenticationType = auth.GetAttribute("Type")
            End If
            Return config
        End Function

    End Class

End Namespace
