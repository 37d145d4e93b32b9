''' <summary>
''' Declares two contracts. The first has Limitation, Licensee and LifeTime values, Load and Refresh
''' calls, Query and Answer calls that take file names, and Boolean checks per ESystem and EModel.
''' The second exposes only an IsRight flag.
''' </summary>
Public Interface IOpportunity
    ReadOnly Property Limitation() As Boolean
    ReadOnly Property Licensee() As String
    ReadOnly Property LifeTime() As Date
    Sub Load()
    Sub Refresh()
    ReadOnly Property CatalogTELRATRA() As String
    Sub Query(nameUser As String, filename As String)
    Sub Answer(filename As String)
    Function IsRightSystem(system As TELRATRA.WildFire.Desktop.[Interface].ESystem) As Boolean
    Function IsRightModel(model As TELRATRA.WildFire.Desktop.[Interface].EModel) As Boolean
End Interface

Public Interface IOpportunityComponent
    ReadOnly Property IsRight() As Boolean
End Interface
