Imports System.Reflection
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: the database made by the setup wizard's own steps, and the
''' message boxes that a job shows, read and answered from the test.</summary>
Public Module Ayudas
    Public ReadOnly Servidor As String = "127.0.0.1" & If(Environment.GetEnvironmentVariable("MARIADB_PORT") <> "", "," & Environment.GetEnvironmentVariable("MARIADB_PORT"), "")
    Public Const Usuario As String = "gdmaster"
    Public Const Clave As String = "gdmaster"
    Public Const BaseDatos As String = "GDMaster"

    Public ReadOnly Property Conexion(Optional ByVal Base As String = BaseDatos) As String
        Get
            Return "Provider=SQLOLEDB.1;User ID=" & Usuario & ";password=" & Clave & ";Persist Security Info=true;Data Source=" & Servidor & ";Initial Catalog=" & Base
        End Get
    End Property

    ''' <summary>Runs accion; each message box it shows is read and answered with the button
    ''' named boton (the first button when empty). Returns the texts of the messages.</summary>
    Public Function Mensajes(ByVal accion As Action, Optional ByVal boton As String = "") As List(Of String)
        Dim textos As New List(Of String)
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           textos.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                           For Each b As Button In f.Controls.OfType(Of Button)()
                                               If boton = "" OrElse b.Text = boton Then b.PerformClick() : Exit For
                                           Next
                                           Exit For
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
            Application.DoEvents()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
        Return textos
    End Function

    ''' <summary>Clicks a button of a form that is not shown (ControlAcceso's Load holds the
    ''' licence check, which the tests stay behind).</summary>
    Public Sub Pulsar(ByVal boton As Control)
        Evento(boton, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Raises a control's protected On... event method, as the user's action does.</summary>
    Public Sub Evento(ByVal c As Object, ByVal metodo As String, ByVal args As EventArgs)
        c.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(c, {args})
    End Sub

    ''' <summary>The user leaves a field: its Validating handler runs (answered messages returned).</summary>
    Public Function Salir(ByVal Campo As Control) As List(Of String)
        Return Mensajes(Sub() Evento(Campo, "OnValidating", New System.ComponentModel.CancelEventArgs()))
    End Function

    ''' <summary>Runs accion, which shows a T as a dialog, and uses the dialog with manejar.</summary>
    Public Sub Dialogo(Of T As Form)(ByVal accion As Action, ByVal manejar As Action(Of T))
        Dim usado As Boolean = False
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Exit Sub
                                   reloj.Stop()
                                   usado = True
                                   manejar(f)
                                   If f.Visible Then f.Close()
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Dispose()
        End Try
        Assert.True(usado)
    End Sub

    ''' <summary>Logs in through ControlAcceso; returns the messages shown.</summary>
    Public Function Entrar(ByVal usuario As String, ByVal clave As String) As List(Of String)
        Dim Acceso As New SelvaTec.ControlAcceso
        Acceso.txtUsuario.Text = usuario
        Acceso.txtPassword.Text = clave
        Return Mensajes(Sub() Pulsar(Acceso.cmdAceptar))
    End Function

    ''' <summary>The main menu after ADMIN's login through ControlAcceso, as the program opens it.</summary>
    Public Function MenuIngresado() As SelvaTec.MenuPrincipal
        Dim Menu As SelvaTec.MenuPrincipal = SelvaTec.My.MyProject.Forms.MenuPrincipal
        If Not Menu.Visible Then
            Assert.Empty(Entrar("ADMIN", "admin"))
            Menu = SelvaTec.My.MyProject.Forms.MenuPrincipal
        End If
        Return Menu
    End Function

    ''' <summary>The menu options (items with a form) of the system shown at index Sistema.</summary>
    Public Function Opciones(ByVal Menu As SelvaTec.MenuPrincipal, ByVal Sistema As Integer) As List(Of ToolStripMenuItem)
        Menu.cboSistemas.SelectedIndex = Sistema
        Dim Lista As New List(Of ToolStripMenuItem)
        Dim Pendientes As New Queue(Of ToolStripMenuItem)(Menu.m_admin.Items.OfType(Of ToolStripMenuItem)())
        While Pendientes.Count > 0
            Dim Item As ToolStripMenuItem = Pendientes.Dequeue()
            If Item.Name <> "" Then Lista.Add(Item)
            For Each Hijo As ToolStripMenuItem In Item.DropDownItems.OfType(Of ToolStripMenuItem)()
                Pendientes.Enqueue(Hijo)
            Next
        End While
        Return Lista
    End Function

    ''' <summary>Opens a form the way the user does: its menu option, in the system that holds it.</summary>
    Public Function Abrir(ByVal Formulario As String) As Form
        Dim Menu As SelvaTec.MenuPrincipal = MenuIngresado()
        For Sistema As Integer = 0 To Menu.cboSistemas.Items.Count - 1
            For Each Item As ToolStripMenuItem In Opciones(Menu, Sistema)
                If Item.Name = Formulario Then
                    Assert.Empty(Mensajes(Sub() Item.PerformClick()))
                    Return Menu.ActiveMdiChild
                End If
            Next
        Next
        Throw New ArgumentException(Formulario)
    End Function

    ''' <summary>Opens the form of type T from its menu option.</summary>
    Public Function Abrir(Of T As Form)() As T
        Dim Forma As T = CType(Abrir(GetType(T).Name), T)
        Assert.True(Forma.Visible)
        Return Forma
    End Function

    ''' <summary>The connection that obj (or the object in its private field Campo) opened last is closed again.</summary>
    Public Sub Cerrada(ByVal obj As Object, Optional ByVal Campo As String = "")
        If Campo <> "" Then obj = obj.GetType().GetField(Campo, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
        Assert.Equal(ConnectionState.Closed, CType(obj.GetType().GetField("_Conn", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj), Common.DbConnection).State)
    End Sub

    ''' <summary>Reads the test database: sql with ? markers, filled in order by valores.</summary>
    Public Function Consulta(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Dim cnx As New Conection.Conexion With {.Str_Conexion = Conexion()}
        Dim conn As OleDb.OleDbConnection = cnx.AbrirConexion()
        Dim da As New OleDb.OleDbDataAdapter(sql, conn)
        For Each valor As Object In valores
            da.SelectCommand.Parameters.AddWithValue("?", valor)
        Next
        Dim tabla As New DataTable
        da.Fill(tabla)
        cnx.CerrarConexion(conn)
        Return tabla
    End Function
End Module
