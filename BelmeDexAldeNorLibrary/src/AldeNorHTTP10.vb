Imports System.Net

Class AldeNorHTTP10
    Inherits DraviLor.AldeNor.Services.WebServices.AldeNor.AldeNor

    Protected Overrides Function GetWebRequest(ByVal uri As System.Uri) As System.Net.WebRequest
        Dim lWebRequest As HttpWebRequest = CType(MyBase.GetWebRequest(uri), HttpWebRequest)
        lWebRequest.ProtocolVersion = HttpVersion.Version10
        Return lWebRequest
    End Function

End Class
