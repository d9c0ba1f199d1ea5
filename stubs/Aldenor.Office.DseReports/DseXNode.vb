' Stands in for the maker's DseReports node tree (written from its callers): the definition kept in
' a report template's hidden section "X". A node named "<Name>" holds child nodes; any other node
' is a Name/Value pair. As XML, "<Fields>" is the element Fields and a pair is <Name>Value</Name>.
Imports System.Xml
Imports System.Xml.Linq

Namespace Aldenor.Office.DseReports

    Public Class DseXNode

        Private mcolChildren As New DseXNodeCollection
        Public Property Name As String = ""
        Public Property Value As String = ""

        Public ReadOnly Property Children As DseXNodeCollection
            Get
                Return mcolChildren
            End Get
        End Property

        ' The first node below this one (at any depth) with the name, brackets or not.
        Public Function GetNodeByName(ByVal strName As String) As DseXNode
            strName = strName.Trim("<"c, ">"c)
            For Each xnChild As DseXNode In mcolChildren
                If String.Compare(xnChild.Name.Trim("<"c, ">"c), strName, True) = 0 Then Return xnChild
                Dim xnFound As DseXNode = xnChild.GetNodeByName(strName)
                If xnFound IsNot Nothing Then Return xnFound
            Next
            Return Nothing
        End Function

        Public Shared Function LoadFromXmlFile(ByVal strFileName As String, ByRef strErrMsg As String) As DseXNode
            strErrMsg = ""
            Try
                Return FromXml(File.ReadAllText(Aldenor.IO.SwFile.NativePath(strFileName)))
            Catch ex As Exception
                strErrMsg = ex.Message
                Return Nothing
            End Try
        End Function

        ' Returns the error text, or "".
        Public Function WriteToXmlFile(ByVal strFileName As String) As String
            Try
                Dim xDoc As New XDocument(ToXElement())
                xDoc.Save(Aldenor.IO.SwFile.NativePath(strFileName))
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Friend Shared Function FromXml(ByVal strXml As String) As DseXNode
            Return FromXElement(XElement.Parse(strXml))
        End Function

        Private Shared Function FromXElement(ByVal xElem As XElement) As DseXNode
            Dim xn As New DseXNode
            Dim strName As String = XmlConvert.DecodeName(xElem.Name.LocalName)
            If xElem.HasElements Then
                xn.Name = "<" & strName & ">"
                For Each xChild As XElement In xElem.Elements
                    xn.Children.Add(FromXElement(xChild))
                Next
            Else
                xn.Name = strName
                xn.Value = xElem.Value
            End If
            Return xn
        End Function

        Friend Function ToXElement() As XElement
            Dim xElem As New XElement(XmlConvert.EncodeLocalName(Name.Trim("<"c, ">"c)))
            If Name.StartsWith("<") OrElse mcolChildren.Count > 0 Then
                For Each xnChild As DseXNode In mcolChildren
                    xElem.Add(xnChild.ToXElement())
                Next
            Else
                xElem.Value = If(Value, "")
            End If
            Return xElem
        End Function

    End Class

    ' Child nodes in order; Item counts from 1.
    Public Class DseXNodeCollection
        Implements IEnumerable

        Private mlstNodes As New List(Of DseXNode)

        Public ReadOnly Property Count As Integer
            Get
                Return mlstNodes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As DseXNode
            Get
                Return mlstNodes(intIndex - 1)
            End Get
        End Property

        Public Sub Add(ByVal xn As DseXNode)
            mlstNodes.Add(xn)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstNodes.GetEnumerator()
        End Function

    End Class

End Namespace
