' Looks up, saves and deletes one comuna, keyed by region, province and comuna codes, and fills
' web and desktop combo boxes with comuna rows. Callers set strConexion and the key or data
' properties first, then call a method and read Existe, msgError and the data properties
' afterwards. Reads go through the admi_Buscar_Comunas procedure into a DataSet, and writes call
' admi_Actualiza_Comuna or admi_Elimina_Comuna, which report their outcome in an output @STR_ERROR
' parameter. Each method opens its own connection through Conection.Conexion. Most failures are
' caught and reported as text in msgError rather than thrown to the caller.
Option Explicit On

Imports System.Data.OleDb
Imports Conection.Conexion
Imports System.Web.UI.WebControls
Public Class Comunas

    ''' <summary>
    ''' Together with _IDProvincia and _IDComuna this forms the key used by Buscar, Grabar and
    ''' Eliminar; 0 means "not given" and fails their validation.
    ''' </summary>
    Private _IDRegion As Integer = 0
    Private _DescRegion As String = Nothing
    Private _IDProvincia As Integer = 0
    Private _DescProvincia As String = Nothing
    Private _IDComuna As Integer = 0
    Private _Descripcion As String = Nothing
    Private _CONARA As Integer = 0
    Private _Tesoreria As Integer = 0
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""
    ''' <summary>
    ''' Set only by Buscar and BuscarMasivo, to whether their query returned at least one row; other
    ''' methods leave the previous value in place.
    ''' </summary>
    Private _Existe As Boolean = False
    ''' <summary>
    ''' Stays Nothing until a method sets it; Buscar, Eliminar and Grabar start from "", but
    ''' BuscarMasivo and the fill methods only write it on an exception, so an older message
    ''' survives a successful listing.
    ''' </summary>
    Private _Error As String = Nothing
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Reassigned by each query method to the connection it just opened.
    ''' </summary>
    Private _Conn As OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' Shared result holder: Buscar and BuscarMasivo clear and refill it, and the fill methods that
    ''' call BuscarMasivo bind to its first table, so every call replaces the previous results.
    ''' </summary>
    Public dsDataSet As New DataSet()

    Public Property strConexion() As String
        Get
            Return (Me._strConexion)
        End Get
        Set(ByVal Value As String)
            Me._strConexion = Value
        End Set
    End Property
    Public ReadOnly Property Existe() As Boolean
        Get
            Return (Me._Existe)
        End Get
    End Property
    ''' <summary>
    ''' After Buscar, Grabar or Eliminar, an empty string means success; validation messages are
    ''' joined with vbCrLf.
    ''' </summary>
    Public ReadOnly Property msgError() As String
        Get
            Return (Me._Error)
        End Get
    End Property
    Public Property IDRegion() As Integer
        Get
            Return (Me._IDRegion)
        End Get
        Set(ByVal Value As Integer)
            Me._IDRegion = Value
        End Set
    End Property
    Public Property DescRegion() As String
        Get
            Return (Me._DescRegion)
        End Get
        Set(ByVal Value As String)
            Me._DescRegion = Value
        End Set
    End Property
    Public Property IDProvincia() As Integer
        Get
            Return (Me._IDProvincia)
        End Get
        Set(ByVal Value As Integer)
            Me._IDProvincia = Value
        End Set
    End Property
    Public Property DescProvincia() As String
        Get
            Return (Me._DescProvincia)
        End Get
        Set(ByVal Value As String)
            Me._DescProvincia = Value
        End Set
    End Property
    Public Property IDComuna() As Integer
        Get
            Return (Me._IDComuna)
        End Get
        Set(ByVal Value As Integer)
            Me._IDComuna = Value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return (Me._Descripcion)
        End Get
        Set(ByVal Value As String)
            Me._Descripcion = Value
        End Set
    End Property
   Public Property CONARA() As Integer
        Get
            Return (Me._CONARA)
        End Get
        Set(ByVal Value As Integer)
            Me._CONARA = Value
        End Set
    End Property
    Public Property Tesoreria() As Integer
        Get
            Return (Me._Tesoreria)
        End Get
        Set(ByVal Value As Integer)
            Me._Tesoreria = Value
        End Set
    End Property
    Public Property Orden() As String
        Get
            Return (Me._BOrden)
        End Get
        Set(ByVal Value As String)
            Me._BOrden = Value
        End Set
    End Property
    Public Property Forma() As String
        Get
            Return (Me._BForma)
        End Get
        Set(ByVal Value As String)
            Me._BForma = Value
        End Set
    End Property
    Public Property BuscarTXT() As String
        Get
            Return (Me._BBuscarTXT)
        End Get
        Set(ByVal Value As String)
            Me._BBuscarTXT = Value
        End Set
    End Property
    ''' <summary>
    ''' Validates the three key codes, then reads one comuna and copies its description, CONARA code
    ''' and treasury code into the properties. When no row comes back, it clears those properties
    ''' and sets Existe to False. Example: IDRegion=5, IDProvincia=0, IDComuna=3 adds only the
    ''' province message, so no query runs and Existe keeps its old value.
    ''' </summary>
    Public Sub Buscar()
        Me._Error = ""
        ' Each message is prefixed with vbCrLf, so a non-empty msgError from this method begins
        ' with a line break.
        If Me._IDRegion = 0 Then Me._Error &= vbCrLf & "Debe ingresar código de la Región (campo numerico de dos digitos enteros)."
        If Not (IsNumeric(Me._IDRegion)) Then Me._Error &= vbCrLf & "El Código de la Región debe ser un campo numerico de dos digitos."
        If Me._IDProvincia = 0 Then Me._Error &= vbCrLf & "Debe ingresar código de la Provincia (campo numerico de dos digitos enteros)."
        If Not (IsNumeric(Me._IDProvincia)) Then Me._Error &= vbCrLf & "El Código de la Provincia debe ser un campo numerico de dos digitos."
        If Me._IDComuna = 0 Then Me._Error &= vbCrLf & "Debe ingresar código de la Comuna (campo numerico de dos digitos enteros)."
        If Not (IsNumeric(Me._IDComuna)) Then Me._Error &= vbCrLf & "El Código de la Comuna debe ser un campo numerico de dos digitos."

        If Me._Error = "" Then
            Try
                Dim clsC As New Conection.Conexion
                Dim objDataAdapter1 As OleDbDataAdapter
                clsC.Str_Conexion = Me._strConexion
                Me._Conn = clsC.AbrirConexion
                ' The integer codes are written into the command text, e.g. "admi_Buscar_Comunas
                ' @IdRegion=5, @IdProvincia=2, @idComuna=3". No @Buscar, @Orden or @Forma
                ' arguments are sent here.
                objDataAdapter1 = New OleDbDataAdapter("admi_Buscar_Comunas @IdRegion=" & Me._IDRegion & ", @IdProvincia=" & Me._IDProvincia & ", @idComuna=" & Me._IDComuna, Me._Conn)
                ' Clear removes the rows left by a previous call, so Fill loads only this query's
                ' rows instead of adding them to old ones.
                dsDataSet.Clear()
                objDataAdapter1.Fill(dsDataSet)

                ' Only the first row is read. CStr or CInt on a DBNull column throws, which the
                ' Catch turns into msgError and leaves the properties assigned so far in place.
                If dsDataSet.Tables.Item(0).Rows.Count > 0 Then
                    Me._Descripcion = CStr(dsDataSet.Tables(0).Rows(0).Item("comu_descripcion"))
                    Me._CONARA = CInt(dsDataSet.Tables(0).Rows(0).Item("comu_conara_sii"))
                    Me._Tesoreria = CInt(dsDataSet.Tables(0).Rows(0).Item("comu_tesoreria"))
                    Me._Existe = True
                Else
                    Me._Existe = False
                    Me._Descripcion = ""
                    Me._CONARA = 0
                    Me._Tesoreria = 0
                End If

                clsC.CerrarConexion(Me._Conn)
                objDataAdapter1.Dispose()
                dsDataSet.Dispose()

            Catch ex As Exception
                Me._Error = ex.Message
            End Try
        End If

    End Sub
    Public Sub BuscarMasivo()
        Try
            Dim clsC As New Conection.Conexion
            Dim objDataAdapter1 As OleDbDataAdapter
            clsC.Str_Conexion = Me._strConexion
            Me._Conn = clsC.AbrirConexion
            ' Single quotes in the text values are doubled before they go into the quoted SQL
            ' literals. A search text of a'b is therefore sent as @Buscar='a''b'.
            objDataAdapter1 = New OleDbDataAdapter("admi_Buscar_Comunas @IdRegion=" & Me._IDRegion & ", @idProvincia=" & Me._IDProvincia & ", @idComuna=0" & ", @Buscar='" & Replace(Me._BBuscarTXT, "'", "''") & "', @Orden='" & Replace(Me._BOrden, "'", "''") & "', @Forma='" & Replace(Me._BForma, "'", "''") & "'", Me._Conn)
            dsDataSet.Clear()
            objDataAdapter1.Fill(dsDataSet)
            ' The rows stay in dsDataSet for the caller or for the fill methods, and Existe only
            ' says whether there were any.
            If dsDataSet.Tables.Item(0).Rows.Count > 0 Then
                Me._Existe = True
            Else
                Me._Existe = False
            End If
            clsC.CerrarConexion(Me._Conn)
            objDataAdapter1.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            Me._Error = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Resets _Error and adds one "- " line for each missing field, returning True only when
    ''' nothing was added. In VB a Nothing string equals "", so a description that was never set
    ''' also fails here.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        Me._Error = ""

        'verifica si los datos ingresados son correctos

        If Me._IDRegion = 0 Then Me._Error &= "- Debe selecionar la Región." & vbCrLf
        If Me._IDProvincia = 0 Then Me._Error &= "- - Debe selecionar la Provincia." & vbCrLf
        If Me._IDComuna = 0 Then Me._Error &= "- Debe ingresar el Código de la Comuna (numerico de dos digitos enteros distinto de cero)." & vbCrLf
        If Me._Descripcion = "" Then Me._Error &= "- Debe ingresar la Descripción de la Provincia" & vbCrLf

        If Me._Error = "" Then
            Return (True)
        Else
            Return (False)
        End If
    End Function
    Public Sub Grabar()
        If Validar_Datos() Then
            Dim oComando As OleDb.OleDbCommand
            Dim clsC As Conection.Conexion
            Try
                clsC = New Conection.Conexion
                oComando = New OleDb.OleDbCommand
                clsC.Str_Conexion = Me._strConexion
                oComando.Connection = clsC.AbrirConexion

                ' When the connection did not open, the Conexion object's own message becomes
                ' msgError and no command runs.
                If clsC.Conexion_Exitosa Then
                    Try
                        oComando.CommandType = CommandType.StoredProcedure
                        oComando.CommandText = "admi_Actualiza_Comuna"
                        oComando.Parameters.Add("@id_Region", OleDbType.Integer, 4).Value = Me._IDRegion
                        oComando.Parameters.Add("@id_Provincia", OleDbType.Integer, 4).Value = Me._IDProvincia
                        oComando.Parameters.Add("@id_Comuna", OleDbType.Integer, 4).Value = Me._IDComuna
                        oComando.Parameters.Add("@Descripcion", OleDbType.VarChar, 35).Value = Me._Descripcion
                        oComando.Parameters.Add("@Conara", OleDbType.Decimal, 7).Value = Me._CONARA
                        oComando.Parameters.Add("@Tesoreria", OleDbType.Integer, 4).Value = Me._Tesoreria

                        ' The output parameter is added last and read only after ExecuteNonQuery
                        ' has filled it.
                        oComando.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output
                        oComando.ExecuteNonQuery()
                        If oComando.Parameters.Item("@STR_ERROR").Value <> "OK" Then
                            Me._Error = CStr(oComando.Parameters.Item("@STR_ERROR").Value)
                        End If

                    Catch e As Exception
                        ' The inner handler covers failures of the procedure call itself, and its
                        ' Finally closes the connection and disposes the command in either case.
                        Me._Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & e.Message
                    Finally
                        clsC.CerrarConexion(oComando.Connection)
                        oComando.Dispose()
                    End Try
                Else
                    Me._Error = clsC.getError
                End If
            Catch ex As Exception
                ' The outer handler catches failures while creating the command or opening the
                ' connection. It joins its text with an HTML "<BR>" instead of the vbCrLf used by
                ' the inner handler.
                Me._Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try
        End If
    End Sub
    Public Sub Eliminar()
        Me._Error = ""
        If Me._IDRegion = 0 Then Me._Error &= vbCrLf & "Debe ingresar código de la Región (campo numerico de dos digitos enteros)."
        If Not (IsNumeric(Me._IDRegion)) Then Me._Error &= vbCrLf & "El Código de la Región debe ser un campo numerico de dos digitos."
        If Me._IDProvincia = 0 Then Me._Error &= vbCrLf & "Debe ingresar código de la Provincia (campo numerico de dos digitos enteros)."
        If Not (IsNumeric(Me._IDProvincia)) Then Me._Error &= vbCrLf & "El Código de la Provincia debe ser un campo numerico de dos digitos."
        If Me._IDComuna = 0 Then Me._Error &= vbCrLf & "Debe ingresar código de la Comuna (campo numerico de dos digitos enteros)."
        If Not (IsNumeric(Me._IDComuna)) Then Me._Error &= vbCrLf & "El Código de la Comuna debe ser un campo numerico de dos digitos."

        If Me._Error = "" Then
            Dim oComando As OleDb.OleDbCommand
            Dim clsC As New Conection.Conexion
            oComando = New OleDb.OleDbCommand
            Try
                clsC.Str_Conexion = Me._strConexion
                oComando.Connection = clsC.AbrirConexion
                If clsC.Conexion_Exitosa Then
                    oComando.CommandType = CommandType.StoredProcedure
                    oComando.CommandText = "admi_Elimina_Comuna"
                    oComando.Parameters.Add("@id_Region", OleDbType.Integer, 4).Value = Me._IDRegion
                    oComando.Parameters.Add("@id_Provincia", OleDbType.Integer, 4).Value = Me._IDProvincia
                    oComando.Parameters.Add("@id_Comuna", OleDbType.Integer, 4).Value = Me._IDComuna
                    oComando.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output
                    oComando.ExecuteNonQuery()
                    If oComando.Parameters.Item("@STR_ERROR").Value <> "OK" Then
                        Me._Error = CStr(oComando.Parameters.Item("@STR_ERROR").Value)
                    End If
                Else
                    Me._Error = clsC.getError
                End If

            Catch ex As Exception
                Me._Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
            Finally
                clsC.CerrarConexion(oComando.Connection)
                oComando.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills a web DropDownList with the comunas of the given region and province. It overwrites
    ''' IDRegion and IDProvincia with the arguments and does not restore them. If BuscarMasivo left
    ''' no table, the index access throws and its message replaces _Error.
    ''' </summary>
    Public Sub Llenar_cboComunas(ByVal cbo As DropDownList, ByVal Region As Integer, ByVal Provincia As Integer)

        Try
            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            Me._IDRegion = Region
            Me._IDProvincia = Provincia
            BuscarMasivo()
            cbo.DataSource = dsDataSet.Tables(0)
            cbo.DataTextField = "comu_descripcion"
            cbo.DataValueField = "comu_id_comuna"
            cbo.DataBind()
            ' A "-- vacio --" entry with value "0" is put first, so the list opens on a "none"
            ' choice that is separate from the real comuna ids.
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items.Item(0).Value = 0
        Catch ex As Exception
            Me._Error = ex.Message
        End Try

    End Sub
    ''' <summary>
    ''' Adds each comuna as plain text, made of the description, 200 spaces, "|" and the comuna id,
    ''' e.g. "X" &amp; Space(200) &amp; "|7". Callers can split at the last "|" to get the id back.
    ''' IDRegion and IDProvincia keep the argument values.
    ''' </summary>
    Public Sub Llenar_cboComunaWinForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal Region As Integer, ByVal Provincia As Integer)
        Try
            Dim i As Integer
            Try
                Me._BOrden = "A"
                Me._BForma = "A"
                Me._BBuscarTXT = ""
                Me._IDRegion = Region
                Me._IDProvincia = Provincia
                cbo.Items.Clear()
                BuscarMasivo()
                If dsDataSet.Tables(0).Rows.Count > 0 Then
                    For i = 0 To dsDataSet.Tables(0).Rows.Count - 1
                        cbo.Items.Add(dsDataSet.Tables(0).Rows(i).Item("comu_descripcion") & Space(200) & "|" & dsDataSet.Tables(0).Rows(i).Item("comu_id_comuna"))
                    Next
                End If

            Catch ex As Exception
                Me._Error = "Error al llenar ComboBox." & vbCrLf & ex.Message

            End Try

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Saves the current region and province codes, sets the arguments for the query, and restores
    ''' the codes afterwards so the object's key is unchanged. The combo is bound to dsDataSet only
    ''' when rows came back; otherwise it stays empty.
    ''' </summary>
    Public Sub Llenar_cboComunaWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal IDRegion As Integer, ByVal IDProvincia As Integer)
        Dim Region, Provincia As String

        Try
            Region = CStr(Me._IDRegion)
            Provincia = CStr(Me._IDProvincia)

            Me._IDRegion = IDRegion
            Me._IDProvincia = IDProvincia
            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            ' DataSource must be cleared before Items.Clear, because a WinForms ComboBox does not
            ' allow its Items to be changed while it is data-bound.
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            dsDataSet.Clear()

            BuscarMasivo()

            ' The codes are restored before the row check, and BuscarMasivo catches its own
            ' errors, so this runs even when the query failed.
            Me._IDRegion = CInt(Region)
            Me._IDProvincia = CInt(Provincia)

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = Me.dsDataSet.Tables(0)
                cbo.DisplayMember = "comu_descripcion"
                cbo.ValueMember = "comu_id_comuna"
            End If
        Catch ex As Exception

            Me._Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Works like the overload above but fills the caller's DataSet instead of dsDataSet. The bound
    ''' table therefore survives later calls on this object.
    ''' </summary>
    Public Sub Llenar_cboComunaWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal IDRegion As Integer, ByVal IDProvincia As Integer, ByRef ds As DataSet)
        Try
            Dim c1 As Conection.Conexion
            Dim objDataAdapter1 As OleDbDataAdapter
            Dim Region, Provincia As String

            Region = CStr(Me._IDRegion)
            Provincia = CStr(Me._IDProvincia)

            Me._IDRegion = IDRegion
            Me._IDProvincia = IDProvincia
            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            c1 = New Conection.Conexion
            c1.Str_Conexion = Me.strConexion
            Me._Conn = c1.AbrirConexion()
            objDataAdapter1 = New OleDbDataAdapter("admi_Buscar_Comunas @IdRegion=" & Me._IDRegion & ", @idProvincia=" & Me._IDProvincia & ", @idComuna=0" & ", @Buscar='" & Me._BBuscarTXT & "', @Orden='" & Me._BOrden & "', @Forma='" & Me._BForma & "'", Me._Conn)
            ' The codes can be restored before Fill because the command text has already taken
            ' their values.
            Me._IDRegion = CInt(Region)
            Me._IDProvincia = CInt(Provincia)
            objDataAdapter1.Fill(ds)
            c1.CerrarConexion(_Conn)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "comu_descripcion"
                cbo.ValueMember = "comu_id_comuna"
            End If
        Catch ex As Exception

            Me._Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Web CONARA list: unlike Llenar_cboComunas, it keeps the current IDRegion and IDProvincia,
    ''' which default to 0, and uses comu_regprocom as the item value.
    ''' </summary>
    Public Sub Llenar_cboCONARA(ByVal cbo As DropDownList)
        Try
            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            BuscarMasivo()
            cbo.DataSource = dsDataSet.Tables(0)
            cbo.DataTextField = "comu_descripcion"
            cbo.DataValueField = "comu_regprocom"
            cbo.DataBind()
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items.Item(0).Value = 0
        Catch ex As Exception
            Me._Error = ex.Message
        End Try

    End Sub
    Public Sub Llenar_cboCONARA(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Try
            Dim c1 As Conection.Conexion
            Dim objDataAdapter1 As OleDbDataAdapter

            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            c1 = New Conection.Conexion
            c1.Str_Conexion = Me.strConexion
            Me._Conn = c1.AbrirConexion()
            objDataAdapter1 = New OleDbDataAdapter("admi_Buscar_Comunas @Buscar='" & Me._BBuscarTXT & "', @Orden='" & Me._BOrden & "', @Forma='" & Me._BForma & "'", Me._Conn)
            objDataAdapter1.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "comu_descripcion"
                cbo.ValueMember = "comu_regprocom"
            End If
            ' The blank row is added to the table itself, so a bound combo shows it through
            ' binding. Only the display column is set, so its value column is DBNull. When no rows
            ' were returned, the row is still added to ds but the combo stays unbound.
            If AgregaVacio Then
                ds.Tables(0).Rows.InsertAt(ds.Tables(0).NewRow(), 0)
                ds.Tables(0).Rows(0)(cbo.DisplayMember) = "-- vacio --"
            End If
            objDataAdapter1.Dispose()
            c1.CerrarConexion(Me._Conn)
        Catch ex As Exception
            Me._Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as the desktop CONARA overload, including the optional "-- vacio --" row, but the
    ''' value member is COMU_ID.
    ''' </summary>
    Public Sub Llenar_cboComunaWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Try
            Dim c1 As Conection.Conexion
            Dim objDataAdapter1 As OleDbDataAdapter

            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            c1 = New Conection.Conexion
            c1.Str_Conexion = Me.strConexion
            Me._Conn = c1.AbrirConexion()
            objDataAdapter1 = New OleDbDataAdapter("admi_Buscar_Comunas @Buscar='" & Me._BBuscarTXT & "', @Orden='" & Me._BOrden & "', @Forma='" & Me._BForma & "'", Me._Conn)
            objDataAdapter1.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "comu_descripcion"
                cbo.ValueMember = "COMU_ID"
            End If
            If AgregaVacio Then
                ds.Tables(0).Rows.InsertAt(ds.Tables(0).NewRow(), 0)
                ds.Tables(0).Rows(0)(cbo.DisplayMember) = "-- vacio --"
            End If
            objDataAdapter1.Dispose()
            c1.CerrarConexion(Me._Conn)
        Catch ex As Exception
            Me._Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try

    End Sub

End Class
