''' <summary>
''' Sparse two-dimensional store keyed by two integers, built from nested dictionaries that are
''' created on demand.
''' </summary>
Public Class TwoDContainer(Of T)

    Private _Items As New Dictionary(Of Integer, Dictionary(Of Integer, T))

    Default Public Property Item(ByVal i1 As Integer, ByVal i2 As Integer) As T
        Get
            _CheckItem(i1, i2)
            ' Reading a missing cell inserts it with the default value and returns that value, so
            ' reads also grow the container.
            Return _Items(i1)(i2)
        End Get
        Set(ByVal value As T)
            _CheckItem(i1, i2)
            _Items(i1)(i2) = value
        End Set
    End Property

    Private Sub _CheckItem(ByVal i1 As Integer)
        If Not _Items.ContainsKey(i1) Then
            _Items.Add(i1, New Dictionary(Of Integer, T))
        End If
    End Sub

    Private Sub _CheckItem(ByVal i1 As Integer, ByVal i2 As Integer)
        _CheckItem(i1)
        If Not _Items(i1).ContainsKey(i2) Then
            _Items(i1).Add(i2, Nothing)
        End If
    End Sub

    Public ReadOnly Property Contents(ByVal idx As Integer) As List(Of T)
        Get
            _CheckItem(idx)
            ' Values come in the inner dictionary's enumeration order, not sorted by the second
            ' index.
            Return _Items(idx).Values.ToList()
        End Get
    End Property

    ReadOnly Property Count() As Integer
        Get
            ' Counts only the cells whose first index is 0, creating that row if it is absent.
            _CheckItem(0)
            Return _Items(0).Values.Count
        End Get
    End Property

End Class
