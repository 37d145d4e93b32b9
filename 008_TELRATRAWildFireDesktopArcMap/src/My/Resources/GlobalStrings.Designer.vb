Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class GlobalStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TELRATRA.WildFire.Desktop.ArcMap.GlobalStrings", GetType(GlobalStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à WildFire.
        '''</summary>
        Friend Shared ReadOnly Property Category() As String
            Get
                Return ResourceManager.GetString("Category", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Danger Météorologique.
        '''</summary>
        Friend Shared ReadOnly Property CommandFireDangerCaption() As String
            Get
                Return ResourceManager.GetString("CommandFireDangerCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calcul du Danger Météorologique.
        '''</summary>
        Friend Shared ReadOnly Property CommandFireDangerMessage() As String
            Get
                Return ResourceManager.GetString("CommandFireDangerMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calculer le Danger Météorologique.
        '''</summary>
        Friend Shared ReadOnly Property CommandFireDangerTooltip() As String
            Get
                Return ResourceManager.GetString("CommandFireDangerTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Prévision des Feux.
        '''</summary>
        Friend Shared ReadOnly Property CommandFireForecastCaption() As String
            Get
                Return ResourceManager.GetString("CommandFireForecastCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calcul de la Prévision des Feux.
        '''</summary>
        Friend Shared ReadOnly Property CommandFireForecastMessage() As String
            Get
                Return ResourceManager.GetString("CommandFireForecastMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calculer la Prévision des Feux.
        '''</summary>
        Friend Shared ReadOnly Property CommandFireForecastTooltip() As String
            Get
                Return ResourceManager.GetString("CommandFireForecastTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Information.
        '''</summary>
        Friend Shared ReadOnly Property CommandInfoCaption() As String
            Get
                Return ResourceManager.GetString("CommandInfoCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Information.
        '''</summary>
        Friend Shared ReadOnly Property CommandInfoMessage() As String
            Get
                Return ResourceManager.GetString("CommandInfoMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Information sur les Paramètres et les Données de WildFire.
        '''</summary>
        Friend Shared ReadOnly Property CommandInfoTooltip() As String
            Get
                Return ResourceManager.GetString("CommandInfoTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gestion.
        '''</summary>
        Friend Shared ReadOnly Property CommandManageCaption() As String
            Get
                Return ResourceManager.GetString("CommandManageCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gestion.
        '''</summary>
        Friend Shared ReadOnly Property CommandManageMessage() As String
            Get
                Return ResourceManager.GetString("CommandManageMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gestion de WildFire.
        '''</summary>
        Friend Shared ReadOnly Property CommandManageTooltip() As String
            Get
                Return ResourceManager.GetString("CommandManageTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Extraction.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringExtractCaption() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringExtractCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Extraction des Données.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringExtractMessage() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringExtractMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Extraire des Données.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringExtractTooltip() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringExtractTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calcul.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringFireCaption() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringFireCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calcul du Risque d&apos;Incendie.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringFireMessage() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringFireMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calculer le Risque d&apos;Incendie.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringFireTooltip() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringFireTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Importation.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringImportCaption() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringImportCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Importation des Données.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringImportMessage() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringImportMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Importer des Données.
        '''</summary>
        Friend Shared ReadOnly Property CommandMonitoringImportTooltip() As String
            Get
                Return ResourceManager.GetString("CommandMonitoringImportTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Paramètres.
        '''</summary>
        Friend Shared ReadOnly Property CommandSetupCaption() As String
            Get
                Return ResourceManager.GetString("CommandSetupCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Paramètres.
        '''</summary>
        Friend Shared ReadOnly Property CommandSetupMessage() As String
            Get
                Return ResourceManager.GetString("CommandSetupMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Paramètres de WildFire.
        '''</summary>
        Friend Shared ReadOnly Property CommandSetupTooltip() As String
            Get
                Return ResourceManager.GetString("CommandSetupTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chargement des Résultats.
        '''</summary>
        Friend Shared ReadOnly Property CommandStorageLoadCaption() As String
            Get
                Return ResourceManager.GetString("CommandStorageLoadCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chargement des Résultats Archivés.
        '''</summary>
        Friend Shared ReadOnly Property CommandStorageLoadMessage() As String
            Get
                Return ResourceManager.GetString("CommandStorageLoadMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Charger les Résultats Archivés.
        '''</summary>
        Friend Shared ReadOnly Property CommandStorageLoadTooltip() As String
            Get
                Return ResourceManager.GetString("CommandStorageLoadTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Archivage des Résultats Calculés.
        '''</summary>
        Friend Shared ReadOnly Property CommandStorageSaveCaption() As String
            Get
                Return ResourceManager.GetString("CommandStorageSaveCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Archivage des Résultats du Calcul.
        '''</summary>
        Friend Shared ReadOnly Property CommandStorageSaveMessage() As String
            Get
                Return ResourceManager.GetString("CommandStorageSaveMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Archiver les Résultats Calculés.
        '''</summary>
        Friend Shared ReadOnly Property CommandStorageSaveTooltip() As String
            Get
                Return ResourceManager.GetString("CommandStorageSaveTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Prévision.
        '''</summary>
        Friend Shared ReadOnly Property MenuForecastCaption() As String
            Get
                Return ResourceManager.GetString("MenuForecastCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Suivi.
        '''</summary>
        Friend Shared ReadOnly Property MenuMonitoringCaption() As String
            Get
                Return ResourceManager.GetString("MenuMonitoringCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Archivage.
        '''</summary>
        Friend Shared ReadOnly Property MenuStorageCaption() As String
            Get
                Return ResourceManager.GetString("MenuStorageCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Description du module d&apos;extension WildFire..
        '''</summary>
        Friend Shared ReadOnly Property ModuleDescription() As String
            Get
                Return ResourceManager.GetString("ModuleDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Module d&apos;extension WildFire.
        '''</summary>
        Friend Shared ReadOnly Property ModuleName() As String
            Get
                Return ResourceManager.GetString("ModuleName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à WildFire.
        '''</summary>
        Friend Shared ReadOnly Property ToolbarCaption() As String
            Get
                Return ResourceManager.GetString("ToolbarCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à WildFire.
        '''</summary>
        Friend Shared ReadOnly Property WindowCaption() As String
            Get
                Return ResourceManager.GetString("WindowCaption", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
