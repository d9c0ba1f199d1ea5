' Stand-in for the maker's document-properties helper (Aldenor.Office.SwOleFileProperties),
' written from its callers. The stand-in drawing and workbook files are XML whose root element
' has a child <DocumentProperties> holding <Summary Name="Title">text</Summary> and
' <Custom Name="DsScheduleClassName">text</Custom> elements; this class reads and writes those.
' Any other file has no properties.
Imports System.Xml.Linq

Namespace Aldenor.Office

    Public Class SwOleFileProperties
        Private mstrFileName As String
        Private mxdoc As XDocument
        Private mblnReadOnly As Boolean
        Private mobjSummary As SwOleSummaryProperties

        Public Shared Function HasOleFileProperties(ByVal strFileName As String) As Boolean
            Return LoadProperties(strFileName) IsNot Nothing
        End Function

        ' Empty when the file or the property is missing.
        Public Shared Function GetCustomPropertyValueString(ByVal strFileName As String, ByVal strPropertyName As String) As String
            Dim xdoc As XDocument = LoadProperties(strFileName)
            If xdoc Is Nothing Then Return String.Empty
            Return GetValue(xdoc.Root.Element("DocumentProperties"), "Custom", strPropertyName)
        End Function

        ' Returns an error message, empty on success.
        Public Shared Function SetCustomPropertyValue(ByVal strFileName As String, ByVal strPropertyName As String, ByVal strValue As String) As String
            Dim xdoc As XDocument = LoadProperties(strFileName)
            If xdoc Is Nothing Then Return "'" & strFileName & "' has no document properties"
            SetValue(xdoc.Root.Element("DocumentProperties"), "Custom", strPropertyName, strValue)
            Try
                xdoc.Save(strFileName)
            Catch ex As Exception
                Return "Unable to save '" & strFileName & "': " & ex.Message
            End Try
            Return String.Empty
        End Function

        Public Sub OpenFile(ByVal strFileName As String, ByVal blnReadOnly As Boolean)
            mxdoc = LoadProperties(strFileName)
            If mxdoc Is Nothing Then Throw New System.IO.IOException("'" & strFileName & "' has no document properties")
            mstrFileName = strFileName
            mblnReadOnly = blnReadOnly
            mobjSummary = New SwOleSummaryProperties(mxdoc.Root.Element("DocumentProperties"))
        End Sub

        Public ReadOnly Property SummaryProperties() As SwOleSummaryProperties
            Get
                Return mobjSummary
            End Get
        End Property

        Public Sub SaveFile()
            If mxdoc Is Nothing Then Throw New InvalidOperationException("No file is open")
            If mblnReadOnly Then Throw New InvalidOperationException("'" & mstrFileName & "' was opened read-only")
            mxdoc.Save(mstrFileName)
        End Sub

        Public Sub CloseFile()
            mxdoc = Nothing
            mobjSummary = Nothing
            mstrFileName = Nothing
        End Sub

        ' The file as XML when its root has a DocumentProperties element, else Nothing.
        Private Shared Function LoadProperties(ByVal strFileName As String) As XDocument
            If String.IsNullOrEmpty(strFileName) OrElse Not System.IO.File.Exists(strFileName) Then Return Nothing
            Try
                Dim xdoc As XDocument = XDocument.Load(strFileName)
                If xdoc.Root.Element("DocumentProperties") Is Nothing Then Return Nothing
                Return xdoc
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Friend Shared Function GetValue(ByVal xProps As XElement, ByVal strKind As String, ByVal strName As String) As String
            For Each x As XElement In xProps.Elements(strKind)
                If CStr(x.Attribute("Name")) = strName Then Return x.Value
            Next
            Return String.Empty
        End Function

        Friend Shared Sub SetValue(ByVal xProps As XElement, ByVal strKind As String, ByVal strName As String, ByVal strValue As String)
            For Each x As XElement In xProps.Elements(strKind)
                If CStr(x.Attribute("Name")) = strName Then x.Value = If(strValue, "") : Return
            Next
            xProps.Add(New XElement(strKind, New XAttribute("Name", strName), If(strValue, "")))
        End Sub

    End Class

    ' The summary properties of a file opened by SwOleFileProperties.OpenFile.
    Public Class SwOleSummaryProperties
        Private mxProps As XElement

        Friend Sub New(ByVal xProps As XElement)
            mxProps = xProps
        End Sub

        Public Property Author() As String
            Get
                Return SwOleFileProperties.GetValue(mxProps, "Summary", "Author")
            End Get
            Set(ByVal value As String)
                SwOleFileProperties.SetValue(mxProps, "Summary", "Author", value)
            End Set
        End Property

        Public Property Title() As String
            Get
                Return SwOleFileProperties.GetValue(mxProps, "Summary", "Title")
            End Get
            Set(ByVal value As String)
                SwOleFileProperties.SetValue(mxProps, "Summary", "Title", value)
            End Set
        End Property

    End Class

End Namespace
