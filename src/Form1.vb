' Lists pending sales documents in a grid and queries each ticked one through a web API client.
' Load and the refresh button turn the combo box text into a WHERE clause, which
' recuperarVentasSinVentasDe passes to funcion.recuperarPendientes to rebuild the grid behind a
' leading editable checkbox column. The mark-all button ticks every row. consultar then walks the
' ticked rows, choosing a client call by each row's TIPOMOVIMIENTO and sending its CODIGO. The
' funcion field is created in Load, so the other methods rely on Load having run first.
Imports System.Windows.Forms
Imports System.Drawing
Imports FE
Imports System.Net.Http
Public Class Form1
    ''' <summary>
    ''' Data helper assigned in Form1_Load, used both for the pending list and for reading the API
    ''' URL.
    ''' </summary>
    Public funcion As Funcion.Funcion

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        funcion = New Funcion.Funcion

        ' The text is not upper-cased here, so only these exact spellings match; an empty or
        ' unmatched selection passes an empty condition.
        Dim tipocomprobantes As String = cmbcomprobantes.Text.Trim
        Dim condicion As String = ""
        Select Case tipocomprobantes.Trim
            Case ""

            Case "Factura"
                condicion = " WHERE TIPOMOVIMIENTO = 'Factura'"
            Case "Nota de Credito"
                condicion = " WHERE TIPOMOVIMIENTO = 'NotaCredito'"
            Case "Remision"
                condicion = ""
        End Select

        recuperarVentasSinVentasDe(condicion)
    End Sub

    Sub recuperarVentasSinVentasDe(condicion As String)
        Try
            ' Clearing first keeps repeated refreshes from stacking extra checkbox columns; chk is
            ' added before binding so it sits ahead of the bound columns.
            dgpendientes.Columns.Clear()

            'AGREGAMOS UNA COLUMNA DE CHECKBOX AL PRINCIPIO
            Dim chk As New DataGridViewCheckBoxColumn

            chk.HeaderText = "CONSULTAR"
            chk.Name = "chk"
            chk.Width = 50
            chk.ReadOnly = False

            dgpendientes.Columns.Add(chk)

            dgpendientes.DataSource = funcion.recuperarPendientes(condicion)
            dgpendientes.MultiSelect = False
            dgpendientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect  '  SELECCIONAMOS TODA LA FILA DGV SELECCIONADA

            dgpendientes.DefaultCellStyle.SelectionBackColor = Color.Brown
            dgpendientes.DefaultCellStyle.SelectionForeColor = Color.White
            dgpendientes.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill ' POR LA AMPLITUD 
            dgpendientes.AllowUserToAddRows = False

            ' Every bound column becomes read-only, leaving chk as the only column the user can
            ' edit.
            For Each column As DataGridViewColumn In dgpendientes.Columns
                If column.Name <> "chk" Then
                    column.ReadOnly = True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Ocurrió un error al recuperar los pendientes: " & ex.Message)
        End Try


    End Sub

    Private Sub dgpendientes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgpendientes.CellContentClick

    End Sub

    Private Sub btnrefrescar_Click(sender As Object, e As EventArgs) Handles btnrefrescar.Click
        ' Upper-cased, so for example "Nota de Credito" becomes "NOTA DE CREDITO" and maps to the
        ' NotaCredito filter whatever its letter case.
        Dim tipocomprobantes As String = cmbcomprobantes.Text.ToUpper.Trim
        Dim condicion As String = ""
        Select Case tipocomprobantes.Trim
            Case ""

            Case "FACTURA"
                condicion = " WHERE TIPOMOVIMIENTO = 'Factura'"
            Case "NOTA DE CREDITO"
                condicion = " WHERE TIPOMOVIMIENTO = 'NotaCredito'"
            Case "REMISION"
                condicion = " WHERE TIPOMOVIMIENTO = 'NotaRemision'"
        End Select

        recuperarVentasSinVentasDe(condicion)
    End Sub

    Private Sub btnmarcartodo_Click(sender As Object, e As EventArgs) Handles btnmarcartodo.Click
        Try
            For Each fila As DataGridViewRow In dgpendientes.Rows
                fila.Cells("chk").Value = True
            Next
        Catch ex As Exception
            MessageBox.Show("Ocurrió un error al marcar todas las filas: " & ex.Message)
        End Try
    End Sub

    Public Async Sub consultar()

        Try
            ' The URL is read from VENTASCONFIG on every call; one HttpClient serves every request
            ' in the loop and is disposed when the Using block ends.
            Dim url As String = funcion.ExecuteScalar("SELECT URL_API FROM VENTASCONFIG")
            Using httpClient As New HttpClient()
                Dim client As New Client(url, httpClient)
                ' An unticked cell may hold Nothing, which CBool turns into False, so such rows
                ' are skipped as well.
                For Each fila As DataGridViewRow In dgpendientes.Rows
                    ' Only the rows ticked in the CONSULTAR column are queried.
                    If Not CBool(fila.Cells("chk").Value) Then Continue For
                    Dim lista As List(Of DE)
                    ' Stored types are compared upper-cased, so "NotaCredito" matches
                    ' "NOTACREDITO"; a row with any other type sends no request.
                    If fila.Cells("TIPOMOVIMIENTO").Value.ToString.ToUpper = "FACTURA" Then
                        ' Each request is awaited before the next row, so rows are queried one at
                        ' a time in grid order, and any failure stops the loop with a single
                        ' message.
                        Dim response = Await client.ConsultarFacturaAsync(fila.Cells("CODIGO").Value.ToString)
                        lista = response.DE_List

                    ElseIf fila.Cells("TIPOMOVIMIENTO").Value.ToString.ToUpper = "NOTACREDITO" Then

                        Dim response = Await client.ConsultarNotaCreditoAsync(fila.Cells("CODIGO").Value.ToString)
                        lista = response.DE_List
                    ElseIf fila.Cells("TIPOMOVIMIENTO").Value.ToString.ToUpper = "NOTAREMISION" Then
                        Dim response = Await client.ConsultarNotaRemisionAsync(fila.Cells("CODIGO").Value.ToString)
                        lista = response.DE_List
                    End If
                Next
            End Using

        Catch ex As Exception
            MessageBox.Show("Ocurrió un error al consultar los pendientes: " & ex.Message)
        End Try

    End Sub

    Private Sub btnconsultar_Click(sender As Object, e As EventArgs) Handles btnconsultar.Click
        ' Not awaited: consultar returns at its first Await, and its errors are handled inside it.
        consultar()
    End Sub
End Class
