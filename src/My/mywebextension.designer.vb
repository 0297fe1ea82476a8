#If _MyType <> "Empty" Then

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleName()>  _
    Module MyWebExtension
        Private _Application As MyApplication


        Friend ReadOnly Property Application() As MyApplication
            Get
                If (_Application Is Nothing) Then
                    _Application = New MyApplication
                End If
                Return _Application
            End Get
        End Property
    End Module
	
    
    Partial Friend Class MyApplication
		Inherits Global.Microsoft.VisualBasic.ApplicationServices.WebApplicationBase
	End Class
	
End Namespace

#End If
