''' <summary>
''' Orders Editor.Mensaje items by title for a generic sort. Compare runs String.Compare on the two
''' Titulo values and multiplies the result by SortDirection, so Up (1) keeps ascending order and
''' Down (-1) reverses it. The only SortBy value is Lines, which New selects, and it compares
''' titles, not lines.
''' </summary>
Public Class DatosSorter
    Implements System.Collections.Generic.IComparer(Of Editor.Mensaje)


    Public Enum SortBy As Integer
        Lines
    End Enum


    Public Enum Direction As Integer
        ''' <summary>
        ''' Example: comparing A with B gives a negative number, and times -1 that becomes positive,
        ''' so B sorts first.
        ''' </summary>
        Down = -1
        Up = 1
    End Enum


    ' Variables.
    Private sortProperty As SortBy
    Private sortOrder As Direction = Direction.Up


    ' Propiedades.
    Public Property SortItem() As SortBy
        Get
            Return Me.sortProperty
        End Get
        Set(ByVal value As SortBy)
            Me.sortProperty = value
        End Set
    End Property

    Public Property SortDirection() As Direction
        Get
            Return Me.sortOrder
        End Get
        Set(ByVal value As Direction)
            Me.sortOrder = value
        End Set
    End Property


    ' Constructor.
    Public Sub New()
        Me.sortProperty = SortBy.Lines
    End Sub


    ' Sort.
    Public Function Compare(ByVal x As Editor.Mensaje, ByVal y As Editor.Mensaje) As Integer Implements System.Collections.Generic.IComparer(Of Editor.Mensaje).Compare

        Select Case Me.sortProperty

            Case SortBy.Lines
                Return (String.Compare(x.Titulo, y.Titulo) * Me.sortOrder)

        End Select
    End Function

End Class
