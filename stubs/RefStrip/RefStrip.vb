Imports System.IO
Imports Mono.Cecil

' Build tool: copies a System.Data.dll (the net48 reference assembly) without the types of the System.Data.OleDb
' namespace and without every member that names them, so that code compiled against the copy binds
' `Imports System.Data.OleDb` to the stand-in assembly of that name (stubs/OleDb).
' Usage: RefStrip <System.Data.dll> <output file>
Module RefStrip
    Private Const Espacio As String = "System.Data.OleDb"

    Function Main(ByVal args() As String) As Integer
        Using asm As AssemblyDefinition = AssemblyDefinition.ReadAssembly(args(0))
            Dim md As ModuleDefinition = asm.MainModule
            For Each t As TypeDefinition In md.Types.Where(Function(x) x.Namespace = Espacio).ToList()
                md.Types.Remove(t)
            Next
            For Each e As ExportedType In md.ExportedTypes.Where(Function(x) x.Namespace = Espacio).ToList()
                md.ExportedTypes.Remove(e)
            Next
            For Each t As TypeDefinition In md.GetTypes()
                Quitar(t.Methods, Function(m) Nombra(m.ReturnType) OrElse m.Parameters.Any(Function(p) Nombra(p.ParameterType)))
                Quitar(t.Properties, Function(p) Nombra(p.PropertyType) OrElse p.Parameters.Any(Function(x) Nombra(x.ParameterType)) OrElse
                                                 (p.GetMethod IsNot Nothing AndAlso Not t.Methods.Contains(p.GetMethod)) OrElse
                                                 (p.SetMethod IsNot Nothing AndAlso Not t.Methods.Contains(p.SetMethod)))
                Quitar(t.Events, Function(e) Nombra(e.EventType))
                Quitar(t.Fields, Function(f) Nombra(f.FieldType))
                Quitar(t.Interfaces, Function(i) Nombra(i.InterfaceType))
            Next
            ' Written beside the target and moved into place, so that a reader never sees half a file.
            Dim temporal As String = args(1) & "." & Process.GetCurrentProcess().Id & ".tmp"
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(args(1))))
            asm.Write(temporal)
            If File.Exists(args(1)) Then
                File.Replace(temporal, args(1), Nothing)
            Else
                File.Move(temporal, args(1))
            End If
        End Using
        Return 0
    End Function

    Private Sub Quitar(Of T)(ByVal lista As IList(Of T), ByVal condicion As Func(Of T, Boolean))
        For Each x As T In lista.Where(condicion).ToList()
            lista.Remove(x)
        Next
    End Sub

    ''' <summary>Whether a type (or an array, a ByRef or a generic instance of it) lies in the namespace.</summary>
    Private Function Nombra(ByVal t As TypeReference) As Boolean
        Dim gi As GenericInstanceType = TryCast(t, GenericInstanceType)
        If gi IsNot Nothing AndAlso gi.GenericArguments.Any(AddressOf Nombra) Then Return True
        Dim ts As TypeSpecification = TryCast(t, TypeSpecification)
        If ts IsNot Nothing Then Return Nombra(ts.ElementType)
        If t Is Nothing OrElse TypeOf t Is GenericParameter Then Return False
        While t.DeclaringType IsNot Nothing
            t = t.DeclaringType
        End While
        Return t.Namespace = Espacio
    End Function
End Module
