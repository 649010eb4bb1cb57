' Keeps one country's code, description and customs code, reads and writes them through stored
' procedures over OleDb, and fills web or Windows Forms lists with the countries. Callers set
' strConexion and the key or search properties, call Buscar, BuscarMasivo, Grabar or Eliminar,
' then read Existe, msgError and the public dataset. Failures are stored as text in _Error and are
' not thrown. Buscar and BuscarMasivo fill dsDataset, which the web filler and the first Windows
' Forms filler then bind, so these calls must run on the same instance in that order.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Conection

Public Class Paises

    ''' <summary>
    ''' Country key, sent as a VarChar of size 2 by Grabar and Eliminar. VB string comparison treats
    ''' Nothing as "", so the emptiness checks reject both.
    ''' </summary>
    Private _IDPais As String = Nothing
    Private _Descripcion As String = Nothing
    ''' <summary>
    ''' Customs code read from PAIS_CODADUANA. It is reset to 0 when Buscar finds no row.
    ''' </summary>
    Private _CodAduana As Integer = 0
    'Para búsquedas (Buscar())
    Private _BOrden As String = "A"
    ''' <summary>
    ''' Order and mode letters for the list query. Both default to "A", and the combo fillers set
    ''' them back to "A" before each load.
    ''' </summary>
    Private _BForma As String = "A"
    Private _BBuscarTXT As String = ""

    'Devoluciones
    Private _Existe As Boolean = False
    ''' <summary>
    ''' Last error text. Buscar, Eliminar and validation reset it to "", while BuscarMasivo writes
    ''' it only when it catches an exception.
    ''' </summary>
    Private _Error As String = Nothing

    Dim _strConexion As String = Nothing
    ''' <summary>
    ''' Each search opens its own connection through Conexion and stores it here until it is passed
    ''' back to be closed.
    ''' </summary>
    Dim _Conn As OleDbConnection = Nothing
    ''' <summary>
    ''' Public so that callers and the combo fillers can read the rows loaded by Buscar and
    ''' BuscarMasivo.
    ''' </summary>
    Public dsDataset As New DataSet

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    ''' <summary>
    ''' Solo es de lectura, recoge de la busqueda.
    ''' </summary>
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

    Public Property IDPais() As String
        Get
            Return _IDPais
        End Get
        Set(ByVal value As String)
            _IDPais = value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return _Descripcion
        End Get
        Set(ByVal value As String)
            _Descripcion = value
        End Set
    End Property

    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal value As String)
            _BOrden = value
        End Set
    End Property

    Public Property CodigoAduna() As Integer
        Get
            Return _CodAduana
        End Get
        Set(ByVal value As Integer)
            _CodAduana = value
        End Set
    End Property

    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal value As String)
            _BForma = value
        End Set
    End Property

    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal value As String)
            _BBuscarTXT = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up one country by _IDPais, copies the first returned row into the properties and sets
    ''' Existe. An empty ID stops the lookup with a message and leaves the other fields unchanged.
    ''' </summary>
    Public Sub Buscar()
        _Error = ""
        If _IDPais = "" Then
            _Error = "Debe ingresar código del País."
            Exit Sub
        End If

        Try
            Dim cConecction As New Conexion
            Dim daDataAdapter As OleDbDataAdapter

            cConecction.Str_Conexion = _strConexion
            _Conn = cConecction.AbrirConexion

            ' OleDb binds ? placeholders by position, so the single parameter added next fills
            ' @IdPais. The name given to Parameters.Add plays no part in the matching.
            daDataAdapter = New OleDbDataAdapter("admi_Buscar_Paises  @IdPais=?", _Conn)
            daDataAdapter.SelectCommand.Parameters.Add("@IdPais", OleDbType.VarChar).Value = _IDPais
            daDataAdapter.Fill(dsDataset)

            ' Only the first row is read. When no row is found, the description and customs code are emptied.
            If dsDataset.Tables(0).Rows.Count > 0 Then
                _Descripcion = CStr(dsDataset.Tables(0).Rows(0)("PAIS_DESCRIPCION"))
                _CodAduana = CInt(dsDataset.Tables(0).Rows(0)("PAIS_CODADUANA"))
                _Existe = True
            Else
                _Descripcion = ""
                _CodAduana = 0
                _Existe = False
            End If

            cConecction.CerrarConexion(_Conn)

            daDataAdapter.Dispose()
            dsDataset.Dispose()

        Catch ex As Exception
            _Error = ex.Message
        End Try
    End Sub
    Public Sub BuscarMasivo()

        Try
            Dim cConecction As New Conexion
            Dim daDataAdapter As OleDbDataAdapter

            cConecction.Str_Conexion = _strConexion
            _Conn = cConecction.AbrirConexion

            daDataAdapter = New OleDbDataAdapter("admi_Buscar_Paises  @IdPais='', @Orden=?, @Forma=?, @Buscar=?", _Conn)
            ' These parameters are added in the same order as the ? marks in the text. If(x, "")
            ' sends "" when a property was set to Nothing.
            daDataAdapter.SelectCommand.Parameters.Add("@Orden", OleDbType.VarChar).Value = If(_BOrden, "")
            daDataAdapter.SelectCommand.Parameters.Add("@Forma", OleDbType.VarChar).Value = If(_BForma, "")
            daDataAdapter.SelectCommand.Parameters.Add("@Buscar", OleDbType.VarChar).Value = If(_BBuscarTXT, "")
            daDataAdapter.Fill(dsDataset)

            If dsDataset.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            cConecction.CerrarConexion(_Conn)

            daDataAdapter.Dispose()
            dsDataset.Dispose()

        Catch ex As Exception
            _Error = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Adds one "- " line ending in CRLF for each missing field and returns True only when none
    ''' were added. With both ID and description empty, msgError holds two lines.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""

        If _IDPais = "" Then
            _Error += "- Debe ingresar el Código del País." & vbCrLf
        End If
        If _Descripcion = "" Then
            _Error += "- Debe ingresar la Descripción del País" & vbCrLf
        End If
        If _Error = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Saves through admi_Actualiza_Pais only after validation passes. Otherwise nothing is sent
    ''' and msgError keeps the validation lines.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() Then
            Try
                Dim Conecction As New Conexion
                Dim Comando As New OleDbCommand

                Conecction.Str_Conexion = _strConexion
                Comando.Connection = Conecction.AbrirConexion
                ' If the connection did not open, Conexion's own error text becomes msgError and
                ' no command runs.
                If Conecction.Conexion_Exitosa Then
                    Try
                        Comando.CommandType = CommandType.StoredProcedure
                        Comando.CommandText = "admi_Actualiza_Pais"

                        Comando.Parameters.Add("@Id_Codigo", OleDbType.VarChar, 2).Value = _IDPais
                        Comando.Parameters.Add("@Descripcion", OleDbType.VarChar, 35).Value = _Descripcion
                        Comando.Parameters.Add("@CodAduana", OleDbType.VarChar, 35).Value = _CodAduana

                        ' The region, state and province flags are always sent as "N", since this
                        ' class has no properties for them.
                        Comando.Parameters.Add("@Region", OleDbType.Char, 1).Value = "N"
                        Comando.Parameters.Add("@Estado", OleDbType.Char, 1).Value = "N"
                        Comando.Parameters.Add("@Provincia", OleDbType.Char, 1).Value = "N"

                        ' The procedure reports its outcome in this output text. "OK" means
                        ' success, and any other value is copied to msgError as the message.
                        Comando.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                        Comando.ExecuteNonQuery()
                        If Comando.Parameters("@STR_ERROR").Value <> "OK" Then
                            _Error = CType(Comando.Parameters("@STR_ERROR").Value, String)
                        End If
                    Catch ex As Exception
                        ' The Finally below closes the connection and disposes the command whether
                        ' or not ExecuteNonQuery threw.
                        _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
                    Finally
                        Conecction.CerrarConexion(Comando.Connection)
                        Comando.Dispose()
                    End Try
                Else
                    _Error = Conecction.getError
                End If
            Catch ex As Exception
                ' Reached when opening the connection itself throws. This message is joined with
                ' an HTML line break, not CRLF.
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes the country with code _IDPais through admi_Elimina_Pais, using the same "OK" output
    ''' convention as Grabar. An empty code returns at once with a message.
    ''' </summary>
    Public Sub Eliminar()
        _Error = ""
        If _IDPais = "" Then
            _Error = "Debe ingresar código del País."
            Exit Sub
        End If
        Dim Conecction As New Conexion
        Dim Comando As New OleDbCommand
        Try
            Conecction.Str_Conexion = _strConexion
            Comando.Connection = Conecction.AbrirConexion
            If Conecction.Conexion_Exitosa Then
                Comando.CommandType = CommandType.StoredProcedure
                Comando.CommandText = "admi_Elimina_Pais"

                Comando.Parameters.Add("@Id_Codigo", OleDbType.VarChar, 2).Value = _IDPais

                Comando.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                Comando.ExecuteNonQuery()
                If Comando.Parameters("@STR_ERROR").Value <> "OK" Then
                    _Error = CType(Comando.Parameters("@STR_ERROR").Value, String)
                End If
            Else
                _Error = Conecction.getError
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
        Finally
            ' The Finally hands the command's connection back to Conexion on every path through
            ' the Try, including a failed open or execution.
            Conecction.CerrarConexion(Comando.Connection)
            Comando.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a web drop-down with every country, showing the description and using PAIS_ID_PAIS as
    ''' the value. The empty Catch swallows failures, and the Finally then puts a "-- vacio --" item
    ''' with value "0" first. With three countries found the list holds four items, and a failed
    ''' query still leaves that placeholder at the top.
    ''' </summary>
    Public Sub Llenar_cboPais(ByRef cbo As System.Web.UI.WebControls.DropDownList)
        'populate drop down list from database
        Try

            ' Overwrites the caller's search settings so the list is unfiltered. Orden, Forma and
            ' BuscarTXT keep these values afterwards.
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            BuscarMasivo()
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "PAIS_DESCRIPCION"
            cbo.DataValueField = "PAIS_ID_PAIS"
            cbo.DataBind()
        Catch
        Finally
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = CStr(0)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the combo and dsDataset, reloads the full list and binds the table only when it has
    ''' rows. With AgregaVacio, a new row whose description is " " is inserted at index 0 of the
    ''' bound table, so it shows as the first entry.
    ''' </summary>
    Public Sub Llenar_cboPaisWForms(ByRef cbo As System.Windows.Forms.ComboBox, Optional AgregaVacio As Boolean = False)
        'populate drop down list from database
        Try

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ' Emptied first because Fill adds rows to a table that already exists rather than
            ' replacing it.
            dsDataset.Clear()
            BuscarMasivo()
            If dsDataset.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = dsDataset.Tables(0)
                cbo.DisplayMember = "PAIS_DESCRIPCION"
                cbo.ValueMember = "PAIS_ID_PAIS"
            End If
            If AgregaVacio Then
                dsDataset.Tables(0).Rows.InsertAt(dsDataset.Tables(0).NewRow(), 0)
                dsDataset.Tables(0).Rows(0)(cbo.DisplayMember) = " "
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Llena el objeto ComboBox de Winforms.
    ''' </summary>
    ''' <param name="cbo">Objeto ComboBox</param>
    ''' <param name="ds">DataSet utilizado</param>
    ''' <param name="AgregaVacio">Si lleva vacío al inicio.</param>
    ''' <remarks></remarks>
    Public Sub Llenar_cboPaisWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet, Optional AgregaVacio As Boolean = False)
        'populate drop down list from database

        Try
            ' Loads into the caller's dataset instead of dsDataset, through an adapter of its own.
            ' The search values are reset and then written directly into the command text.
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()

            Dim cConecction As New Conexion
            Dim daDataAdapter As OleDbDataAdapter

            cConecction.Str_Conexion = _strConexion
            _Conn = cConecction.AbrirConexion

            ' With the values just set, the text sent is admi_Buscar_Paises  @IdPais='',
            ' @Orden='A', @Forma='A', @Buscar='' and no parameters are bound.
            daDataAdapter = New OleDbDataAdapter("admi_Buscar_Paises  @IdPais='', @Orden='" & _BOrden & "', @Forma='" & _BForma & "', @Buscar='" & _BBuscarTXT & "'", _Conn)
            daDataAdapter.Fill(ds)
            ' Closed right after Fill and before binding, since the rows now live in ds.
            cConecction.CerrarConexion(_Conn)

            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "PAIS_DESCRIPCION"
                cbo.ValueMember = "PAIS_ID_PAIS"
            End If
            If AgregaVacio Then
                ds.Tables(0).Rows.InsertAt(ds.Tables(0).NewRow(), 0)
                ' Gives the inserted first row the label "-- vacio --". Its PAIS_ID_PAIS is never
                ' assigned.
                ds.Tables(0).Rows(0)(cbo.DisplayMember) = "-- vacio --"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try

    End Sub
End Class
