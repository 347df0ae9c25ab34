''' <summary>
''' Contract for a configuration control: load a FileConfigBase, return one through GetConfig,
''' initialize, and report modification, input validity and an error message.
''' </summary>
Public Interface IControlConfig
    Function GetConfig() As FileConfigBase
    Function ChargeConfig(config As FileConfigBase) As Boolean
    Sub Init()
    <System.ComponentModel.Description("Affiche les controles de maintenance en mode Expert")> _
<System.ComponentModel.Browsable(True)> _
<System.ComponentModel.DefaultValue(False)> _
    Property Expert() As Boolean
    ReadOnly Property IsModified() As Boolean
    Function IsSaisieValide() As Boolean
    ReadOnly Property ErrorMessage() As String
End Interface
