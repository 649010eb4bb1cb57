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
        boton.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(boton, {EventArgs.Empty})
    End Sub

    ''' <summary>The main menu after ADMIN's login through ControlAcceso, as the program opens it.</summary>
    Public Function MenuIngresado() As SelvaTec.MenuPrincipal
        Dim Menu As SelvaTec.MenuPrincipal = SelvaTec.My.MyProject.Forms.MenuPrincipal
        If Not Menu.Visible Then
            Dim Acceso As New SelvaTec.ControlAcceso
            Acceso.txtUsuario.Text = "ADMIN"
            Acceso.txtPassword.Text = "admin"
            Assert.Empty(Mensajes(Sub() Pulsar(Acceso.cmdAceptar)))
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
