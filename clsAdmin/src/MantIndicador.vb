Imports System.Data
Imports System.Data.OleDb
''' <summary>
''' Maintains the indicator values for one date. Buscar loads Dolar, Euro and Ipsa for fecha, Grabar
''' validates and saves all four values, and Eliminar deletes the date. BuscarMasivo only reports
''' whether rows exist. Outcomes are exposed through Existe and msgError.
''' </summary>
Public Class MantIndicador
    Private _Fecha As String = Nothing
    Private _Ipsa As String = Nothing
    Private _Dolar As String = Nothing
    Private _Euro As String = Nothing
    ''' <summary>
    ''' Only Buscar and BuscarMasivo set this. It is True when admi_Buscar_Indicadores returned at
    ''' least one row.
    ''' </summary>
    Private _Existe As Boolean = False
    Private _Error As String = Nothing

    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing
    ''' <summary>
    ''' Public and created once, so every Fill adds into the same DataSet and callers can read the
    ''' rows after BuscarMasivo.
    ''' </summary>
    Public dsManIndicador As New DataSet

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property
    Public ReadOnly Property msgError() As String
        Get
            Return _Error
        End Get
    End Property

    Public Property fecha() As String
        Get
            Return _Fecha
        End Get
        Set(ByVal value As String)
            _Fecha = value
        End Set
    End Property
    Public Property Ipsa() As String
        Get
            Return _Ipsa
        End Get
        Set(ByVal value As String)
            _Ipsa = value
        End Set
    End Property
    ''' <summary>
    ''' Dolar, Euro and Ipsa are held as text. Grabar passes them into Decimal parameters, so they
    ''' must be numeric strings the provider can convert.
    ''' </summary>
    Public Property Dolar() As String
        Get
            Return _Dolar
        End Get
        Set(ByVal value As String)
            _Dolar = value
        End Set
    End Property
    Public Property Euro() As String
        Get
            Return _Euro
        End Get
        Set(ByVal value As String)
            _Euro = value
        End Set
    End Property

    ''' <summary>
    ''' Requires fecha. Fills the shared DataSet through admi_Buscar_Indicadores and maps each row's
    ''' Valor into a property according to its Id_Indicador.
    ''' </summary>
    Public Sub Buscar()
        Dim Str_Con As Conection.Conexion
        Dim da As OleDbDataAdapter

        If _Fecha = "" Then
            _Error = "Debe ingresar Fecha"
            Exit Sub
        End If

        Try

            Str_Con = New Conection.Conexion()
            Str_Con.Str_Conexion = _strConexion
            _Conn = Str_Con.AbrirConexion

            da = New OleDbDataAdapter("admi_Buscar_Indicadores", _Conn)
            da.SelectCommand.CommandType = CommandType.StoredProcedure
            da.SelectCommand.Parameters.Add("@fecha", OleDbType.VarChar).Value = _Fecha
            da.Fill(dsManIndicador)


            If dsManIndicador.Tables(0).Rows.Count > 0 Then

                For i As Integer = 0 To dsManIndicador.Tables(0).Rows.Count - 1

                    ' The mapping is 1 → Dolar, 2 → Euro and 3 → Ipsa. Rows with any other id are
                    ' ignored, and when two rows share an id the later one wins. For example, rows
                    ' (1, 850) and (3, 5600) set Dolar to 850 and Ipsa to 5600, and Euro keeps its
                    ' previous value.
                    Select Case dsManIndicador.Tables(0).Rows(i).Item("Id_Indicador")
                        Case Is = 1
                            _Dolar = dsManIndicador.Tables(0).Rows(i).Item("Valor")

                        Case Is = 2
                            _Euro = dsManIndicador.Tables(0).Rows(i).Item("Valor")
                        Case Is = 3
                            _Ipsa = dsManIndicador.Tables(0).Rows(i).Item("Valor")
                    End Select

                Next
                _Existe = True

            Else

                _Existe = False

            End If

            Str_Con.CerrarConexion(_Conn)
            da.Dispose()
            dsManIndicador.Dispose()

        Catch ex As Exception

            _Error = ex.Message

        End Try

    End Sub
    ''' <summary>
    ''' Calls the same procedure as Buscar but skips the date check and the mapping. It only sets
    ''' Existe and leaves the rows in dsManIndicador for the caller.
    ''' </summary>
    Public Sub BuscarMasivo()
        Try

            Dim Str_Con As Conection.Conexion = New Conection.Conexion()

            Str_Con.Str_Conexion = _strConexion
            _Conn = Str_Con.AbrirConexion

            Dim da As OleDbDataAdapter = New OleDbDataAdapter("admi_Buscar_Indicadores", _Conn)
            da.SelectCommand.CommandType = CommandType.StoredProcedure
            da.SelectCommand.Parameters.Add("@fecha", OleDbType.VarChar).Value = _Fecha
            da.Fill(dsManIndicador)


            If dsManIndicador.Tables(0).Rows.Count > 0 Then

                _Existe = True

            Else

                _Existe = False

            End If

            Str_Con.CerrarConexion(_Conn)
            da.Dispose()
            dsManIndicador.Dispose()

        Catch ex As Exception

            _Error = ex.Message

        End Try

    End Sub
    ''' <summary>
    ''' Clears _Error and appends one line for each empty field, returning True only when all four
    ''' are filled. For example, with Ipsa and Euro empty, msgError holds "- Debe ingresar Ipsa" and
    ''' "- Debe ingresar Euro", each followed by vbCrLf, and the result is False.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""
        
        If _Fecha = "" Then

            _Error = _Error & "- Debe ingresar La fecha." & vbCrLf

        End If
        If _Ipsa = "" Then

            _Error = _Error & "- Debe ingresar Ipsa" & vbCrLf

        End If
        If _Dolar = "" Then

            _Error = _Error & "- Debe ingresar Dolar" & vbCrLf

        End If
        If _Euro = "" Then

            _Error = _Error & "- Debe ingresar Euro" & vbCrLf

        End If

        If _Error = "" Then
            Return True

        Else

            Return False

        End If



    End Function
    ''' <summary>
    ''' When Validar_Datos fails, nothing is written and the validation list stays in msgError.
    ''' Otherwise it runs admi_Actualiza_Indicador, and a successful save leaves msgError empty
    ''' because validation cleared it.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() = True Then

            Try
                Dim Str_Con As Conection.Conexion = New Conection.Conexion()
                Dim ComandosSQL As OleDbCommand = New OleDbCommand()

                Str_Con.Str_Conexion = _strConexion
                ComandosSQL.Connection = Str_Con.AbrirConexion

                If Str_Con.Conexion_Exitosa = True Then
                    Try
                        With ComandosSQL
                            .CommandType = CommandType.StoredProcedure
                            .CommandText = "admi_Actualiza_Indicador"

                            ' The date is sent as text of size 10 and the three values as Decimal.
                            ' A string that can't be converted makes the execution fail, which
                            ' lands in the inner Catch.
                            .Parameters.Add("@fecha", OleDbType.VarChar, 10).Value = _Fecha
                            .Parameters.Add("@Ipsa", OleDbType.Decimal, 14).Value = _Ipsa
                            .Parameters.Add("@dolar", OleDbType.Decimal, 14).Value = _Dolar
                            .Parameters.Add("@Euro", OleDbType.Decimal, 14).Value = _Euro
                            ' --------------------------------------

                            .Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output
                            .ExecuteNonQuery()
                        End With

                        ' Only an exact "OK" counts as success. Any other text from the procedure
                        ' becomes msgError.
                        If ComandosSQL.Parameters("@STR_ERROR").Value <> "OK" Then
                            _Error = ComandosSQL.Parameters("@STR_ERROR").Value
                        End If

                    Catch ex As Exception

                        ' This inner Catch handles failures while running the command. The outer
                        ' Catch handles failures before that, such as opening the connection, and
                        ' separates its message with "<BR>" instead of vbCrLf.
                        _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message

                    Finally

                        Str_Con.CerrarConexion(ComandosSQL.Connection)
                        ComandosSQL.Dispose()

                    End Try
                Else

                    ' A failed open is reported with the message Conexion exposes through
                    ' getError.
                    _Error = Str_Con.getError

                End If


            Catch ex As Exception
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes the indicators stored for fecha through admi_Elimina_Indicador. Unlike Grabar, it
    ''' requires only the date.
    ''' </summary>
    Public Sub Eliminar()

        If _Fecha = "" Then

            _Error = "Debe ingresar Fecha"
            Exit Sub

        End If


        Dim Str_Con As Conection.Conexion = New Conection.Conexion()
        Dim ComandosSQL As OleDbCommand = New OleDbCommand()

        Try

            Str_Con.Str_Conexion = _strConexion
            ComandosSQL.Connection = Str_Con.AbrirConexion

            If Str_Con.Conexion_Exitosa = True Then

                With ComandosSQL
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "admi_Elimina_Indicador"

                    .Parameters.Add("@fecha", OleDbType.VarChar, 10).Value = _Fecha
                    .Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output
                    .ExecuteNonQuery()
                End With

                ' Uses the same "OK" convention as Grabar.
                If ComandosSQL.Parameters("@STR_ERROR").Value <> "OK" Then
                    _Error = ComandosSQL.Parameters("@STR_ERROR").Value

                End If

            End If

        Catch ex As Exception

            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message

        Finally

            ' Closes the connection and disposes the command on both success and failure.
            Str_Con.CerrarConexion(ComandosSQL.Connection)
            ComandosSQL.Dispose()

        End Try

    End Sub

End Class
