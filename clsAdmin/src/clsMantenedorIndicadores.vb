' Holds four yes/no action flags (save, delete, search, cancel) for a given date, loaded from the
' admi_Buscar_Indicadores procedure. Acciones_Opcion stores the first returned row's values as
' text, and the Boolean properties translate "S" to True; setting a property changes only the
' value in memory.
Imports System.Data.OleDb
Public Class ClsMantenedorIndicadores

    Dim _opcGrabar As String
    Dim _opcEliminar As String
    Dim _opcBuscar As String
    Dim _opcCancelar As String
    Dim _Error As String = Nothing
    Dim _strConexion As String = Nothing
    Dim _Conn As OleDbConnection = Nothing
    Dim dsIndicadores As New DataSet()

    Public Property strConexion() As String
        Get
            Return (_strConexion)
        End Get
        Set(ByVal Valor As String)
            _strConexion = Valor
        End Set
    End Property
    ''' <summary>
    ''' Any stored text other than "S" reads as False, including Nothing before Acciones_Opcion has
    ''' run.
    ''' </summary>
    Public Property opcGrabar() As Boolean
        Get
            If _opcGrabar = "S" Then
                Return (True)
            Else
                Return (False)
            End If
        End Get
        Set(ByVal Valor As Boolean)
            If Valor = True Then
                _opcGrabar = "S"
            Else
                _opcGrabar = "N"
            End If
        End Set
    End Property
    Public Property opcEliminar() As Boolean
        Get
            If _opcEliminar = "S" Then
                Return (True)
            Else
                Return (False)
            End If
        End Get
        Set(ByVal Valor As Boolean)
            If Valor = True Then
                _opcEliminar = "S"
            Else
                _opcEliminar = "N"
            End If
        End Set
    End Property
    Public Property opcBuscar() As Boolean
        Get
            If _opcBuscar = "S" Then
                Return (True)
            Else
                Return (False)
            End If
        End Get
        Set(ByVal Valor As Boolean)
            If Valor = True Then
                _opcBuscar = "S"
            Else
                _opcBuscar = "N"
            End If
        End Set
    End Property
    Public Property opcCancelar() As Boolean
        Get
            If _opcCancelar = "S" Then
                Return (True)
            Else
                Return (False)
            End If
        End Get
        Set(ByVal Valor As Boolean)
            If Valor = True Then
                _opcCancelar = "S"
            Else
                _opcCancelar = "N"
            End If
        End Set
    End Property

    ''' <summary>
    ''' The connection and adapter are created outside the Try, so an exception there reaches the
    ''' caller instead of _Error.
    ''' </summary>
    Public Sub Acciones_Opcion(ByVal Fecha As String)
        Dim cnn As New Conection.Conexion
        cnn.Str_Conexion = _strConexion
        _Conn = cnn.AbrirConexion()
        ' There is one positional marker; the name "@Fecha" plays no part in binding.
        Dim dao As New OleDbDataAdapter("admi_Buscar_Indicadores ?", _Conn)
        dao.SelectCommand.Parameters.AddWithValue("@Fecha", If(Fecha, ""))
        Try
            dsIndicadores.Clear()
            dao.Fill(dsIndicadores)
            ' Only the first row counts; a row holding "S", "N", "S", "N" enables saving and
            ' searching only.
            If dsIndicadores.Tables(0).Rows.Count > 0 Then
                _opcGrabar = dsIndicadores.Tables(0).Rows(0)("Grabar")
                _opcEliminar = dsIndicadores.Tables(0).Rows(0)("Eliminar")
                _opcBuscar = dsIndicadores.Tables(0).Rows(0)("Buscar")
                _opcCancelar = dsIndicadores.Tables(0).Rows(0)("Cancelar")
            Else
                ' When no row matches the date, every action is turned off.
                _opcGrabar = "N"
                _opcEliminar = "N"
                _opcBuscar = "N"
                _opcCancelar = "N"
            End If
        Catch ex As Exception
            _Error = ex.Message
        Finally
            dao.Dispose()
            dsIndicadores.Dispose()
            cnn.CerrarConexion(_Conn)
        End Try
    End Sub

End Class
