' Data access for the FacturaCop records, run as stored procedures over an OleDb connection opened
' through Conexion. Buscar and BuscarDocto fill the public DataSets and set Existe. Grabar and
' Eliminar serialize the whole DTO with SerializeObjeto and pass it as one quoted string argument.
' strConexion must be set before any call, because every method reads it to reach the database.
' Llenar_Combo_WinForms reuses BuscarDocto to bind a ComboBox to the document-type list.
Imports Conection.Serializar
Imports Conection
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class FacturaCop

    ''' <summary>
    ''' Holds the record that Grabar and Eliminar serialize; callers fill it through the DTO
    ''' property before saving or deleting.
    ''' </summary>
    Private _DTO As New dtoFacturaCop
    ''' <summary>
    ''' Search options with defaults; Llenar_Combo_WinForms resets order, form and text back to
    ''' these values before loading the combo.
    ''' </summary>
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""


    ''' <summary>
    ''' Receives the message of failures in Llenar_Combo_WinForms and BuscarDocto, which record
    ''' errors here instead of throwing.
    ''' </summary>
    Private _Error As String = Nothing
    Private _Existe As Boolean = False

    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Each query method opens a new connection into this field and closes it through
    ''' Conexion.CerrarConexion.
    ''' </summary>
    Private _Conn As OleDbConnection = Nothing
    Public dsDataSet As New DataSet
    Public dsUlPeriodo As New DataSet
    Public dsCBO As New DataSet

#Region "Propiedades"

    Public Property DTO() As dtoFacturaCop
        Get
            Return _DTO
        End Get
        Set(ByVal Value As dtoFacturaCop)
            _DTO = Value
        End Set
    End Property

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal Value As String)
            _strConexion = Value
        End Set
    End Property

    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property

    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal Value As String)
            _BOrden = Value
        End Set
    End Property

    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal Value As String)
            _BForma = Value
        End Set
    End Property

    Public Property BuscarVigencia() As String
        Get
            Return _BVigencia
        End Get
        Set(ByVal Value As String)
            _BVigencia = Value
        End Set
    End Property

    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal Value As String)
            _BBuscarTXT = Value
        End Set
    End Property
#End Region

#Region "Buscar"

    Public Sub Buscar(ByVal Planta As Integer, ByVal Coperado As Integer, ByVal Quincena As Integer, ByVal Periodo As String)
        Dim Conn As New Conexion
        _Conn = Nothing
        Try

            dsDataSet.Clear()
            Conn.Str_Conexion = _strConexion
            _Conn = Conn.AbrirConexion

            ' Plant, cooperative member and fortnight are integers concatenated into the command
            ' text, while Periodo goes in through the single ? placeholder. OleDb binds
            ' placeholders by position, so the name given to AddWithValue is not what matches it.
            ' A Nothing period is sent as an empty string.
            Dim dta As New OleDbDataAdapter("LiqLeche_Buscar_FacturaCop  @PlantaID = " & Planta & " , @Coperado" & vbTab & "= " & Coperado & ", @QUINCENA = " & Quincena & " , @Periodo = ?", _Conn)
            dta.SelectCommand.Parameters.AddWithValue("@Periodo", If(Periodo, ""))
            dta.Fill(dsDataSet)

            ' Or evaluates both tests, so the procedure must return at least two result sets.
            ' Existe is True when either has rows; for example, 0 rows in the first and 2 in the
            ' second still gives True.
            If dsDataSet.Tables(0).Rows.Count > 0 Or dsDataSet.Tables(1).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            dta.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            ' Rethrows as a plain Exception carrying only the message; the Finally still closes
            ' the connection on either path.
            Throw New Exception(ex.Message)
        Finally
            Conn.CerrarConexion(_Conn)
        End Try
    End Sub
#End Region

