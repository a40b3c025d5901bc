''' <summary>
''' Stand-in de la API FE (el servidor real no se puede tener aqui). Escucha en 127.0.0.1, en el
''' puerto dado al arrancar, y responde GET /{factura|notacredito|notaremision}/{codigo} con
''' {"DE_List": [...]}, los documentos que documentos.json tiene para ese tipo y codigo (vacia si no
''' tiene ninguno). Imprime cada pedido que responde.
''' </summary>
Public Module FeApi
    Sub Main(args As String())
        Iniciar(CInt(args(0)))
        Console.WriteLine("API FE (stand-in) en http://127.0.0.1:" & args(0) & "/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Function Iniciar(puerto As Integer) As HttpListener
        Dim datos = JObject.Parse(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "documentos.json")))
        Dim oyente As New HttpListener
        oyente.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
        oyente.Start()
        Task.Run(Sub()
                     While oyente.IsListening
                         Responder(oyente.GetContext(), datos)
                     End While
                 End Sub)
        Return oyente
    End Function

    Private Sub Responder(contexto As HttpListenerContext, datos As JObject)
        Console.WriteLine(contexto.Request.HttpMethod & " " & contexto.Request.Url.AbsolutePath)
        Dim partes = contexto.Request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim tipo = If(partes.Length = 2, datos(partes(0)), Nothing)
        If tipo Is Nothing Then
            contexto.Response.StatusCode = 404
        Else
            Dim cuerpo = New JObject(New JProperty("DE_List", If(tipo(Uri.UnescapeDataString(partes(1))), New JArray))).ToString()
            Dim bytes = Text.Encoding.UTF8.GetBytes(cuerpo)
            contexto.Response.ContentType = "application/json"
            contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
        End If
        contexto.Response.Close()
    End Sub
End Module
