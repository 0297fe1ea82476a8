' Key concatenates menu name, the session's AnoLetivo and action name.
Imports PAAServices

Public Class LogHelper

    Public Shared Function BuildKey(menu As LogId, action As LogId) As String
        Return menu.GetName & UserSession.Get.AnoLetivo & action.GetName
    End Function

End Class
