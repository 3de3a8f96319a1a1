' Loads the module by adding a ControlledWorkItem for ModuleController under the injected root
' work item and running it, which registers the entity translators.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface

Public Class ModuleInitializer
    Inherits ModuleInit

    Private _rootWorkItem As WorkItem

    <InjectionConstructor()> _
    Public Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)
        ' Save reference to the root workitem
        _rootWorkItem = rootWorkItem
    End Sub

    ''' <summary>
    ''' AddNew must come first, because Run gets the login and translator services through the new
    ''' work item.
    ''' </summary>
    Public Overrides Sub Load()
        MyBase.Load()

        ' Create the BFPCSetup controller
        Dim moduleController As ControlledWorkItem(Of ModuleController) = _
            _rootWorkItem.WorkItems.AddNew(Of ControlledWorkItem(Of ModuleController))()

        ' Run the BFPCSetup controller
        moduleController.Controller.Run()
    End Sub
End Class
