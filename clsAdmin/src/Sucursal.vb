' Loads sucursal rows for a company through the stored procedures admi_Buscar_Sucursal and
' admi_Buscar_Sucursal_Usuario over OleDb, and binds them to Web DropDownLists, WinForms
' ComboBoxes or DataGridView combo columns. Search settings (company, order, form, search text,
' database prefix, connection string) live in fields exposed as properties, and strConexion must
' be set before any fill, because each call opens its own Conexion. Fill methods reset order, form
' and search text, then either call BuscarMasivo into the shared dsSucursal or fill a
' caller-supplied DataSet. Most failures are caught and stored in msgError instead of being
' thrown.
Imports System.Data.OleDb
Imports Conection
Imports System.Web.UI
Imports System.Web.UI.WebControls


Public Class Sucursal

#Region "Declaraciones"
    ''' <summary>
    ''' Default company id sent to the procedure until IDEmpresa or Llenar_cboSucursal replaces it.
    ''' The WinForms fills send whatever value is current.
    ''' </summary>
    Private _IDEmpresa As String = "1111111-1"
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BBuscarTXT As String = ""
    ''' <summary>
    ''' Prefix concatenated directly before the procedure name, and only in BuscarMasivo. For
    ''' example "Db.dbo." yields "EXEC Db.dbo.admi_Buscar_Sucursal ...". The DataSet overloads and
    ''' the web fills call the procedure without it.
    ''' </summary>
    Private _strBD As String = ""
    Private _Existe As Boolean = False
    ''' <summary>
    ''' Holds the message of the most recent caught failure. No method resets it, so a message can
    ''' remain after a later successful call.
    ''' </summary>
    Private _Error As String = Nothing
    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing
    ''' <summary>
    ''' Shared result set reused by BuscarMasivo and several fill methods. Each of those clears it
    ''' first, because Fill appends rows to an existing table.
    ''' </summary>
    Dim dsSucursal As New DataSet
#End Region


#Region "Properties"

    Public Property strConexion() As String
        Set(ByVal value As String)
            _strConexion = value
        End Set
        Get
            Return _strConexion
        End Get
    End Property
    Public Property IDEmpresa() As String
        Get
            Return _IDEmpresa
        End Get
        Set(ByVal value As String)
            _IDEmpresa = value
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
    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal value As String)
            _BOrden = value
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
    Public Property strBD() As String
        Get
            Return _strBD
        End Get
        Set(ByVal value As String)
            _strBD = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Runs the search with the current field values and leaves the rows in dsSucursal.Tables(0)
    ''' for the calling method to bind. Parameters are positional "?" markers, so the AddWithValue
    ''' calls must stay in the same order as the markers. If(x, "") sends an empty string when a
    ''' field is Nothing.
    ''' </summary>
    Sub BuscarMasivo()
        Try
            Dim cnn As New Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion
            Dim da As New OleDbDataAdapter("EXEC " & _strBD & "admi_Buscar_Sucursal  @IdEmpresa=?, @IdSucursal='', @Orden=?, @Forma=?, @Buscar=?", _Conn)
            da.SelectCommand.Parameters.AddWithValue("@IdEmpresa", If(_IDEmpresa, ""))
            da.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            da.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            da.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            da.Fill(dsSucursal)
            ' Existe is updated only after a successful Fill. On an exception it keeps its
            ' previous value.
            If dsSucursal.Tables(0).Rows.Count > 0 Then _Existe = True Else _Existe = False
            cnn.CerrarConexion(_Conn)
            da.Dispose()
            dsSucursal.Dispose()
        Catch ex As Exception
            _Error = ex.Message
        End Try
    End Sub

    Sub Llenar_cboSucursal(ByRef cbo As DropDownList, ByVal Empresa As String)
        Try
            ' Resets the order, form and search text to these fixed values, so a filter left by an
            ' earlier search does not narrow the list.
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            Me._IDEmpresa = Empresa
            ' Without this Clear, a second call would append the same rows again before binding.
            dsSucursal.Clear()
            Me.BuscarMasivo()
            cbo.DataSource = dsSucursal.Tables(0)
            cbo.DataTextField = "SUCU_DESCRIPCION"
            cbo.DataValueField = "SUCU_ID_SUCURSAL"
            cbo.DataBind()
        Catch ex As Exception
        Finally
            ' Runs even when the query or binding failed, so the list always holds at least this
            ' placeholder. Exceptions here are swallowed without touching msgError, although
            ' failures inside BuscarMasivo are still recorded there. The integer 0 becomes the
            ' string "0".
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = 0
        End Try
    End Sub
    'para winformns coon el tip del codigo
    Sub Llenar_cboSucursalWinForms(ByRef cbo As System.Windows.Forms.ComboBox)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.Items.Clear()
            dsSucursal.Clear()
            Me.BuscarMasivo()
            If dsSucursal.Tables(0).Rows.Count > 0 Then
                For prod As Integer = 0 To dsSucursal.Tables(0).Rows.Count - 1
                    ' Item text is the description, 200 spaces, "|" and the id, for example
                    ' "Centro" + spaces + "|5". The id can be recovered by splitting on the last
                    ' "|", and the padding pushes it out of the visible width.
                    cbo.Items.Add(dsSucursal.Tables(0).Rows(prod).Item("SUCU_DESCRIPCION") & Space(200) & "|" & dsSucursal.Tables(0).Rows(prod).Item("SUCU_ID_SUCURSAL"))
                Next
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." + vbCrLf + ex.Message + ""
        End Try
    End Sub
    ' para winforms sin tip del codigo
    Sub Llenar_cboSucursalWForms(ByRef cbo As System.Windows.Forms.ComboBox)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            ' The DataSource is released before Items.Clear, because a WinForms ComboBox with a
            ' DataSource set rejects changes to its Items collection.
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            dsSucursal.Clear()
            Me.BuscarMasivo()
            ' When there are no rows, the combo is left unbound and empty.
            If dsSucursal.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = dsSucursal.Tables(0)
                cbo.DisplayMember = "SUCU_DESCRIPCION"
                cbo.ValueMember = "SUCU_ID_SUCURSAL"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." + vbCrLf + ex.Message + ""
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's DataSet, so the caller owns the bound table. It queries directly instead
    ''' of through BuscarMasivo, so neither Existe nor the strBD prefix applies.
    ''' </summary>
    Sub Llenar_cboSucursalWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            Dim cnn As New Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion
            Dim da As New OleDbDataAdapter("EXEC admi_Buscar_Sucursal  @IdEmpresa=?, @IdSucursal='', @Orden=?, @Forma=?, @Buscar=?", _Conn)
            da.SelectCommand.Parameters.AddWithValue("@IdEmpresa", If(_IDEmpresa, ""))
            da.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            da.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            da.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            da.Fill(ds)
            cnn.CerrarConexion(_Conn)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "SUCU_DESCRIPCION"
                cbo.ValueMember = "SUCU_ID_SUCURSAL"
            End If
            If AgregaVacio = True Then
                ' The placeholder row goes into the already bound table, so it shows first through
                ' the binding; its value column stays DBNull. When the query returned no rows, the
                ' row is still added to ds, but the combo stays unbound.
                ds.Tables(0).Rows.InsertAt(ds.Tables(0).NewRow(), 0)
                ds.Tables(0).Rows(0)(cbo.DisplayMember) = "-- vacio --"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." + vbCrLf + ex.Message + ""
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the DataSet overload, targeting a DataGridView combo column instead of a
    ''' ComboBox.
    ''' </summary>
    Sub Llenar_cboSucursalIDWForms(ByRef cbo As System.Windows.Forms.DataGridViewComboBoxColumn, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            Dim cnn As New Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion
            Dim da As New OleDbDataAdapter("EXEC admi_Buscar_Sucursal  @IdEmpresa=?, @IdSucursal='', @Orden=?, @Forma=?, @Buscar=?", _Conn)
            da.SelectCommand.Parameters.AddWithValue("@IdEmpresa", If(_IDEmpresa, ""))
            da.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            da.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            da.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            da.Fill(ds)
            cnn.CerrarConexion(_Conn)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "SUCU_DESCRIPCION"
                cbo.ValueMember = "SUCU_ID_SUCURSAL"
            End If
            If AgregaVacio = True Then
                ' This placeholder row likewise has only its display column set.
                ds.Tables(0).Rows.InsertAt(ds.Tables(0).NewRow(), 0)
                ds.Tables(0).Rows(0)(cbo.DisplayMember) = "-- vacio --"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." + vbCrLf + ex.Message + ""
        End Try
    End Sub

    ''' <summary>
    ''' Lists only the sucursales the procedure returns for the given user and company. The
    ''' connection is opened outside the Try, so a connection failure propagates to the caller
    ''' instead of reaching msgError.
    ''' </summary>
    Sub Llenar_cboWeb(ByVal cbo As DropDownList, ByVal Usuario As String, ByVal Empresa As String, ByVal Vacio As Boolean)
        dsSucursal.Clear()
        Dim cnn As New Conexion
        cnn.Str_Conexion = _strConexion
        _Conn = cnn.AbrirConexion
        Dim da As New OleDbDataAdapter("EXEC admi_Buscar_Sucursal_Usuario @IdUsuario=?, @IdEmpresa=?", _Conn)
        da.SelectCommand.Parameters.AddWithValue("@IdUsuario", If(Usuario, ""))
        da.SelectCommand.Parameters.AddWithValue("@IdEmpresa", If(Empresa, ""))
        Try
            da.Fill(dsSucursal)
            cbo.DataSource = dsSucursal.Tables(0)
            cbo.DataTextField = "SUCU_DESCRIPCION"
            cbo.DataValueField = "SUCU_ID_SUCURSAL"
            cbo.DataBind()
        Catch ex As Exception
            _Error = ex.Message
        Finally
            ' Runs after success or failure, so the optional placeholder with an empty-string
            ' value is present even when binding failed.
            If Vacio = True Then
                cbo.Items.Insert(0, "-- vacio --")
                cbo.Items(0).Value = ""
            End If
            da.Dispose()
            dsSucursal.Dispose()
            ' The connection is closed in Finally, so it is released whether or not Fill
            ' succeeded.
            cnn.CerrarConexion(_Conn)
        End Try
    End Sub
    ''' <summary>
    ''' Same as Llenar_cboWeb, but the value field is SUCU_COD_SII instead of the id, and the
    ''' placeholder value is "--" rather than an empty string.
    ''' </summary>
    Sub Llenar_cboWebCODSII(ByVal cbo As DropDownList, ByVal Usuario As String, ByVal Empresa As String, ByVal Vacio As Boolean)
        dsSucursal.Clear()
        Dim cnn As New Conexion
        cnn.Str_Conexion = _strConexion
        _Conn = cnn.AbrirConexion
        Dim da As New OleDbDataAdapter("EXEC admi_Buscar_Sucursal_Usuario @IdUsuario=?, @IdEmpresa=?", _Conn)
        da.SelectCommand.Parameters.AddWithValue("@IdUsuario", If(Usuario, ""))
        da.SelectCommand.Parameters.AddWithValue("@IdEmpresa", If(Empresa, ""))
        Try
            da.Fill(dsSucursal)
            cbo.DataSource = dsSucursal.Tables(0)
            cbo.DataTextField = "SUCU_DESCRIPCION"
            cbo.DataValueField = "SUCU_COD_SII"
            cbo.DataBind()
        Catch ex As Exception
            _Error = ex.Message
        Finally
            If Vacio = True Then
                cbo.Items.Insert(0, "-- vacio --")
                cbo.Items(0).Value = "--"
            End If
            da.Dispose()
            dsSucursal.Dispose()
            cnn.CerrarConexion(_Conn)
        End Try
    End Sub



End Class
