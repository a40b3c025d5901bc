Namespace Funcion
    ''' <summary>
    ''' Capa de datos: lee la base MariaDB nombrada por la cadena "IntegradorNew" de App.config.
    ''' </summary>
    Public Class Funcion
        Private ReadOnly cadena As String = ConfigurationManager.ConnectionStrings("IntegradorNew").ConnectionString

        ''' <summary>
        ''' Lista los comprobantes pendientes; la condicion es vacia o un " WHERE ..." completo.
        ''' </summary>
        Public Function recuperarPendientes(condicion As String) As DataTable
            Dim tabla As New DataTable
            Using adaptador As New MySqlDataAdapter("SELECT CODIGO, TIPOMOVIMIENTO FROM VENTASPENDIENTES" & condicion, cadena)
                adaptador.Fill(tabla)
            End Using
            Return tabla
        End Function

        Public Function ExecuteScalar(sql As String) As Object
            Using conexion As New MySqlConnection(cadena)
                conexion.Open()
                Using comando As New MySqlCommand(sql, conexion)
                    Return comando.ExecuteScalar()
                End Using
            End Using
        End Function
    End Class
End Namespace
