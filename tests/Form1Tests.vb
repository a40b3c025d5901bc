''' <summary>
''' Form1 tal como lo arma el programa, contra la base MariaDB de App.config (bash run.sh test).
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' Row i holds code T-(i+1). The Consultar theory picks rows by index: rows "0 1 3" are T-1
    ''' Factura, T-2 NotaDebito and T-4 NotaRemision.
    ''' </summary>
    Private Shared ReadOnly filas As String(,) = {
        {"T-1", "Factura"}, {"T-2", "NotaDebito"}, {"T-3", "NotaCredito"}, {"T-4", "NotaRemision"}}

    Private Shared Sub Cargar(url As String)
        Using conexion As New MySqlConnection(ConfigurationManager.ConnectionStrings("IntegradorNew").ConnectionString)
            conexion.Open()
            ' Both tables are emptied first, so each test starts with exactly these four rows and
            ' a single VENTASCONFIG row whose URL_API is the given url (empty by default).
            Call New MySqlCommand("DELETE FROM VENTASPENDIENTES; DELETE FROM VENTASCONFIG", conexion).ExecuteNonQuery()
            Dim config As New MySqlCommand("INSERT INTO VENTASCONFIG (URL_API) VALUES (@url)", conexion)
            config.Parameters.AddWithValue("@url", url)
            config.ExecuteNonQuery()
            For i = 0 To filas.GetLength(0) - 1
                Dim fila As New MySqlCommand("INSERT INTO VENTASPENDIENTES (CODIGO, TIPOMOVIMIENTO) VALUES (@codigo, @tipo)", conexion)
                fila.Parameters.AddWithValue("@codigo", filas(i, 0))
                fila.Parameters.AddWithValue("@tipo", filas(i, 1))
                fila.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Cargar runs before Form1 is built and shown, so the grid the tests read reflects the freshly
    ''' loaded rows.
    ''' </summary>
    Private Shared Function Abrir(Optional url As String = "") As Form1
        Cargar(url)
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    Private Shared Function GrillaDe(form As Form1) As DataGridView
        ' The lookup is by control name and returns Nothing when no direct child of the form has
        ' that name.
        Return form.Controls("dgpendientes")
    End Function

    Friend Shared Function PuertoLibre() As Integer
        ' Port 0 lets the operating system choose a free loopback port, which is released again
        ' before FeApi.Iniciar binds to it.
        Dim libre As New Sockets.TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        PuertoLibre = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
    End Function

    <Fact>
    Sub AlCargarListaTodosLosPendientesConLaCasillaPrimeroYEditable()
        Using form = Abrir()
            Dim grilla = GrillaDe(form)
            Assert.Equal(4, grilla.Rows.Count)
            Assert.Equal("chk", grilla.Columns(0).Name)
            Assert.False(grilla.Columns(0).ReadOnly)
            Assert.Equal("CODIGO", grilla.Columns(1).Name)
            Assert.Equal("TIPOMOVIMIENTO", grilla.Columns(2).Name)
            Assert.True(grilla.Columns(1).ReadOnly AndAlso grilla.Columns(2).ReadOnly)
        End Using
    End Sub

    ''' <summary>
    ''' The last case expects all four types in filas order after choosing "NOTA DE DEBITO".
    ''' </summary>
    <Theory>
    <InlineData("FACTURA", "Factura")>
    <InlineData("NOTA DE CREDITO", "NotaCredito")>
    <InlineData("REMISION", "NotaRemision")>
    <InlineData("NOTA DE DEBITO", "Factura NotaDebito NotaCredito NotaRemision")>
    Sub RefrescarListaSoloElTipoElegido(tipo As String, esperados As String)
        Using form = Abrir()
            form.Controls("cmbcomprobantes").Text = tipo
            CType(form.Controls("btnrefrescar"), Button).PerformClick()
            ' Types are joined with spaces in grid order, so the expected strings depend on row
            ' order as well as content.
            Dim tipos = GrillaDe(form).Rows.Cast(Of DataGridViewRow).Select(Function(f) f.Cells("TIPOMOVIMIENTO").Value.ToString)
            Assert.Equal(esperados, String.Join(" ", tipos))
        End Using
    End Sub

    <Fact>
    Sub MarcarTodoMarcaCadaFila()
        Using form = Abrir()
            CType(form.Controls("btnmarcartodo"), Button).PerformClick()
            Assert.All(GrillaDe(form).Rows.Cast(Of DataGridViewRow), Sub(f) Assert.Equal(True, f.Cells("chk").Value))
        End Using
    End Sub

    ''' <summary>marcadas: las filas a tildar, o "todas" por Marcar Todo.</summary>
    <Theory>
    <InlineData("todas", "GET /factura/T-1 GET /notacredito/T-3 GET /notaremision/T-4")>
    <InlineData("0 1 3", "GET /factura/T-1 GET /notaremision/T-4")>
    Sub ConsultarLlamaLaRutaDelTipoDeCadaFilaMarcada(marcadas As String, esperado As String)
        Dim puerto = PuertoLibre()
        Dim salida As New StringWriter
        ' The listener logs each request, such as "GET /factura/T-1", from a worker thread, so the
        ' captured writer is synchronized.
        Console.SetOut(TextWriter.Synchronized(salida))
        Using api = FeApi.FeApi.Iniciar(puerto), form = Abrir("http://127.0.0.1:" & puerto & "/")
            If marcadas = "todas" Then
                CType(form.Controls("btnmarcartodo"), Button).PerformClick()
            Else
                For Each i In marcadas.Split(" "c)
                    GrillaDe(form).Rows(CInt(i)).Cells("chk").Value = True
                Next
            End If
            Dim hilo As New HiloDelFormulario
            ' This is set before the click so the Awaits inside the Consultar handler capture hilo
            ' and post their continuations to it.
            SynchronizationContext.SetSynchronizationContext(hilo)
            CType(form.Controls("btnconsultar"), Button).PerformClick()
            ' CorrerHastaQueTermine returns True only after OperationCompleted has been called;
            ' ten silent seconds end the run with False.
            Assert.True(hilo.CorrerHastaQueTermine(), "Consultar no termino en el hilo del formulario")
            ' ClientTests puede correr a la vez con otros codigos: solo cuentan las filas T-n.
            Dim pedidos = String.Join(" ", salida.ToString.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Contains("/T-")))
            Assert.Equal(esperado, pedidos)
        End Using
    End Sub

    ''' <summary>
    ''' El hilo del formulario, como en el programa: corre aqui lo que Consultar deja pendiente tras
    ''' cada Await, hasta que Consultar termina (o 10 s sin nada que correr).
    ''' </summary>
    Private Class HiloDelFormulario
        Inherits SynchronizationContext
        ''' <summary>
        ''' Continuations posted by Consultar queue here and run later on the test thread.
        ''' </summary>
        Private ReadOnly pendientes As New Concurrent.BlockingCollection(Of Action)

        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            ' Post only enqueues the callback. Send is not overridden, so the base class keeps
            ' running it synchronously.
            pendientes.Add(Sub() d(state))
        End Sub

        Public Overrides Sub OperationCompleted()
            ' After CompleteAdding, TryTake returns False as soon as the queue is drained, and
            ' IsCompleted becomes True.
            pendientes.CompleteAdding()
        End Sub

        Function CorrerHastaQueTermine() As Boolean
            Dim pendiente As Action = Nothing
            ' TryTake waits up to 10000 ms per item. The loop ends either when adding is complete
            ' and the queue is empty, or on a timeout.
            While pendientes.TryTake(pendiente, 10000)
                pendiente()
            End While
            ' IsCompleted is True only when CompleteAdding was called and every queued item was
            ' taken, which distinguishes completion from a timeout.
            Return pendientes.IsCompleted
        End Function
    End Class
End Class
