''' <summary>
''' Starts FeApi's listener on a free port and checks through FE.Client that a factura code yields
''' two documents, while a notacredito code yields an empty DE_List.
''' </summary>
Public Class ClientTests
    <Fact>
    Sub DE_ListTraeLosDocumentosDelCodigoOVacia()
        Dim puerto = Form1Tests.PuertoLibre()
        Using api = FeApi.FeApi.Iniciar(puerto)
            Dim client As New FE.Client("http://127.0.0.1:" & puerto, New HttpClient)
            Assert.Equal(2, client.ConsultarFacturaAsync("001-001-0000002").Result.DE_List.Count)
            Assert.Empty(client.ConsultarNotaCreditoAsync("001-001-0000002").Result.DE_List)
        End Using
    End Sub
End Class
