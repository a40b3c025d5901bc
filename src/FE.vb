Namespace Global.FE
    ''' <summary>
    ''' Documento electronico devuelto por la API FE.
    ''' </summary>
    Public Class DE
    End Class

    ''' <summary>
    ''' Newtonsoft fills DE_List from the JSON property "DE_List". If the body has no such property,
    ''' DE_List stays Nothing.
    ''' </summary>
    Public Class ConsultaResponse
        Public Property DE_List As List(Of DE)
    End Class

    ''' <summary>
    ''' Cliente de la API FE: GET {url}/factura/{codigo}, /notacredito/{codigo} y /notaremision/{codigo}.
    ''' </summary>
    Public Class Client
        Private ReadOnly url As String
        ''' <summary>
        ''' The caller supplies this HttpClient, and Client never disposes it.
        ''' </summary>
        Private ReadOnly httpClient As HttpClient

        Public Sub New(url As String, httpClient As HttpClient)
            Me.url = url.TrimEnd("/"c)
            Me.httpClient = httpClient
        End Sub

        Public Function ConsultarFacturaAsync(codigo As String) As Task(Of ConsultaResponse)
            Return ConsultarAsync("factura", codigo)
        End Function

        Public Function ConsultarNotaCreditoAsync(codigo As String) As Task(Of ConsultaResponse)
            Return ConsultarAsync("notacredito", codigo)
        End Function

        Public Function ConsultarNotaRemisionAsync(codigo As String) As Task(Of ConsultaResponse)
            Return ConsultarAsync("notaremision", codigo)
        End Function

        Private Async Function ConsultarAsync(ruta As String, codigo As String) As Task(Of ConsultaResponse)
            ' EscapeDataString turns a "/" inside codigo into %2F, so the code stays a single path
            ' segment. GetStringAsync throws HttpRequestException on a non-success status such as
            ' 404.
            Dim json = Await httpClient.GetStringAsync(url & "/" & ruta & "/" & Uri.EscapeDataString(codigo))
            ' A body of "null" deserializes to Nothing rather than an empty response.
            Return JsonConvert.DeserializeObject(Of ConsultaResponse)(json)
        End Function
    End Class
End Namespace
