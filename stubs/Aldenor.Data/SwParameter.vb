' Stand-in for the data library's name/value parameter and its ordered collection.
Namespace Aldenor.Data

    Public Class SwParameter

        Public Property ParameterName As String
        Public Property ParameterValue As String

        Public Sub New(ByVal strName As String, ByVal strValue As String)
            ParameterName = strName
            ParameterValue = If(strValue, "")
        End Sub

    End Class

    ''' <summary>Parameters in the order they were added.</summary>
    Public Class SwParameterCollection
        Inherits System.Collections.ObjectModel.Collection(Of SwParameter)

        Public Overloads Sub Add(ByVal strName As String, ByVal strValue As String)
            Add(New SwParameter(strName, strValue))
        End Sub

    End Class

End Namespace
