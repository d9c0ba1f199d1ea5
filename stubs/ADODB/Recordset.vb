' Stand-in for ADO's Recordset: the rows of a query, read forward with Fields/EOF/MoveNext.
Namespace ADODB

    Public Class Recordset

        Private mdt As DataTable
        Private mintPosition As Integer

        Friend Sub New(ByVal dt As DataTable)
            mdt = dt
            Fields = New Fields(Me)
        End Sub

        Public ReadOnly Property Fields As Fields

        Friend ReadOnly Property Table As DataTable
            Get
                Return mdt
            End Get
        End Property

        Friend ReadOnly Property CurrentRow As DataRow
            Get
                If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
                Return mdt.Rows(mintPosition)
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return mdt.Rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return mintPosition >= mdt.Rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return mdt.Rows.Count = 0 OrElse mintPosition < 0
            End Get
        End Property

        Public Sub MoveFirst()
            mintPosition = 0
        End Sub

        Public Sub MoveNext()
            ' At EOF this stub stays where it is and does nothing, whereas ADO raises an error
            ' when MoveNext is called with EOF already true.
            If mintPosition < mdt.Rows.Count Then mintPosition += 1
        End Sub

        ''' <summary>
        ''' After Close this stub is an empty recordset that can still be used, with EOF and BOF
        ''' true and RecordCount 0. ADO instead raises an error on most uses of a closed Recordset.
        ''' </summary>
        Public Sub Close()
            mdt = New DataTable("Recordset")
            mintPosition = 0
        End Sub

    End Class

    Public Class Fields
        Implements IEnumerable

        Private mrs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            mrs = rs
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mrs.Table.Columns.Count
            End Get
        End Property

        ''' <summary>A field by position (from 0) or by name.</summary>
        Default Public ReadOnly Property Item(ByVal objIndex As Object) As Field
            Get
                If TypeOf objIndex Is String Then
                    If Not mrs.Table.Columns.Contains(CStr(objIndex)) Then
                        Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                    End If
                    Return New Field(mrs, mrs.Table.Columns(CStr(objIndex)).Ordinal)
                End If
                Return New Field(mrs, CInt(objIndex))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim lst As New List(Of Field)
            For i As Integer = 0 To Count - 1
                lst.Add(New Field(mrs, i))
            Next
            Return lst.GetEnumerator()
        End Function

    End Class

    Public Class Field

        Private mrs As Recordset
        Private mintOrdinal As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal intOrdinal As Integer)
            mrs = rs
            mintOrdinal = intOrdinal
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return mrs.Table.Columns(mintOrdinal).ColumnName
            End Get
        End Property

        ''' <summary>The value in the current record (DBNull for Null).</summary>
        Public ReadOnly Property Value As Object
            Get
                Return mrs.CurrentRow(mintOrdinal)
            End Get
        End Property

    End Class

End Namespace
