Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Order of the SXW controller's I/O modules: every shape of the drawing that carries a
''' Prop.ModuleOrder cell, in the dialog of DsUcFormCioModuleOrder.
''' </summary>
Public Class DsUcFormSxwModuleOrder
  Inherits DsUcFormCioModuleOrder

  Public Sub New()
    Me.Name = "DsUcFormSxwModuleOrder"
    Me.Text = "SXW Module Order"
  End Sub

  Public Overloads Sub Initialize(ByVal visDocument As Visio.Document)
    LoadModules(visDocument.Pages.Cast(Of Visio.Page).SelectMany(Function(visPage) visPage.Shapes.Cast(Of Visio.Shape)))
  End Sub

End Class