#Region "Grabar"

    Public Sub Grabar()
        Try
            Dim Conn As New Conexion
            Dim _StrDTO As String = SerializeObjeto(_DTO)
            ' The serialized DTO travels as a single SQL string literal, so each single quote is
            ' doubled before wrapping. A serialized value a'b is sent as 'a''b'.
            Conn.Execute("LiqLeche_Actualiza_FacturaCop ", "'" & _StrDTO.Replace("'", "''") & "'", _strConexion)

            ' Conexion.Execute reports database failures through getError rather than by throwing,
            ' so a non-empty value is turned into an exception here.
            If Not Conn.getError = "" Then
                Throw New Exception(Conn.getError)
            End If
        Catch ex As Exception
            ' The prefix ends with an HTML <BR> tag ahead of the underlying message.
            Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Eliminar"

    Public Sub Eliminar()
        Try
            Dim Conn As New Conexion
            Dim _StrDTO As String = SerializeObjeto(_DTO)
            ' Uses the same quoting as Grabar, but failures are rethrown with the bare message and
            ' no prefix.
            Conn.Execute("LiqLeche_Elimina_FacturaCop", "'" & _StrDTO.Replace("'", "''") & "'", _strConexion)

            If Not Conn.getError = "" Then
                Throw New Exception(Conn.getError)
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub

#End Region

    Public Sub UltimoPeriodo()
        Try

            dsUlPeriodo.Clear()
            Dim Conn As New Conexion
            Conn.Str_Conexion = _strConexion
            _Conn = Conn.AbrirConexion

            ' Takes no arguments. The result sets land in dsUlPeriodo, which Clear emptied first
            ' so a repeated call does not mix rows.
            Dim dta As New OleDbDataAdapter("LiqLeche_Buscar_UltimoPeriodo ", _Conn)
            dta.Fill(dsUlPeriodo)

            Conn.CerrarConexion(_Conn)
            dta.Dispose()
            dsUlPeriodo.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub ActualizaPeriodo()
        Try
            Dim Conn As New Conexion
            ' Runs the procedure with an empty argument string and reports failure with the same
            ' prefixed message as Grabar.
            Conn.Execute("ActualizaPeriodo ", "", _strConexion)

            If Not Conn.getError = "" Then
                Throw New Exception(Conn.getError)
            End If
        Catch ex As Exception
            Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
        End Try
    End Sub

#Region "Funciones Combo Box"
    Public Sub Llenar_Combo_WinForms(ByRef cbo As ComboBox, ByRef ds As DataSet, Optional ByVal AgregaBlanco As Boolean = False)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""

            ' The data source must be detached before Items.Clear, since WinForms refuses to
            ' modify Items while DataSource is set.
            cbo.DataSource = Nothing
            cbo.Items.Clear()

            dsCBO.Clear()
            ' BuscarDocto fills dsCBO. If it failed, it only recorded _Error, and the Tables(0)
            ' access below then raises into this Catch.
            BuscarDocto()


            If AgregaBlanco Then
                ' The empty row is appended at the end of the table, so the blank choice shows as
                ' the last item, with null text and value.
                dsCBO.Tables(0).Rows.Add()
            End If

            cbo.DataSource = dsCBO.Tables(0)
            ' The bound table must have doc_descri and doc_codigo columns for the shown text and
            ' the selected value.
            cbo.DisplayMember = "doc_descri"
            cbo.ValueMember = "doc_codigo"
        Catch ex As Exception
            _Error = ex.Message
        Finally
        End Try
    End Sub

    Public Sub BuscarDocto()

        ' Clears both dsCBO and dsDataSet, so any results left by Buscar are emptied too.
        dsCBO.Clear()
        _Error = ""

        Try

            dsDataSet.Clear()

            Dim Conn As New Conexion
            Conn.Str_Conexion = _strConexion
            _Conn = Conn.AbrirConexion

            Dim dta As New OleDbDataAdapter("Courier_Buscar_TipoDocto ", _Conn)
            dta.Fill(dsCBO)

            ' Existe is shared with Buscar, so after this call it describes the document-type
            ' list, not the last search.
            If dsCBO.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            Conn.CerrarConexion(_Conn)
            dta.Dispose()
            dsCBO.Dispose()
        Catch ex As Exception
            ' Errors are stored rather than thrown, which lets Llenar_Combo_WinForms carry on.
            _Error = ex.Message
        End Try
    End Sub


#End Region

End Class
