' Stand-in for System.Data.OleDb.OleDbParameterCollection: the parameters of an OleDbCommand, in the order they
' were added (the order is what binds them), found by name without regard to case.
Public Class OleDbParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly _Lista As New List(Of OleDbParameter)

    Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
        Return Add(New OleDbParameter(parameterName, oleDbType))
    End Function

    Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType, ByVal size As Integer) As OleDbParameter
        Return Add(New OleDbParameter(parameterName, oleDbType, size))
    End Function

    Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
        ' A Nothing is stored as it is here, where System.Data.OleDb throws ArgumentNullException.
        _Lista.Add(value)
        Return value
    End Function

    Public Overloads Overrides Function Add(ByVal value As Object) As Integer
        _Lista.Add(DirectCast(value, OleDbParameter))
        Return _Lista.Count - 1
    End Function

    ''' <summary>As OLE DB: a String goes as VarWChar, an Integer as Integer, a Decimal as Decimal.</summary>
    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
        ' Any value other than an Integer or a Decimal goes as VarWChar here, while
        ' System.Data.OleDb infers a type from each value, such as DBTimeStamp for a DateTime.
        Dim tipo As OleDbType = OleDbType.VarWChar
        If TypeOf value Is Integer Then tipo = OleDbType.Integer
        If TypeOf value Is Decimal Then tipo = OleDbType.Decimal
        Dim p As OleDbParameter = Add(New OleDbParameter(parameterName, tipo))
        p.Value = value
        Return p
    End Function

    Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
        Get
            Return _Lista(index)
        End Get
        Set(ByVal value As OleDbParameter)
            _Lista(index) = value
        End Set
    End Property

    Default Public Shadows Property Item(ByVal parameterName As String) As OleDbParameter
        Get
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            Return _Lista(i)
        End Get
        Set(ByVal value As OleDbParameter)
            ' A name that is not in the list gives -1, so List throws ArgumentOutOfRangeException,
            ' as RemoveAt by name does; System.Data.OleDb throws IndexOutOfRangeException.
            _Lista(IndexOf(parameterName)) = value
        End Set
    End Property

    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return _Lista.Count
        End Get
    End Property

    Public Overrides ReadOnly Property SyncRoot() As Object
        Get
            Return _Lista
        End Get
    End Property

    Public Overrides Sub AddRange(ByVal values As Array)
        For Each v As Object In values
            Add(v)
        Next
    End Sub

    Public Overrides Sub Clear()
        _Lista.Clear()
    End Sub

    Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
        Return _Lista.Contains(TryCast(value, OleDbParameter))
    End Function

    Public Overloads Overrides Function Contains(ByVal value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
        DirectCast(_Lista, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return _Lista.GetEnumerator()
    End Function

    Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
        Return _Lista.IndexOf(TryCast(value, OleDbParameter))
    End Function

    Public Overloads Overrides Function IndexOf(ByVal parameterName As String) As Integer
        Return _Lista.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
        _Lista.Insert(index, DirectCast(value, OleDbParameter))
    End Sub

    Public Overrides Sub Remove(ByVal value As Object)
        ' Removing a parameter that is not in the list does nothing here, unlike
        ' System.Data.OleDb, which throws ArgumentException.
        _Lista.Remove(TryCast(value, OleDbParameter))
    End Sub

    Public Overloads Overrides Sub RemoveAt(ByVal index As Integer)
        _Lista.RemoveAt(index)
    End Sub

    Public Overloads Overrides Sub RemoveAt(ByVal parameterName As String)
        _Lista.RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overloads Overrides Function GetParameter(ByVal index As Integer) As DbParameter
        Return _Lista(index)
    End Function

    Protected Overloads Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
        Return Item(parameterName)
    End Function

    Protected Overloads Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
        _Lista(index) = DirectCast(value, OleDbParameter)
    End Sub

    Protected Overloads Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
        Item(parameterName) = DirectCast(value, OleDbParameter)
    End Sub
End Class
