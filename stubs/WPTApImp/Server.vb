' Stand-in for WorkPlace Tech's application importer (a host program that can't be had here). The
' importer collects the controller applications the program builds; Save writes them to an
' import file as plain XML, and SendToWPT writes the same into the application file it was
' created for, since no WorkPlace Tech runs here to take them.
Imports System.Globalization
Imports System.Xml

Namespace WPTApImp

    Public Class Server

        Public Function CreateImporter(ByVal strApplicationFilePath As String) As Importer
            Return New Importer(strApplicationFilePath)
        End Function

    End Class

    Public Class Importer

        Public ReadOnly ApplicationFilePath As String
        Public ReadOnly ControlApplications As New ControlApplications()

        Friend Sub New(ByVal strApplicationFilePath As String)
            ApplicationFilePath = strApplicationFilePath
        End Sub

        ' intFormat 1 is the XML import file.
        Public Sub Save(ByVal strFileName As String, ByVal intFormat As Integer)
            If intFormat <> 1 Then Throw New ArgumentException("Unknown import file format " & intFormat)
            Dim objSettings As New XmlWriterSettings()
            objSettings.Indent = True
            Using objWriter As XmlWriter = XmlWriter.Create(strFileName, objSettings)
                objWriter.WriteStartElement("WorkPlaceTechImport")
                For Each objApplication As ControlApplication In ControlApplications
                    objApplication.WriteXml(objWriter)
                Next
                objWriter.WriteEndElement()
            End Using
        End Sub

        Public Sub SendToWPT()
            If String.IsNullOrEmpty(ApplicationFilePath) Then Throw New InvalidOperationException("No WorkPlace Tech application file was given.")
            Save(ApplicationFilePath, 1)
        End Sub

    End Class

    Public Class ControlApplications
        Inherits List(Of ControlApplication)

        Public Overloads Function Add(ByVal enmModel As WPTControllerModel, ByVal strName As String) As ControlApplication
            Dim objApplication As New ControlApplication(enmModel, strName)
            MyBase.Add(objApplication)
            Return objApplication
        End Function

    End Class

    Public Class ControlApplication

        Public ReadOnly Model As WPTControllerModel
        Public ReadOnly Name As String
        Public Author, Company, Description, Manager, Subject, Title As String
        Public WPTArchitect, WPTCheckedByInitials, WPTContractor, WPTEngineer, WPTEngineerInitials, WPTJobCode, WPTWorkProject As String
        Public ReadOnly ControlObjects As New ControlObjects()
        Public ReadOnly Sensors As New Sensors()

        Friend Sub New(ByVal enmModel As WPTControllerModel, ByVal strName As String)
            Model = enmModel
            Name = strName
        End Sub

        Friend Sub WriteXml(ByVal objWriter As XmlWriter)
            objWriter.WriteStartElement("ControlApplication")
            objWriter.WriteAttributeString("Name", Name)
            objWriter.WriteAttributeString("Model", Model.ToString())
            Dim astrNames() As String = {"Author", "Company", "Description", "Manager", "Subject", "Title", "WPTArchitect", "WPTCheckedByInitials", _
                                         "WPTContractor", "WPTEngineer", "WPTEngineerInitials", "WPTJobCode", "WPTWorkProject"}
            Dim astrValues() As String = {Author, Company, Description, Manager, Subject, Title, WPTArchitect, WPTCheckedByInitials, _
                                          WPTContractor, WPTEngineer, WPTEngineerInitials, WPTJobCode, WPTWorkProject}
            For intIndex As Integer = 0 To astrNames.Length - 1
                If Not String.IsNullOrEmpty(astrValues(intIndex)) Then objWriter.WriteElementString(astrNames(intIndex), astrValues(intIndex))
            Next
            For Each objControlObject As ControlObject In ControlObjects
                objControlObject.WriteXml(objWriter)
            Next
            For Each objSensor As Sensor In Sensors
                objWriter.WriteStartElement("Sensor")
                objWriter.WriteAttributeString("Model", objSensor.Model.ToString())
                objWriter.WriteEndElement()
            Next
            objWriter.WriteEndElement()
        End Sub

    End Class

    Public Class ControlObjects
        Inherits List(Of ControlObject)

        Public Overloads Function Add(ByVal enmType As WPTControlObjectType, ByVal strName As String) As ControlObject
            Dim objControlObject As New ControlObject(enmType, strName)
            MyBase.Add(objControlObject)
            Return objControlObject
        End Function

    End Class

    Public Class ControlObject

        Public ReadOnly ObjectType As WPTControlObjectType
        Public ReadOnly Name As String
        Public Description As String
        Public ReadOnly Properties As New Properties()

        Friend Sub New(ByVal enmType As WPTControlObjectType, ByVal strName As String)
            ObjectType = enmType
            Name = strName
        End Sub

        Friend Sub WriteXml(ByVal objWriter As XmlWriter)
            objWriter.WriteStartElement("ControlObject")
            objWriter.WriteAttributeString("Type", ObjectType.ToString())
            objWriter.WriteAttributeString("Name", Name)
            If Not String.IsNullOrEmpty(Description) Then objWriter.WriteAttributeString("Description", Description)
            For Each objProperty As [Property] In Properties
                objWriter.WriteStartElement("Property")
                objWriter.WriteAttributeString("ID", objProperty.ID.ToString())
                If objProperty.IsAddress Then
                    objWriter.WriteAttributeString("IoType", objProperty.IoType.ToString())
                    objWriter.WriteAttributeString("Index", objProperty.Index.ToString(CultureInfo.InvariantCulture))
                    objWriter.WriteAttributeString("SubIndex", objProperty.SubIndex.ToString(CultureInfo.InvariantCulture))
                Else
                    objWriter.WriteAttributeString("Value", Convert.ToString(objProperty.Value, CultureInfo.InvariantCulture))
                End If
                objWriter.WriteEndElement()
            Next
            objWriter.WriteEndElement()
        End Sub

    End Class

    Public Class Properties
        Inherits List(Of [Property])

        ' The object's property of that ID, added on first use.
        Public Function ItemFromID(ByVal enmID As WPTPropertyID) As [Property]
            For Each objProperty As [Property] In Me
                If objProperty.ID = enmID Then Return objProperty
            Next
            Dim objNew As New [Property](enmID)
            Add(objNew)
            Return objNew
        End Function

    End Class

    Public Class [Property]

        Public ReadOnly ID As WPTPropertyID
        Public Value As Object
        Public IsAddress As Boolean
        Public IoType As WPTIOType
        Public Index As Integer
        Public SubIndex As Integer

        Friend Sub New(ByVal enmID As WPTPropertyID)
            ID = enmID
        End Sub

        Public Sub SetAddr(ByVal enmIoType As WPTIOType, ByVal intIndex As Integer, ByVal intSubIndex As Integer)
            IsAddress = True
            IoType = enmIoType
            Index = intIndex
            SubIndex = intSubIndex
        End Sub

    End Class

    Public Class Sensors
        Inherits List(Of Sensor)

        Public Overloads Function Add(ByVal enmModel As WPTSensor) As Sensor
            Dim objSensor As New Sensor(enmModel)
            MyBase.Add(objSensor)
            Return objSensor
        End Function

    End Class

    Public Class Sensor

        Public ReadOnly Model As WPTSensor

        Friend Sub New(ByVal enmModel As WPTSensor)
            Model = enmModel
        End Sub

    End Class

End Namespace
