Partial Class frmMain
    Inherits VELRELIA.Forms.frmWizard

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aperçu des 10 premières lignes des données que vous avez sélectionnées.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionner dans ce tableau les champs que vous voulez importer dans la base de" & _
            " données." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "La sélection du Nom et du Prénom est obligatoire.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aperçu des 10 premières lignes du fichier importé.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("grdAssociationDivision.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance246 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Actualiser", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance243 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance244 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance245 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance247 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance248 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance249 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aperçu des données qui seront traitées lors de l'opération finale." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance225 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance226 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance227 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance228 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance229 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance230 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Les élèves qui ne sont pas trouvés dans le fichier importé peuvent être placés dans" & _
            " une division fictive." & "Pour ce faire, cochez l'établissement concerné. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Purge la base de données avant l'insertion de nouvelles fiches.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance304 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem48 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem49 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem50 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type d'opération à effectuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance209 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance210 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance211 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance212 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance213 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance214 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Valeur par défaut à insérer pour les nouvelles fiches.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance198 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correspondance des modes et des tarifs par régime.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correspondance pour indiquer le type d'hôte.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correspondance pour le sexe.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance181 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance182 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance183 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correspondance pour indiquer les régimes.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance185 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance186 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance187 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance188 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance189 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance190 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correspondance pour indiquer les élèves redoublants.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance204 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance206 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance208 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance191 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correspondance pour indiquer les bourses de type Part (celles de Lycée).", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance215 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance216 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance217 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance218 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance219 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance220 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correspondance pour indiquer les bourses de type Taux (celles de Collège).", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("En cochant cette case, vous choisissez d'utiliser un champ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dans le fichier pour identifier de façon unique chaque hôte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "au lieu de la classique idenfica" & _
            "tion par ""Nom Prénom"".", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionnez le champ du fichier permettant d'identifier" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de façon unique chaque hôte en remplacement de la" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "classique méthode d'iden" & _
            "fication par ""Nom Prénom"".", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("UltraLabel30.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("UltraLabel29.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("UltraLabel28.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("txtOppositionHeureDebut.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("txtOppositionHeureFin.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem62 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem63 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance278 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance327 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance279 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem51 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem52 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem53 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem54 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem55 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem56 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem57 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem58 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem59 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem60 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem61 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance254 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem64 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem65 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem66 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem67 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem68 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance250 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance314 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance315 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance316 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance317 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance318 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance319 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance320 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance321 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance322 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance323 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance306 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance305 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance308 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance309 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance310 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance311 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance312 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance313 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance307 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem41 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem42 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem43 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem44 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem45 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem46 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem47 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdApercuFinal = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdAssociation = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdApercuFichier = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblInfoDiv2 = New Infragistics.Win.Misc.UltraLabel
        Me.grdAssociationDivision = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.toolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdActualiserPreview = New Infragistics.Win.Misc.UltraButton
        Me.grdPreview = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdDivisionSortante = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.cmdSuppressionData = New Infragistics.Win.Misc.UltraButton
        Me.optRecupMaj = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grdDefautValue = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdRegimeModeTarif = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdAssociationElecom = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdAssociationSexe = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdAssociationRegime = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdAssociationRedoublant = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdAssociationBoursePart = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grdAssociationBourseTaux = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.cboImportBoursePeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.chkIdentificationHote = New System.Windows.Forms.CheckBox
        Me.cboChampIdentificationHote = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cboImportAideELRETRAPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel
        Me.txtOppositionHeureDebut = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtOppositionHeureFin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.cboImportRevenuELRETRAPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.pnlTypeFichier = New System.Windows.Forms.Panel
        Me.cboTypeFichier = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtChemin = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.optTypeImport = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cboSeparateurText = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.scrVertical = New Infragistics.Win.UltraWinScrollBar.UltraScrollBar
        Me.pctApercu = New System.Windows.Forms.PictureBox
        Me.scrHorizontal = New Infragistics.Win.UltraWinScrollBar.UltraScrollBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtAutreSeparateur = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.optSeparateur = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.Label1 = New System.Windows.Forms.Label
        Me.optTypeHote = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblEtab = New System.Windows.Forms.Label
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblInfoDiv = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbFicheDoublon = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAfficheHoteDoublon = New Infragistics.Win.Misc.UltraButton
        Me.lblNbFicheReconnue = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbFicheExistante = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbFicheNouvelle = New Infragistics.Win.Misc.UltraLabel
        Me.chkFicheReconnue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmdAfficheHoteTs = New Infragistics.Win.Misc.UltraButton
        Me.lblFicheNonReconnue = New Infragistics.Win.Misc.UltraLabel
        Me.chkFicheNouvelle = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblFicheDoublon = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdConfigTarif = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.cboTarif = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.grdAssociationMode = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdConfigBourse = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.grdDivisionSelect = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
        Me.pnlRecupSolde = New System.Windows.Forms.Panel
        Me.cboRecupSolde = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblRecupSolde = New Infragistics.Win.Misc.UltraLabel
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdRestore = New System.Windows.Forms.Button
        Me.optTypeDonnees = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboEncaissMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
        Me.cboEncaissCompteCredit = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.pnlEncaiss = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlBourse = New System.Windows.Forms.Panel
        Me.lblTypeDonneesComplement = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlOpposition = New System.Windows.Forms.Panel
        Me.chkOppositionQueOppositionsDuJour = New System.Windows.Forms.CheckBox
        Me.chkOppositionTrancheCompete = New System.Windows.Forms.CheckBox
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
        Me.cboOppositionUsage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.cboOppositionAppli = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlIdentificationHote = New System.Windows.Forms.Panel
        Me.cmdCreationRaccourci = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdConfigRegime = New Infragistics.Win.Misc.UltraButton
        Me.pnlAideELRETRA = New System.Windows.Forms.Panel
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel
        Me.cboImportAideELRETRA = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnlRevenuELRETRA = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmdOmtLvsTesterConnexion = New System.Windows.Forms.Button
        Me.txtOmtLvsUrlEtab = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtOmtLvsCodeApplication = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtOmtLvsPwd = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtOmtLvsLogin = New System.Windows.Forms.TextBox
        Me.grpOmtLvsConfigWebService = New System.Windows.Forms.GroupBox
        Me.grdAssociationGroupe = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.lblGroupe = New System.Windows.Forms.Label
        Me.pnlRecupCarte2 = New System.Windows.Forms.Panel
        Me.chkRecupCarte2ImporterMajuscules = New System.Windows.Forms.CheckBox
        Me.chkRecupCarte2InverserBitPoidsFortPoidsFaible = New System.Windows.Forms.CheckBox
        Me.chkRecupCarte2Raz = New System.Windows.Forms.CheckBox
        Me.lblRecupCarte2 = New Infragistics.Win.Misc.UltraLabel
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.Panel0.SuspendLayout()
        Me.PanelLogo.SuspendLayout()
        Me.tabPageControl1.SuspendLayout()
        Me.tabPageControl2.SuspendLayout()
        Me.tabPageControl3.SuspendLayout()
        Me.tabPageControl4.SuspendLayout()
        Me.tabPageControl5.SuspendLayout()
        Me.tabPageControl6.SuspendLayout()
        Me.tabPageControl7.SuspendLayout()
        Me.tabPageControl8.SuspendLayout()
        Me.tabPageControl9.SuspendLayout()
        Me.tabPageControl10.SuspendLayout()
        Me.tabPageControl11.SuspendLayout()
        Me.tabPageControl12.SuspendLayout()
        Me.tabPageControl0.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.grdApercuFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdApercuFichier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdDivisionSortante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRecupMaj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdDefautValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdRegimeModeTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationElecom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationSexe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationRegime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationRedoublant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationBoursePart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationBourseTaux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChampIdentificationHote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTypeFichier.SuspendLayout()
        CType(Me.cboTypeFichier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChemin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTypeImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSeparateurText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctApercu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtAutreSeparateur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSeparateur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTypeHote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAssociationMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecupSolde.SuspendLayout()
        CType(Me.cboRecupSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTypeDonnees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEncaissMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEncaissCompteCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEncaiss.SuspendLayout()
        Me.pnlBourse.SuspendLayout()
        Me.pnlOpposition.SuspendLayout()
        CType(Me.cboOppositionUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOppositionAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIdentificationHote.SuspendLayout()
        Me.pnlAideELRETRA.SuspendLayout()
        CType(Me.cboImportAideELRETRA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRevenuELRETRA.SuspendLayout()
        Me.grpOmtLvsConfigWebService.SuspendLayout()
        CType(Me.grdAssociationGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecupCarte2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel13
        '
        resources.ApplyResources(Me.Panel13, "Panel13")
        '
        'Panel14
        '
        resources.ApplyResources(Me.Panel14, "Panel14")
        '
        'Panel15
        '
        resources.ApplyResources(Me.Panel15, "Panel15")
        '
        'Panel16
        '
        resources.ApplyResources(Me.Panel16, "Panel16")
        '
        'Panel17
        '
        resources.ApplyResources(Me.Panel17, "Panel17")
        '
        'Panel18
        '
        resources.ApplyResources(Me.Panel18, "Panel18")
        '
        'Panel19
        '
        resources.ApplyResources(Me.Panel19, "Panel19")
        '
        'lblDescription4
        '
        resources.ApplyResources(Me.lblDescription4, "lblDescription4")
        '
        'lblTitre4
        '
        resources.ApplyResources(Me.lblTitre4, "lblTitre4")
        '
        'lblDescription5
        '
        resources.ApplyResources(Me.lblDescription5, "lblDescription5")
        '
        'lblTitre5
        '
        resources.ApplyResources(Me.lblTitre5, "lblTitre5")
        '
        'lblDescription6
        '
        resources.ApplyResources(Me.lblDescription6, "lblDescription6")
        '
        'lblTitre6
        '
        resources.ApplyResources(Me.lblTitre6, "lblTitre6")
        '
        'lblDescription7
        '
        resources.ApplyResources(Me.lblDescription7, "lblDescription7")
        '
        'lblTitre7
        '
        resources.ApplyResources(Me.lblTitre7, "lblTitre7")
        '
        'lblDescription8
        '
        resources.ApplyResources(Me.lblDescription8, "lblDescription8")
        '
        'lblTitre8
        '
        resources.ApplyResources(Me.lblTitre8, "lblTitre8")
        '
        'lblDescription9
        '
        resources.ApplyResources(Me.lblDescription9, "lblDescription9")
        '
        'lblTitre9
        '
        resources.ApplyResources(Me.lblTitre9, "lblTitre9")
        '
        'lblDescription10
        '
        resources.ApplyResources(Me.lblDescription10, "lblDescription10")
        '
        'lblTitre10
        '
        resources.ApplyResources(Me.lblTitre10, "lblTitre10")
        '
        'lblDescription11
        '
        resources.ApplyResources(Me.lblDescription11, "lblDescription11")
        '
        'lblTitre11
        '
        resources.ApplyResources(Me.lblTitre11, "lblTitre11")
        '
        'lblDescription12
        '
        resources.ApplyResources(Me.lblDescription12, "lblDescription12")
        '
        'lblTitre12
        '
        resources.ApplyResources(Me.lblTitre12, "lblTitre12")
        '
        'Image0
        '
        resources.ApplyResources(Me.Image0, "Image0")
        '
        'lblDescription0
        '
        resources.ApplyResources(Me.lblDescription0, "lblDescription0")
        '
        'lblTitre0
        '
        resources.ApplyResources(Me.lblTitre0, "lblTitre0")
        '
        'lblDescription2
        '
        resources.ApplyResources(Me.lblDescription2, "lblDescription2")
        '
        'lblTitre2
        '
        resources.ApplyResources(Me.lblTitre2, "lblTitre2")
        '
        'lblDescription3
        '
        resources.ApplyResources(Me.lblDescription3, "lblDescription3")
        '
        'lblTitre3
        '
        resources.ApplyResources(Me.lblTitre3, "lblTitre3")
        '
        'tabControl
        '
        resources.ApplyResources(Me.tabControl, "tabControl")
        Me.tabControl.TabPageMargins.ForceSerialization = True
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        '
        'cmdPrecedent
        '
        resources.ApplyResources(Me.cmdPrecedent, "cmdPrecedent")
        '
        'cmdSuivant
        '
        resources.ApplyResources(Me.cmdSuivant, "cmdSuivant")
        '
        'cmdAide
        '
        resources.ApplyResources(Me.cmdAide, "cmdAide")
        '
        'cmdAnnuler
        '
        resources.ApplyResources(Me.cmdAnnuler, "cmdAnnuler")
        '
        'Panel0
        '
        resources.ApplyResources(Me.Panel0, "Panel0")
        '
        'PanelLogo
        '
        resources.ApplyResources(Me.PanelLogo, "PanelLogo")
        '
        'tabPageControl1
        '
        Me.tabPageControl1.Controls.Add(Me.cboSeparateurText)
        Me.tabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.tabPageControl1.Controls.Add(Me.GroupBox2)
        Me.tabPageControl1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.tabPageControl1, "tabPageControl1")
        Me.tabPageControl1.Controls.SetChildIndex(Me.Image1, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.Panel1, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.cboSeparateurText, 0)
        '
        'tabPageControl2
        '
        Me.tabPageControl2.Controls.Add(Me.cboEtab)
        Me.tabPageControl2.Controls.Add(Me.lblEtab)
        Me.tabPageControl2.Controls.Add(Me.optTypeHote)
        Me.tabPageControl2.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.tabPageControl2, "tabPageControl2")
        Me.tabPageControl2.Controls.SetChildIndex(Me.Label1, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.optTypeHote, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.Image2, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.Panel2, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.lblEtab, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.cboEtab, 0)
        '
        'tabPageControl3
        '
        Me.tabPageControl3.Controls.Add(Me.pnlRevenuELRETRA)
        Me.tabPageControl3.Controls.Add(Me.pnlBourse)
        Me.tabPageControl3.Controls.Add(Me.pnlEncaiss)
        Me.tabPageControl3.Controls.Add(Me.optTypeDonnees)
        Me.tabPageControl3.Controls.Add(Me.Label3)
        Me.tabPageControl3.Controls.Add(Me.pnlAideELRETRA)
        Me.tabPageControl3.Controls.Add(Me.pnlOpposition)
        Me.ErrorProvider.SetIconAlignment(Me.tabPageControl3, CType(resources.GetObject("tabPageControl3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tabPageControl3, "tabPageControl3")
        Me.tabPageControl3.Controls.SetChildIndex(Me.pnlOpposition, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.pnlAideELRETRA, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.Image3, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.Panel3, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.Label3, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.optTypeDonnees, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.pnlEncaiss, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.pnlBourse, 0)
        Me.tabPageControl3.Controls.SetChildIndex(Me.pnlRevenuELRETRA, 0)
        '
        'tabPageControl4
        '
        Me.tabPageControl4.Controls.Add(Me.pnlIdentificationHote)
        Me.tabPageControl4.Controls.Add(Me.cmdRestore)
        Me.tabPageControl4.Controls.Add(Me.cmdSave)
        Me.tabPageControl4.Controls.Add(Me.grdApercuFinal)
        Me.tabPageControl4.Controls.Add(Me.grdAssociation)
        Me.tabPageControl4.Controls.Add(Me.grdApercuFichier)
        resources.ApplyResources(Me.tabPageControl4, "tabPageControl4")
        Me.tabPageControl4.Controls.SetChildIndex(Me.Image4, 0)
        Me.tabPageControl4.Controls.SetChildIndex(Me.Panel4, 0)
        Me.tabPageControl4.Controls.SetChildIndex(Me.grdApercuFichier, 0)
        Me.tabPageControl4.Controls.SetChildIndex(Me.grdAssociation, 0)
        Me.tabPageControl4.Controls.SetChildIndex(Me.grdApercuFinal, 0)
        Me.tabPageControl4.Controls.SetChildIndex(Me.cmdSave, 0)
        Me.tabPageControl4.Controls.SetChildIndex(Me.cmdRestore, 0)
        Me.tabPageControl4.Controls.SetChildIndex(Me.pnlIdentificationHote, 0)
        '
        'tabPageControl5
        '
        Me.tabPageControl5.Controls.Add(Me.UltraLabel4)
        Me.tabPageControl5.Controls.Add(Me.UltraLabel14)
        Me.tabPageControl5.Controls.Add(Me.grdDivisionSelect)
        resources.ApplyResources(Me.tabPageControl5, "tabPageControl5")
        Me.tabPageControl5.Controls.SetChildIndex(Me.Panel5, 0)
        Me.tabPageControl5.Controls.SetChildIndex(Me.Image5, 0)
        Me.tabPageControl5.Controls.SetChildIndex(Me.grdDivisionSelect, 0)
        Me.tabPageControl5.Controls.SetChildIndex(Me.UltraLabel14, 0)
        Me.tabPageControl5.Controls.SetChildIndex(Me.UltraLabel4, 0)
        '
        'tabPageControl6
        '
        Me.tabPageControl6.Controls.Add(Me.lblInfoDiv2)
        Me.tabPageControl6.Controls.Add(Me.lblInfoDiv)
        Me.tabPageControl6.Controls.Add(Me.grdAssociationDivision)
        Me.tabPageControl6.Controls.Add(Me.grdAssociationGroupe)
        Me.tabPageControl6.Controls.Add(Me.lblGroupe)
        resources.ApplyResources(Me.tabPageControl6, "tabPageControl6")
        Me.tabPageControl6.Controls.SetChildIndex(Me.lblGroupe, 0)
        Me.tabPageControl6.Controls.SetChildIndex(Me.grdAssociationGroupe, 0)
        Me.tabPageControl6.Controls.SetChildIndex(Me.grdAssociationDivision, 0)
        Me.tabPageControl6.Controls.SetChildIndex(Me.lblInfoDiv, 0)
        Me.tabPageControl6.Controls.SetChildIndex(Me.lblInfoDiv2, 0)
        Me.tabPageControl6.Controls.SetChildIndex(Me.Image6, 0)
        Me.tabPageControl6.Controls.SetChildIndex(Me.Panel6, 0)
        '
        'tabPageControl7
        '
        Me.tabPageControl7.Controls.Add(Me.cmdConfigRegime)
        Me.tabPageControl7.Controls.Add(Me.UltraLabel16)
        Me.tabPageControl7.Controls.Add(Me.UltraLabel12)
        Me.tabPageControl7.Controls.Add(Me.UltraLabel13)
        Me.tabPageControl7.Controls.Add(Me.grdAssociationMode)
        Me.tabPageControl7.Controls.Add(Me.grdAssociationRedoublant)
        Me.tabPageControl7.Controls.Add(Me.grdAssociationRegime)
        Me.tabPageControl7.Controls.Add(Me.grdAssociationSexe)
        Me.tabPageControl7.Controls.Add(Me.grdAssociationElecom)
        resources.ApplyResources(Me.tabPageControl7, "tabPageControl7")
        Me.tabPageControl7.Controls.SetChildIndex(Me.grdAssociationElecom, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.grdAssociationSexe, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.grdAssociationRegime, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.grdAssociationRedoublant, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.grdAssociationMode, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.UltraLabel13, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.UltraLabel12, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.UltraLabel16, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.Panel7, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.Image7, 0)
        Me.tabPageControl7.Controls.SetChildIndex(Me.cmdConfigRegime, 0)
        '
        'tabPageControl8
        '
        Me.tabPageControl8.Controls.Add(Me.UltraLabel21)
        Me.tabPageControl8.Controls.Add(Me.UltraLabel22)
        Me.tabPageControl8.Controls.Add(Me.grdAssociationBoursePart)
        Me.tabPageControl8.Controls.Add(Me.UltraLabel19)
        Me.tabPageControl8.Controls.Add(Me.grdAssociationBourseTaux)
        Me.tabPageControl8.Controls.Add(Me.UltraLabel20)
        Me.tabPageControl8.Controls.Add(Me.cmdConfigBourse)
        resources.ApplyResources(Me.tabPageControl8, "tabPageControl8")
        Me.tabPageControl8.Controls.SetChildIndex(Me.Panel8, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.Image8, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.cmdConfigBourse, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.UltraLabel20, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.grdAssociationBourseTaux, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.UltraLabel19, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.grdAssociationBoursePart, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.UltraLabel22, 0)
        Me.tabPageControl8.Controls.SetChildIndex(Me.UltraLabel21, 0)
        '
        'tabPageControl9
        '
        Me.tabPageControl9.Controls.Add(Me.cmdConfigTarif)
        Me.tabPageControl9.Controls.Add(Me.cmdSuppressionData)
        Me.tabPageControl9.Controls.Add(Me.UltraLabel11)
        Me.tabPageControl9.Controls.Add(Me.optRecupMaj)
        Me.tabPageControl9.Controls.Add(Me.cboTarif)
        Me.tabPageControl9.Controls.Add(Me.grdDefautValue)
        Me.tabPageControl9.Controls.Add(Me.UltraLabel3)
        Me.tabPageControl9.Controls.Add(Me.grdRegimeModeTarif)
        Me.tabPageControl9.Controls.Add(Me.UltraLabel6)
        resources.ApplyResources(Me.tabPageControl9, "tabPageControl9")
        Me.tabPageControl9.Controls.SetChildIndex(Me.Image9, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.Panel9, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.UltraLabel6, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.grdRegimeModeTarif, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.UltraLabel3, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.grdDefautValue, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.cboTarif, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.optRecupMaj, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.UltraLabel11, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.cmdSuppressionData, 0)
        Me.tabPageControl9.Controls.SetChildIndex(Me.cmdConfigTarif, 0)
        '
        'tabPageControl10
        '
        Me.tabPageControl10.Controls.Add(Me.pnlRecupCarte2)
        Me.tabPageControl10.Controls.Add(Me.pnlRecupSolde)
        Me.tabPageControl10.Controls.Add(Me.UltraLabel17)
        Me.tabPageControl10.Controls.Add(Me.UltraLabel15)
        Me.tabPageControl10.Controls.Add(Me.UltraLabel10)
        Me.tabPageControl10.Controls.Add(Me.grdDivisionSortante)
        resources.ApplyResources(Me.tabPageControl10, "tabPageControl10")
        Me.tabPageControl10.Controls.SetChildIndex(Me.Image10, 0)
        Me.tabPageControl10.Controls.SetChildIndex(Me.Panel10, 0)
        Me.tabPageControl10.Controls.SetChildIndex(Me.grdDivisionSortante, 0)
        Me.tabPageControl10.Controls.SetChildIndex(Me.UltraLabel10, 0)
        Me.tabPageControl10.Controls.SetChildIndex(Me.UltraLabel15, 0)
        Me.tabPageControl10.Controls.SetChildIndex(Me.UltraLabel17, 0)
        Me.tabPageControl10.Controls.SetChildIndex(Me.pnlRecupSolde, 0)
        Me.tabPageControl10.Controls.SetChildIndex(Me.pnlRecupCarte2, 0)
        '
        'tabPageControl11
        '
        Me.tabPageControl11.Controls.Add(Me.cmdActualiserPreview)
        Me.tabPageControl11.Controls.Add(Me.grdPreview)
        Me.tabPageControl11.Controls.Add(Me.lblNbFicheDoublon)
        Me.tabPageControl11.Controls.Add(Me.cmdAfficheHoteDoublon)
        Me.tabPageControl11.Controls.Add(Me.lblNbFicheReconnue)
        Me.tabPageControl11.Controls.Add(Me.lblNbFicheExistante)
        Me.tabPageControl11.Controls.Add(Me.lblNbFicheNouvelle)
        Me.tabPageControl11.Controls.Add(Me.chkFicheReconnue)
        Me.tabPageControl11.Controls.Add(Me.cmdAfficheHoteTs)
        Me.tabPageControl11.Controls.Add(Me.lblFicheNonReconnue)
        Me.tabPageControl11.Controls.Add(Me.chkFicheNouvelle)
        Me.tabPageControl11.Controls.Add(Me.lblFicheDoublon)
        resources.ApplyResources(Me.tabPageControl11, "tabPageControl11")
        Me.tabPageControl11.Controls.SetChildIndex(Me.Image11, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.Panel11, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.lblFicheDoublon, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.chkFicheNouvelle, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.lblFicheNonReconnue, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.cmdAfficheHoteTs, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.chkFicheReconnue, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.lblNbFicheNouvelle, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.lblNbFicheExistante, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.lblNbFicheReconnue, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.cmdAfficheHoteDoublon, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.lblNbFicheDoublon, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.grdPreview, 0)
        Me.tabPageControl11.Controls.SetChildIndex(Me.cmdActualiserPreview, 0)
        '
        'tabPageControl12
        '
        Me.tabPageControl12.Controls.Add(Me.UltraLabel8)
        Me.tabPageControl12.Controls.Add(Me.cmdCreationRaccourci)
        Me.ErrorProvider.SetIconAlignment(Me.tabPageControl12, CType(resources.GetObject("tabPageControl12.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tabPageControl12, "tabPageControl12")
        Me.tabPageControl12.Controls.SetChildIndex(Me.cmdCreationRaccourci, 0)
        Me.tabPageControl12.Controls.SetChildIndex(Me.Panel12, 0)
        Me.tabPageControl12.Controls.SetChildIndex(Me.Image12, 0)
        Me.tabPageControl12.Controls.SetChildIndex(Me.UltraLabel8, 0)
        '
        'cmdTermine
        '
        resources.ApplyResources(Me.cmdTermine, "cmdTermine")
        '
        'lblDescription1
        '
        resources.ApplyResources(Me.lblDescription1, "lblDescription1")
        '
        'lblTitre1
        '
        resources.ApplyResources(Me.lblTitre1, "lblTitre1")
        '
        'tabPageControl0
        '
        Me.tabPageControl0.Controls.Add(Me.grpOmtLvsConfigWebService)
        Me.tabPageControl0.Controls.Add(Me.pnlTypeFichier)
        Me.tabPageControl0.Controls.Add(Me.txtChemin)
        Me.tabPageControl0.Controls.Add(Me.optTypeImport)
        Me.tabPageControl0.Controls.Add(Me.PictureBox1)
        Me.tabPageControl0.Controls.Add(Me.UltraLabel9)
        resources.ApplyResources(Me.tabPageControl0, "tabPageControl0")
        Me.tabPageControl0.Controls.SetChildIndex(Me.Image0, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.Panel0, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.UltraLabel9, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.optTypeImport, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.txtChemin, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.pnlTypeFichier, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.grpOmtLvsConfigWebService, 0)
        '
        'Image2
        '
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), Object)
        resources.ApplyResources(Me.Image2, "Image2")
        '
        'Image3
        '
        resources.ApplyResources(Me.Image3, "Image3")
        '
        'Image4
        '
        Me.Image4.Image = Nothing
        resources.ApplyResources(Me.Image4, "Image4")
        '
        'Image5
        '
        Me.Image5.Image = CType(resources.GetObject("Image5.Image"), Object)
        resources.ApplyResources(Me.Image5, "Image5")
        '
        'Image6
        '
        Me.Image6.Image = CType(resources.GetObject("Image6.Image"), Object)
        resources.ApplyResources(Me.Image6, "Image6")
        '
        'Image7
        '
        Me.Image7.Image = CType(resources.GetObject("Image7.Image"), Object)
        resources.ApplyResources(Me.Image7, "Image7")
        Me.Image7.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'Image8
        '
        Me.Image8.Image = CType(resources.GetObject("Image8.Image"), Object)
        resources.ApplyResources(Me.Image8, "Image8")
        Me.Image8.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'Image9
        '
        Me.Image9.Image = CType(resources.GetObject("Image9.Image"), Object)
        resources.ApplyResources(Me.Image9, "Image9")
        '
        'Image10
        '
        Me.Image10.Image = CType(resources.GetObject("Image10.Image"), Object)
        resources.ApplyResources(Me.Image10, "Image10")
        '
        'Image11
        '
        Me.Image11.Image = CType(resources.GetObject("Image11.Image"), Object)
        resources.ApplyResources(Me.Image11, "Image11")
        '
        'Image12
        '
        Me.Image12.Image = CType(resources.GetObject("Image12.Image"), Object)
        resources.ApplyResources(Me.Image12, "Image12")
        '
        'Image1
        '
        resources.ApplyResources(Me.Image1, "Image1")
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        '
        'Panel5
        '
        resources.ApplyResources(Me.Panel5, "Panel5")
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        '
        'Panel7
        '
        resources.ApplyResources(Me.Panel7, "Panel7")
        '
        'Panel8
        '
        resources.ApplyResources(Me.Panel8, "Panel8")
        '
        'Panel9
        '
        resources.ApplyResources(Me.Panel9, "Panel9")
        '
        'Panel10
        '
        resources.ApplyResources(Me.Panel10, "Panel10")
        '
        'Panel11
        '
        resources.ApplyResources(Me.Panel11, "Panel11")
        '
        'Panel12
        '
        resources.ApplyResources(Me.Panel12, "Panel12")
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        '
        'grdApercuFinal
        '
        Me.grdApercuFinal.Cursor = System.Windows.Forms.Cursors.Default
        Appearance148.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdApercuFinal.DisplayLayout.Appearance = Appearance148
        Appearance149.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance149.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance149.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance149.ForeColor = System.Drawing.Color.White
        Appearance149.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdApercuFinal.DisplayLayout.CaptionAppearance = Appearance149
        Me.grdApercuFinal.DisplayLayout.InterBandSpacing = 10
        Me.grdApercuFinal.DisplayLayout.MaxColScrollRegions = 1
        Me.grdApercuFinal.DisplayLayout.MaxRowScrollRegions = 1
        Appearance150.BackColor = System.Drawing.Color.Transparent
        Me.grdApercuFinal.DisplayLayout.Override.CardAreaAppearance = Appearance150
        Appearance151.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance151.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance151.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance151.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance151, "Appearance148")
        Appearance151.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdApercuFinal.DisplayLayout.Override.HeaderAppearance = Appearance151
        Appearance152.BorderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.grdApercuFinal.DisplayLayout.Override.RowAppearance = Appearance152
        Appearance153.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance153.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance153.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdApercuFinal.DisplayLayout.Override.RowSelectorAppearance = Appearance153
        Me.grdApercuFinal.DisplayLayout.Override.RowSelectorWidth = 12
        Me.grdApercuFinal.DisplayLayout.Override.RowSpacingBefore = 2
        Appearance154.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Appearance154.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance154.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance154.ForeColor = System.Drawing.Color.Black
        Me.grdApercuFinal.DisplayLayout.Override.SelectedRowAppearance = Appearance154
        Me.grdApercuFinal.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.grdApercuFinal.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdApercuFinal, "grdApercuFinal")
        Me.grdApercuFinal.Name = "grdApercuFinal"
        resources.ApplyResources(UltraToolTipInfo30, "UltraToolTipInfo30")
        Me.toolTip.SetUltraToolTip(Me.grdApercuFinal, UltraToolTipInfo30)
        '
        'grdAssociation
        '
        Me.grdAssociation.Cursor = System.Windows.Forms.Cursors.Default
        Appearance138.BackColor = System.Drawing.Color.White
        Appearance138.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance138.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociation.DisplayLayout.Appearance = Appearance138
        Me.grdAssociation.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Appearance139.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance139.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance139.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance139.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociation.DisplayLayout.CaptionAppearance = Appearance139
        Me.grdAssociation.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociation.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociation.DisplayLayout.MaxRowScrollRegions = 1
        Appearance140.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociation.DisplayLayout.Override.CardAreaAppearance = Appearance140
        Appearance141.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance141.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance141.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance141.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance141, "Appearance141")
        Appearance141.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociation.DisplayLayout.Override.HeaderAppearance = Appearance141
        Appearance142.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociation.DisplayLayout.Override.RowAppearance = Appearance142
        Appearance143.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance143.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance143.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociation.DisplayLayout.Override.RowSelectorAppearance = Appearance143
        Me.grdAssociation.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance144.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance144.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance144.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance144.ForeColor = System.Drawing.Color.Black
        Me.grdAssociation.DisplayLayout.Override.SelectedRowAppearance = Appearance144
        Me.grdAssociation.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociation.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdAssociation, "grdAssociation")
        Me.grdAssociation.Name = "grdAssociation"
        resources.ApplyResources(UltraToolTipInfo29, "UltraToolTipInfo29")
        Me.toolTip.SetUltraToolTip(Me.grdAssociation, UltraToolTipInfo29)
        '
        'grdApercuFichier
        '
        Me.grdApercuFichier.Cursor = System.Windows.Forms.Cursors.Default
        Appearance130.BackColor = System.Drawing.Color.White
        Appearance130.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(199, Byte), Integer))
        Appearance130.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdApercuFichier.DisplayLayout.Appearance = Appearance130
        Appearance131.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(199, Byte), Integer))
        Appearance131.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(131, Byte), Integer))
        Appearance131.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance131.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdApercuFichier.DisplayLayout.CaptionAppearance = Appearance131
        Me.grdApercuFichier.DisplayLayout.InterBandSpacing = 10
        Me.grdApercuFichier.DisplayLayout.MaxColScrollRegions = 1
        Me.grdApercuFichier.DisplayLayout.MaxRowScrollRegions = 1
        Appearance132.BackColor = System.Drawing.Color.Transparent
        Me.grdApercuFichier.DisplayLayout.Override.CardAreaAppearance = Appearance132
        Appearance133.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(199, Byte), Integer))
        Appearance133.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(131, Byte), Integer))
        Appearance133.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance133.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance133, "Appearance134")
        Appearance133.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdApercuFichier.DisplayLayout.Override.HeaderAppearance = Appearance133
        Appearance134.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.grdApercuFichier.DisplayLayout.Override.RowAppearance = Appearance134
        Appearance135.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(199, Byte), Integer))
        Appearance135.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(131, Byte), Integer))
        Appearance135.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdApercuFichier.DisplayLayout.Override.RowSelectorAppearance = Appearance135
        Me.grdApercuFichier.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance136.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(131, Byte), Integer))
        Appearance136.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(199, Byte), Integer))
        Appearance136.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance136.ForeColor = System.Drawing.Color.Black
        Me.grdApercuFichier.DisplayLayout.Override.SelectedRowAppearance = Appearance136
        Me.grdApercuFichier.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.grdApercuFichier.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdApercuFichier, "grdApercuFichier")
        Me.grdApercuFichier.Name = "grdApercuFichier"
        resources.ApplyResources(UltraToolTipInfo28, "UltraToolTipInfo28")
        Me.toolTip.SetUltraToolTip(Me.grdApercuFichier, UltraToolTipInfo28)
        '
        'UltraLabel9
        '
        Appearance161.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UltraLabel9.Appearance = Appearance161
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel9, "UltraLabel9")
        Me.UltraLabel9.Name = "UltraLabel9"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lblInfoDiv2
        '
        Me.lblInfoDiv2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblInfoDiv2, "lblInfoDiv2")
        Me.lblInfoDiv2.Name = "lblInfoDiv2"
        '
        'grdAssociationDivision
        '
        Me.grdAssociationDivision.Cursor = System.Windows.Forms.Cursors.Default
        Appearance155.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationDivision.DisplayLayout.Appearance = Appearance155
        Me.grdAssociationDivision.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationDivision.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationDivision.DisplayLayout.MaxRowScrollRegions = 1
        Appearance156.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationDivision.DisplayLayout.Override.CardAreaAppearance = Appearance156
        Appearance157.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance157.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance157.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance157.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance157, "Appearance161")
        Appearance157.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationDivision.DisplayLayout.Override.HeaderAppearance = Appearance157
        Appearance158.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationDivision.DisplayLayout.Override.RowAppearance = Appearance158
        Appearance159.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance159.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance159.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationDivision.DisplayLayout.Override.RowSelectorAppearance = Appearance159
        Me.grdAssociationDivision.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance160.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance160.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance160.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance160.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationDivision.DisplayLayout.Override.SelectedRowAppearance = Appearance160
        Me.grdAssociationDivision.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationDivision.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdAssociationDivision, "grdAssociationDivision")
        Me.grdAssociationDivision.Name = "grdAssociationDivision"
        resources.ApplyResources(UltraToolTipInfo31, "UltraToolTipInfo31")
        Me.toolTip.SetUltraToolTip(Me.grdAssociationDivision, UltraToolTipInfo31)
        '
        'toolTip
        '
        Me.toolTip.AutoPopDelay = 10000
        Me.toolTip.ContainingControl = Me
        Me.toolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Standard
        '
        'cmdActualiserPreview
        '
        Appearance246.Image = CType(resources.GetObject("Appearance246.Image"), Object)
        Me.cmdActualiserPreview.Appearance = Appearance246
        Me.cmdActualiserPreview.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        resources.ApplyResources(Me.cmdActualiserPreview, "cmdActualiserPreview")
        Me.cmdActualiserPreview.Name = "cmdActualiserPreview"
        resources.ApplyResources(UltraToolTipInfo44, "UltraToolTipInfo44")
        Me.toolTip.SetUltraToolTip(Me.cmdActualiserPreview, UltraToolTipInfo44)
        '
        'grdPreview
        '
        Me.grdPreview.Cursor = System.Windows.Forms.Cursors.Default
        Appearance242.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdPreview.DisplayLayout.Appearance = Appearance242
        Appearance243.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance243.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance243.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance243.ForeColor = System.Drawing.Color.White
        Appearance243.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdPreview.DisplayLayout.CaptionAppearance = Appearance243
        Me.grdPreview.DisplayLayout.InterBandSpacing = 10
        Me.grdPreview.DisplayLayout.MaxColScrollRegions = 1
        Me.grdPreview.DisplayLayout.MaxRowScrollRegions = 1
        Appearance244.BackColor = System.Drawing.Color.Transparent
        Me.grdPreview.DisplayLayout.Override.CardAreaAppearance = Appearance244
        Appearance245.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance245.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance245.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance245.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance245, "Appearance242")
        Appearance245.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdPreview.DisplayLayout.Override.HeaderAppearance = Appearance245
        Appearance247.BorderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.grdPreview.DisplayLayout.Override.RowAppearance = Appearance247
        Appearance248.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance248.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance248.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdPreview.DisplayLayout.Override.RowSelectorAppearance = Appearance248
        Me.grdPreview.DisplayLayout.Override.RowSelectorWidth = 12
        Me.grdPreview.DisplayLayout.Override.RowSpacingBefore = 2
        Appearance249.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Appearance249.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance249.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance249.ForeColor = System.Drawing.Color.Black
        Me.grdPreview.DisplayLayout.Override.SelectedRowAppearance = Appearance249
        Me.grdPreview.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.grdPreview.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.grdPreview.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.grdPreview, "grdPreview")
        Me.grdPreview.Name = "grdPreview"
        resources.ApplyResources(UltraToolTipInfo43, "UltraToolTipInfo43")
        Me.toolTip.SetUltraToolTip(Me.grdPreview, UltraToolTipInfo43)
        Me.grdPreview.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdDivisionSortante
        '
        Me.grdDivisionSortante.Cursor = System.Windows.Forms.Cursors.Default
        Appearance225.BackColor = System.Drawing.SystemColors.Control
        Appearance225.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdDivisionSortante.DisplayLayout.Appearance = Appearance225
        Me.grdDivisionSortante.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdDivisionSortante.DisplayLayout.InterBandSpacing = 10
        Me.grdDivisionSortante.DisplayLayout.MaxColScrollRegions = 1
        Me.grdDivisionSortante.DisplayLayout.MaxRowScrollRegions = 1
        Appearance226.BackColor = System.Drawing.Color.Transparent
        Me.grdDivisionSortante.DisplayLayout.Override.CardAreaAppearance = Appearance226
        Appearance227.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance227.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance227.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance227.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance227, "Appearance225")
        Appearance227.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdDivisionSortante.DisplayLayout.Override.HeaderAppearance = Appearance227
        Appearance228.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdDivisionSortante.DisplayLayout.Override.RowAppearance = Appearance228
        Appearance229.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance229.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance229.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdDivisionSortante.DisplayLayout.Override.RowSelectorAppearance = Appearance229
        Me.grdDivisionSortante.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance230.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance230.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance230.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance230.ForeColor = System.Drawing.Color.Black
        Me.grdDivisionSortante.DisplayLayout.Override.SelectedRowAppearance = Appearance230
        Me.grdDivisionSortante.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdDivisionSortante.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.grdDivisionSortante.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.grdDivisionSortante, "grdDivisionSortante")
        Me.grdDivisionSortante.MaximumSize = New System.Drawing.Size(425, 131)
        Me.grdDivisionSortante.Name = "grdDivisionSortante"
        resources.ApplyResources(UltraToolTipInfo42, "UltraToolTipInfo42")
        Me.toolTip.SetUltraToolTip(Me.grdDivisionSortante, UltraToolTipInfo42)
        '
        'cmdSuppressionData
        '
        resources.ApplyResources(Me.cmdSuppressionData, "cmdSuppressionData")
        Me.cmdSuppressionData.Name = "cmdSuppressionData"
        resources.ApplyResources(UltraToolTipInfo41, "UltraToolTipInfo41")
        Me.toolTip.SetUltraToolTip(Me.cmdSuppressionData, UltraToolTipInfo41)
        '
        'optRecupMaj
        '
        Appearance304.FontData.Name = resources.GetString("resource.Name3")
        Me.optRecupMaj.Appearance = Appearance304
        Me.optRecupMaj.BackColor = System.Drawing.Color.Transparent
        Me.optRecupMaj.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem48.DataValue = "Update"
        resources.ApplyResources(ValueListItem48, "ValueListItem48")
        ValueListItem49.DataValue = "UpdateInsert"
        resources.ApplyResources(ValueListItem49, "ValueListItem49")
        ValueListItem50.DataValue = "Insert"
        resources.ApplyResources(ValueListItem50, "ValueListItem50")
        Me.optRecupMaj.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem48, ValueListItem49, ValueListItem50})
        Me.optRecupMaj.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optRecupMaj, "optRecupMaj")
        Me.optRecupMaj.Name = "optRecupMaj"
        resources.ApplyResources(UltraToolTipInfo40, "UltraToolTipInfo40")
        Me.toolTip.SetUltraToolTip(Me.optRecupMaj, UltraToolTipInfo40)
        '
        'grdDefautValue
        '
        Me.grdDefautValue.Cursor = System.Windows.Forms.Cursors.Default
        Appearance209.BackColor = System.Drawing.SystemColors.Control
        Me.grdDefautValue.DisplayLayout.Appearance = Appearance209
        Me.grdDefautValue.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdDefautValue.DisplayLayout.InterBandSpacing = 10
        Me.grdDefautValue.DisplayLayout.MaxColScrollRegions = 1
        Me.grdDefautValue.DisplayLayout.MaxRowScrollRegions = 1
        Appearance210.BackColor = System.Drawing.Color.Transparent
        Me.grdDefautValue.DisplayLayout.Override.CardAreaAppearance = Appearance210
        Appearance211.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance211.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance211.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance211.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance211, "Appearance216")
        Appearance211.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdDefautValue.DisplayLayout.Override.HeaderAppearance = Appearance211
        Appearance212.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdDefautValue.DisplayLayout.Override.RowAppearance = Appearance212
        Appearance213.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance213.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance213.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdDefautValue.DisplayLayout.Override.RowSelectorAppearance = Appearance213
        Me.grdDefautValue.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance214.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance214.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance214.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance214.ForeColor = System.Drawing.Color.Black
        Me.grdDefautValue.DisplayLayout.Override.SelectedRowAppearance = Appearance214
        Me.grdDefautValue.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdDefautValue.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.grdDefautValue.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.grdDefautValue, "grdDefautValue")
        Me.grdDefautValue.MaximumSize = New System.Drawing.Size(316, 191)
        Me.grdDefautValue.Name = "grdDefautValue"
        resources.ApplyResources(UltraToolTipInfo39, "UltraToolTipInfo39")
        Me.toolTip.SetUltraToolTip(Me.grdDefautValue, UltraToolTipInfo39)
        '
        'grdRegimeModeTarif
        '
        Me.grdRegimeModeTarif.Cursor = System.Windows.Forms.Cursors.Default
        Appearance198.BackColor = System.Drawing.SystemColors.Control
        Appearance198.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdRegimeModeTarif.DisplayLayout.Appearance = Appearance198
        Me.grdRegimeModeTarif.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdRegimeModeTarif.DisplayLayout.InterBandSpacing = 10
        Me.grdRegimeModeTarif.DisplayLayout.MaxColScrollRegions = 1
        Me.grdRegimeModeTarif.DisplayLayout.MaxRowScrollRegions = 1
        Appearance199.BackColor = System.Drawing.Color.Transparent
        Me.grdRegimeModeTarif.DisplayLayout.Override.CardAreaAppearance = Appearance199
        Appearance200.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance200.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance200.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance200.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance200, "Appearance210")
        Appearance200.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdRegimeModeTarif.DisplayLayout.Override.HeaderAppearance = Appearance200
        Appearance201.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdRegimeModeTarif.DisplayLayout.Override.RowAppearance = Appearance201
        Appearance202.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance202.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance202.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdRegimeModeTarif.DisplayLayout.Override.RowSelectorAppearance = Appearance202
        Me.grdRegimeModeTarif.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance203.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance203.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance203.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance203.ForeColor = System.Drawing.Color.Black
        Me.grdRegimeModeTarif.DisplayLayout.Override.SelectedRowAppearance = Appearance203
        Me.grdRegimeModeTarif.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdRegimeModeTarif.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.grdRegimeModeTarif.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.grdRegimeModeTarif, "grdRegimeModeTarif")
        Me.grdRegimeModeTarif.MaximumSize = New System.Drawing.Size(303, 191)
        Me.grdRegimeModeTarif.Name = "grdRegimeModeTarif"
        resources.ApplyResources(UltraToolTipInfo38, "UltraToolTipInfo38")
        Me.toolTip.SetUltraToolTip(Me.grdRegimeModeTarif, UltraToolTipInfo38)
        '
        'grdAssociationElecom
        '
        Me.grdAssociationElecom.Cursor = System.Windows.Forms.Cursors.Default
        Appearance167.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationElecom.DisplayLayout.Appearance = Appearance167
        Me.grdAssociationElecom.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationElecom.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationElecom.DisplayLayout.MaxRowScrollRegions = 1
        Appearance168.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationElecom.DisplayLayout.Override.CardAreaAppearance = Appearance168
        Appearance169.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance169.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance169.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance169.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance169, "Appearance167")
        Appearance169.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationElecom.DisplayLayout.Override.HeaderAppearance = Appearance169
        Appearance170.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationElecom.DisplayLayout.Override.RowAppearance = Appearance170
        Appearance171.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance171.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance171.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationElecom.DisplayLayout.Override.RowSelectorAppearance = Appearance171
        Me.grdAssociationElecom.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance172.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance172.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance172.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance172.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationElecom.DisplayLayout.Override.SelectedRowAppearance = Appearance172
        Me.grdAssociationElecom.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationElecom.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdAssociationElecom, "grdAssociationElecom")
        Me.grdAssociationElecom.Name = "grdAssociationElecom"
        resources.ApplyResources(UltraToolTipInfo32, "UltraToolTipInfo32")
        Me.toolTip.SetUltraToolTip(Me.grdAssociationElecom, UltraToolTipInfo32)
        '
        'grdAssociationSexe
        '
        Me.grdAssociationSexe.Cursor = System.Windows.Forms.Cursors.Default
        Appearance173.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationSexe.DisplayLayout.Appearance = Appearance173
        Me.grdAssociationSexe.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationSexe.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationSexe.DisplayLayout.MaxRowScrollRegions = 1
        Appearance174.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationSexe.DisplayLayout.Override.CardAreaAppearance = Appearance174
        Appearance175.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance175.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance175.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance175.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance175, "Appearance173")
        Appearance175.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationSexe.DisplayLayout.Override.HeaderAppearance = Appearance175
        Appearance176.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationSexe.DisplayLayout.Override.RowAppearance = Appearance176
        Appearance177.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance177.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance177.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationSexe.DisplayLayout.Override.RowSelectorAppearance = Appearance177
        Me.grdAssociationSexe.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance178.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance178.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance178.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance178.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationSexe.DisplayLayout.Override.SelectedRowAppearance = Appearance178
        Me.grdAssociationSexe.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationSexe.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdAssociationSexe, "grdAssociationSexe")
        Me.grdAssociationSexe.Name = "grdAssociationSexe"
        resources.ApplyResources(UltraToolTipInfo33, "UltraToolTipInfo33")
        Me.toolTip.SetUltraToolTip(Me.grdAssociationSexe, UltraToolTipInfo33)
        '
        'grdAssociationRegime
        '
        Me.grdAssociationRegime.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance179.BackColor = System.Drawing.SystemColors.Control
        Appearance179.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationRegime.DisplayLayout.Appearance = Appearance179
        Me.grdAssociationRegime.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationRegime.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationRegime.DisplayLayout.MaxRowScrollRegions = 1
        Appearance180.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationRegime.DisplayLayout.Override.CardAreaAppearance = Appearance180
        Appearance181.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance181.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance181.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance181.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance181, "Appearance179")
        Appearance181.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationRegime.DisplayLayout.Override.HeaderAppearance = Appearance181
        Appearance182.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationRegime.DisplayLayout.Override.RowAppearance = Appearance182
        Appearance183.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance183.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance183.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationRegime.DisplayLayout.Override.RowSelectorAppearance = Appearance183
        Me.grdAssociationRegime.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance184.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance184.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance184.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance184.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationRegime.DisplayLayout.Override.SelectedRowAppearance = Appearance184
        Me.grdAssociationRegime.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationRegime.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.grdAssociationRegime.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.grdAssociationRegime, "grdAssociationRegime")
        Me.grdAssociationRegime.Name = "grdAssociationRegime"
        resources.ApplyResources(UltraToolTipInfo34, "UltraToolTipInfo34")
        Me.toolTip.SetUltraToolTip(Me.grdAssociationRegime, UltraToolTipInfo34)
        '
        'grdAssociationRedoublant
        '
        Me.grdAssociationRedoublant.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance185.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationRedoublant.DisplayLayout.Appearance = Appearance185
        Me.grdAssociationRedoublant.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationRedoublant.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationRedoublant.DisplayLayout.MaxRowScrollRegions = 1
        Appearance186.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationRedoublant.DisplayLayout.Override.CardAreaAppearance = Appearance186
        Appearance187.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance187.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance187.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance187.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance187, "Appearance185")
        Appearance187.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationRedoublant.DisplayLayout.Override.HeaderAppearance = Appearance187
        Appearance188.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationRedoublant.DisplayLayout.Override.RowAppearance = Appearance188
        Appearance189.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance189.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance189.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationRedoublant.DisplayLayout.Override.RowSelectorAppearance = Appearance189
        Me.grdAssociationRedoublant.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance190.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance190.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance190.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance190.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationRedoublant.DisplayLayout.Override.SelectedRowAppearance = Appearance190
        Me.grdAssociationRedoublant.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationRedoublant.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdAssociationRedoublant, "grdAssociationRedoublant")
        Me.grdAssociationRedoublant.Name = "grdAssociationRedoublant"
        resources.ApplyResources(UltraToolTipInfo35, "UltraToolTipInfo35")
        Me.toolTip.SetUltraToolTip(Me.grdAssociationRedoublant, UltraToolTipInfo35)
        '
        'grdAssociationBoursePart
        '
        Me.grdAssociationBoursePart.Cursor = System.Windows.Forms.Cursors.Default
        Appearance204.BackColor = System.Drawing.SystemColors.Control
        Me.grdAssociationBoursePart.DisplayLayout.Appearance = Appearance204
        Me.grdAssociationBoursePart.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdAssociationBoursePart.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationBoursePart.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationBoursePart.DisplayLayout.MaxRowScrollRegions = 1
        Appearance205.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationBoursePart.DisplayLayout.Override.CardAreaAppearance = Appearance205
        Appearance206.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance206.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance206.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance206.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance206, "Appearance204")
        Appearance206.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationBoursePart.DisplayLayout.Override.HeaderAppearance = Appearance206
        Appearance207.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationBoursePart.DisplayLayout.Override.RowAppearance = Appearance207
        Appearance208.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance208.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance208.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationBoursePart.DisplayLayout.Override.RowSelectorAppearance = Appearance208
        Me.grdAssociationBoursePart.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance191.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance191.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance191.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance191.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationBoursePart.DisplayLayout.Override.SelectedRowAppearance = Appearance191
        Me.grdAssociationBoursePart.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationBoursePart.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.grdAssociationBoursePart.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.grdAssociationBoursePart, "grdAssociationBoursePart")
        Me.grdAssociationBoursePart.MaximumSize = New System.Drawing.Size(435, 121)
        Me.grdAssociationBoursePart.Name = "grdAssociationBoursePart"
        resources.ApplyResources(UltraToolTipInfo37, "UltraToolTipInfo37")
        Me.toolTip.SetUltraToolTip(Me.grdAssociationBoursePart, UltraToolTipInfo37)
        '
        'grdAssociationBourseTaux
        '
        Me.grdAssociationBourseTaux.Cursor = System.Windows.Forms.Cursors.Default
        Appearance215.BackColor = System.Drawing.SystemColors.Control
        Appearance215.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationBourseTaux.DisplayLayout.Appearance = Appearance215
        Me.grdAssociationBourseTaux.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdAssociationBourseTaux.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationBourseTaux.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationBourseTaux.DisplayLayout.MaxRowScrollRegions = 1
        Appearance216.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationBourseTaux.DisplayLayout.Override.CardAreaAppearance = Appearance216
        Appearance217.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance217.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance217.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance217.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance217, "Appearance198")
        Appearance217.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationBourseTaux.DisplayLayout.Override.HeaderAppearance = Appearance217
        Appearance218.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationBourseTaux.DisplayLayout.Override.RowAppearance = Appearance218
        Appearance219.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance219.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance219.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationBourseTaux.DisplayLayout.Override.RowSelectorAppearance = Appearance219
        Me.grdAssociationBourseTaux.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance220.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance220.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance220.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance220.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationBourseTaux.DisplayLayout.Override.SelectedRowAppearance = Appearance220
        Me.grdAssociationBourseTaux.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationBourseTaux.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.grdAssociationBourseTaux.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.grdAssociationBourseTaux, "grdAssociationBourseTaux")
        Me.grdAssociationBourseTaux.MaximumSize = New System.Drawing.Size(557, 145)
        Me.grdAssociationBourseTaux.Name = "grdAssociationBourseTaux"
        resources.ApplyResources(UltraToolTipInfo36, "UltraToolTipInfo36")
        Me.toolTip.SetUltraToolTip(Me.grdAssociationBourseTaux, UltraToolTipInfo36)
        '
        'cboImportBoursePeriode
        '
        Me.cboImportBoursePeriode.ActiveRow = Nothing
        Me.cboImportBoursePeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboImportBoursePeriode.ForeColor = System.Drawing.Color.Navy
        resources.ApplyResources(Me.cboImportBoursePeriode, "cboImportBoursePeriode")
        Me.cboImportBoursePeriode.Name = "cboImportBoursePeriode"
        Me.cboImportBoursePeriode.SelectedRow = Nothing
        resources.ApplyResources(UltraToolTipInfo45, "UltraToolTipInfo45")
        Me.toolTip.SetUltraToolTip(Me.cboImportBoursePeriode, UltraToolTipInfo45)
        Me.cboImportBoursePeriode.Value = Nothing
        '
        'chkIdentificationHote
        '
        resources.ApplyResources(Me.chkIdentificationHote, "chkIdentificationHote")
        Me.chkIdentificationHote.BackColor = System.Drawing.Color.Transparent
        Me.chkIdentificationHote.Name = "chkIdentificationHote"
        resources.ApplyResources(UltraToolTipInfo46, "UltraToolTipInfo46")
        Me.toolTip.SetUltraToolTip(Me.chkIdentificationHote, UltraToolTipInfo46)
        Me.chkIdentificationHote.UseVisualStyleBackColor = False
        '
        'cboChampIdentificationHote
        '
        Me.cboChampIdentificationHote.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboChampIdentificationHote, "cboChampIdentificationHote")
        Me.cboChampIdentificationHote.Name = "cboChampIdentificationHote"
        resources.ApplyResources(UltraToolTipInfo47, "UltraToolTipInfo47")
        Me.toolTip.SetUltraToolTip(Me.cboChampIdentificationHote, UltraToolTipInfo47)
        '
        'cboImportAideELRETRAPeriode
        '
        Me.cboImportAideELRETRAPeriode.ActiveRow = Nothing
        Me.cboImportAideELRETRAPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboImportAideELRETRAPeriode.ForeColor = System.Drawing.Color.Navy
        resources.ApplyResources(Me.cboImportAideELRETRAPeriode, "cboImportAideELRETRAPeriode")
        Me.cboImportAideELRETRAPeriode.Name = "cboImportAideELRETRAPeriode"
        Me.cboImportAideELRETRAPeriode.SelectedRow = Nothing
        resources.ApplyResources(UltraToolTipInfo48, "UltraToolTipInfo48")
        Me.toolTip.SetUltraToolTip(Me.cboImportAideELRETRAPeriode, UltraToolTipInfo48)
        Me.cboImportAideELRETRAPeriode.Value = Nothing
        '
        'UltraLabel30
        '
        resources.ApplyResources(Me.UltraLabel30, "UltraLabel30")
        Me.UltraLabel30.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel30.Name = "UltraLabel30"
        resources.ApplyResources(UltraToolTipInfo49, "UltraToolTipInfo49")
        Me.toolTip.SetUltraToolTip(Me.UltraLabel30, UltraToolTipInfo49)
        '
        'UltraLabel29
        '
        resources.ApplyResources(Me.UltraLabel29, "UltraLabel29")
        Me.UltraLabel29.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel29.Name = "UltraLabel29"
        resources.ApplyResources(UltraToolTipInfo50, "UltraToolTipInfo50")
        Me.toolTip.SetUltraToolTip(Me.UltraLabel29, UltraToolTipInfo50)
        '
        'UltraLabel28
        '
        resources.ApplyResources(Me.UltraLabel28, "UltraLabel28")
        Me.UltraLabel28.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel28.Name = "UltraLabel28"
        resources.ApplyResources(UltraToolTipInfo51, "UltraToolTipInfo51")
        Me.toolTip.SetUltraToolTip(Me.UltraLabel28, UltraToolTipInfo51)
        '
        'txtOppositionHeureDebut
        '
        Appearance237.BackColor = System.Drawing.SystemColors.Window
        Appearance237.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance237.FontData.BoldAsString = resources.GetString("resource.BoldAsString5")
        Appearance237.FontData.Name = resources.GetString("resource.Name8")
        Appearance237.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance237.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtOppositionHeureDebut.Appearance = Appearance237
        Me.txtOppositionHeureDebut.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        resources.ApplyResources(Me.txtOppositionHeureDebut, "txtOppositionHeureDebut")
        Me.txtOppositionHeureDebut.Name = "txtOppositionHeureDebut"
        resources.ApplyResources(UltraToolTipInfo52, "UltraToolTipInfo52")
        Me.toolTip.SetUltraToolTip(Me.txtOppositionHeureDebut, UltraToolTipInfo52)
        '
        'txtOppositionHeureFin
        '
        Appearance239.BackColor = System.Drawing.SystemColors.Window
        Appearance239.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance239.FontData.BoldAsString = resources.GetString("resource.BoldAsString6")
        Appearance239.FontData.Name = resources.GetString("resource.Name9")
        Appearance239.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance239.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtOppositionHeureFin.Appearance = Appearance239
        Me.txtOppositionHeureFin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        resources.ApplyResources(Me.txtOppositionHeureFin, "txtOppositionHeureFin")
        Me.txtOppositionHeureFin.Name = "txtOppositionHeureFin"
        resources.ApplyResources(UltraToolTipInfo53, "UltraToolTipInfo53")
        Me.toolTip.SetUltraToolTip(Me.txtOppositionHeureFin, UltraToolTipInfo53)
        '
        'cboImportRevenuELRETRAPeriode
        '
        Me.cboImportRevenuELRETRAPeriode.ActiveRow = Nothing
        Me.cboImportRevenuELRETRAPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboImportRevenuELRETRAPeriode.ForeColor = System.Drawing.Color.Navy
        resources.ApplyResources(Me.cboImportRevenuELRETRAPeriode, "cboImportRevenuELRETRAPeriode")
        Me.cboImportRevenuELRETRAPeriode.Name = "cboImportRevenuELRETRAPeriode"
        Me.cboImportRevenuELRETRAPeriode.SelectedRow = Nothing
        resources.ApplyResources(UltraToolTipInfo54, "UltraToolTipInfo54")
        Me.toolTip.SetUltraToolTip(Me.cboImportRevenuELRETRAPeriode, UltraToolTipInfo54)
        Me.cboImportRevenuELRETRAPeriode.Value = Nothing
        '
        'pnlTypeFichier
        '
        Me.pnlTypeFichier.BackColor = System.Drawing.Color.Transparent
        Me.pnlTypeFichier.Controls.Add(Me.cboTypeFichier)
        Me.pnlTypeFichier.Controls.Add(Me.UltraLabel2)
        resources.ApplyResources(Me.pnlTypeFichier, "pnlTypeFichier")
        Me.pnlTypeFichier.Name = "pnlTypeFichier"
        '
        'cboTypeFichier
        '
        Me.cboTypeFichier.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem62.DataValue = "WIN"
        resources.ApplyResources(ValueListItem62, "ValueListItem62")
        ValueListItem63.DataValue = "DOS"
        resources.ApplyResources(ValueListItem63, "ValueListItem63")
        Me.cboTypeFichier.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem62, ValueListItem63})
        resources.ApplyResources(Me.cboTypeFichier, "cboTypeFichier")
        Me.cboTypeFichier.Name = "cboTypeFichier"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'txtChemin
        '
        Appearance278.BackColor = System.Drawing.SystemColors.Window
        Appearance278.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance278.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance278.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtChemin.Appearance = Appearance278
        Me.txtChemin.BackColor = System.Drawing.SystemColors.Window
        Appearance327.FontData.BoldAsString = resources.GetString("resource.BoldAsString4")
        Appearance327.FontData.Name = resources.GetString("resource.Name7")
        EditorButton2.Appearance = Appearance327
        resources.ApplyResources(EditorButton2, "EditorButton2")
        Me.txtChemin.ButtonsRight.Add(EditorButton2)
        resources.ApplyResources(Me.txtChemin, "txtChemin")
        Me.txtChemin.Name = "txtChemin"
        Me.txtChemin.ReadOnly = True
        '
        'optTypeImport
        '
        Appearance279.FontData.Name = resources.GetString("resource.Name6")
        Me.optTypeImport.Appearance = Appearance279
        Me.optTypeImport.BackColor = System.Drawing.Color.Transparent
        Me.optTypeImport.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem51.DataValue = "GEP"
        resources.ApplyResources(ValueListItem51, "ValueListItem51")
        ValueListItem52.DataValue = "SCONET"
        resources.ApplyResources(ValueListItem52, "ValueListItem52")
        ValueListItem53.DataValue = "APLON"
        resources.ApplyResources(ValueListItem53, "ValueListItem53")
        ValueListItem54.DataValue = "ARD"
        resources.ApplyResources(ValueListItem54, "ValueListItem54")
        ValueListItem55.DataValue = "CHARLEMAGNE"
        resources.ApplyResources(ValueListItem55, "ValueListItem55")
        ValueListItem56.DataValue = "IDENTIFIANTS_PRONOTE"
        resources.ApplyResources(ValueListItem56, "ValueListItem56")
        ValueListItem57.DataValue = "IDENTIFIANTS_OMT_LVS"
        resources.ApplyResources(ValueListItem57, "ValueListItem57")
        ValueListItem58.DataValue = "IDENTIFIANTS_CHARLEMAGNE"
        resources.ApplyResources(ValueListItem58, "ValueListItem58")
        ValueListItem59.DataValue = "ABSENCES_CHARLEMAGNE"
        resources.ApplyResources(ValueListItem59, "ValueListItem59")
        ValueListItem60.DataValue = "AUTRE"
        resources.ApplyResources(ValueListItem60, "ValueListItem60")
        ValueListItem61.DataValue = "OMT"
        resources.ApplyResources(ValueListItem61, "ValueListItem61")
        Me.optTypeImport.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem51, ValueListItem52, ValueListItem53, ValueListItem54, ValueListItem55, ValueListItem56, ValueListItem57, ValueListItem58, ValueListItem59, ValueListItem60, ValueListItem61})
        Me.optTypeImport.ItemSpacingHorizontal = 260
        Me.optTypeImport.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optTypeImport, "optTypeImport")
        Me.optTypeImport.Name = "optTypeImport"
        '
        'cboSeparateurText
        '
        Appearance162.BackColor = System.Drawing.SystemColors.Window
        Appearance162.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance162.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance162.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboSeparateurText.Appearance = Appearance162
        Me.cboSeparateurText.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboSeparateurText, "cboSeparateurText")
        ValueListItem35.DataValue = CType(resources.GetObject("ValueListItem35.DataValue"), Object)
        resources.ApplyResources(ValueListItem35, "ValueListItem35")
        ValueListItem36.DataValue = """"
        ValueListItem37.DataValue = "'"
        Me.cboSeparateurText.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem35, ValueListItem36, ValueListItem37})
        Me.cboSeparateurText.Name = "cboSeparateurText"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.scrVertical)
        Me.GroupBox2.Controls.Add(Me.pctApercu)
        Me.GroupBox2.Controls.Add(Me.scrHorizontal)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'scrVertical
        '
        resources.ApplyResources(Me.scrVertical, "scrVertical")
        Me.scrVertical.Name = "scrVertical"
        Me.scrVertical.NonAutoSize = New System.Drawing.Size(16, 128)
        Me.scrVertical.ScrollBarInfo.Enabled = True
        Me.scrVertical.ScrollBarInfo.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.scrVertical.ScrollBarInfo.SetFocusOnClick = True
        '
        'pctApercu
        '
        Me.pctApercu.BackColor = System.Drawing.SystemColors.Window
        Me.pctApercu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.pctApercu, "pctApercu")
        Me.pctApercu.Name = "pctApercu"
        Me.pctApercu.TabStop = False
        '
        'scrHorizontal
        '
        resources.ApplyResources(Me.scrHorizontal, "scrHorizontal")
        Me.scrHorizontal.Name = "scrHorizontal"
        Me.scrHorizontal.NonAutoSize = New System.Drawing.Size(16, 128)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtAutreSeparateur)
        Me.GroupBox1.Controls.Add(Me.optSeparateur)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtAutreSeparateur
        '
        Appearance254.BackColor = System.Drawing.SystemColors.Window
        Appearance254.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance254.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance254.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance254, "Appearance254")
        Me.txtAutreSeparateur.Appearance = Appearance254
        Me.txtAutreSeparateur.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtAutreSeparateur, "txtAutreSeparateur")
        Me.txtAutreSeparateur.MaxLength = 1
        Me.txtAutreSeparateur.Name = "txtAutreSeparateur"
        '
        'optSeparateur
        '
        Me.optSeparateur.BackColor = System.Drawing.Color.Transparent
        Me.optSeparateur.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSeparateur.CheckedIndex = 2
        ValueListItem64.DataValue = "tab"
        resources.ApplyResources(ValueListItem64, "ValueListItem64")
        ValueListItem64.Tag = vbTab
        ValueListItem65.DataValue = "espace"
        resources.ApplyResources(ValueListItem65, "ValueListItem65")
        ValueListItem65.Tag = " "
        ValueListItem66.DataValue = "pointVirgule"
        resources.ApplyResources(ValueListItem66, "ValueListItem66")
        ValueListItem66.Tag = ";"
        ValueListItem67.DataValue = "autre"
        resources.ApplyResources(ValueListItem67, "ValueListItem67")
        ValueListItem68.DataValue = "virgule"
        resources.ApplyResources(ValueListItem68, "ValueListItem68")
        ValueListItem68.Tag = ","
        Me.optSeparateur.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem64, ValueListItem65, ValueListItem66, ValueListItem67, ValueListItem68})
        Me.optSeparateur.ItemSpacingHorizontal = 20
        Me.optSeparateur.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optSeparateur, "optSeparateur")
        Me.optSeparateur.Name = "optSeparateur"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'optTypeHote
        '
        Appearance164.FontData.Name = resources.GetString("resource.Name")
        Me.optTypeHote.Appearance = Appearance164
        Me.optTypeHote.BackColor = System.Drawing.Color.Transparent
        Me.optTypeHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem38.DataValue = "0"
        resources.ApplyResources(ValueListItem38, "ValueListItem38")
        ValueListItem39.DataValue = "1"
        resources.ApplyResources(ValueListItem39, "ValueListItem39")
        ValueListItem40.DataValue = "2"
        resources.ApplyResources(ValueListItem40, "ValueListItem40")
        Me.optTypeHote.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem38, ValueListItem39, ValueListItem40})
        Me.optTypeHote.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optTypeHote, "optTypeHote")
        Me.optTypeHote.Name = "optTypeHote"
        '
        'lblEtab
        '
        resources.ApplyResources(Me.lblEtab, "lblEtab")
        Me.lblEtab.BackColor = System.Drawing.Color.Transparent
        Me.lblEtab.Name = "lblEtab"
        '
        'UltraLabel14
        '
        Me.UltraLabel14.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel14, "UltraLabel14")
        Me.UltraLabel14.Name = "UltraLabel14"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        resources.ApplyResources(Me.cboEtab, "cboEtab")
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblInfoDiv
        '
        Me.lblInfoDiv.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblInfoDiv, "lblInfoDiv")
        Me.lblInfoDiv.Name = "lblInfoDiv"
        '
        'UltraLabel8
        '
        Appearance250.ForeColor = System.Drawing.Color.Black
        Me.UltraLabel8.Appearance = Appearance250
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel8, "UltraLabel8")
        Me.UltraLabel8.Name = "UltraLabel8"
        '
        'lblNbFicheDoublon
        '
        resources.ApplyResources(Me.lblNbFicheDoublon, "lblNbFicheDoublon")
        Appearance314.FontData.BoldAsString = resources.GetString("resource.BoldAsString3")
        resources.ApplyResources(Appearance314, "Appearance238")
        Me.lblNbFicheDoublon.Appearance = Appearance314
        Me.lblNbFicheDoublon.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ErrorProvider.SetIconAlignment(Me.lblNbFicheDoublon, CType(resources.GetObject("lblNbFicheDoublon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.lblNbFicheDoublon.Name = "lblNbFicheDoublon"
        '
        'cmdAfficheHoteDoublon
        '
        Appearance315.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance315.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.cmdAfficheHoteDoublon.Appearance = Appearance315
        Me.cmdAfficheHoteDoublon.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        resources.ApplyResources(Me.cmdAfficheHoteDoublon, "cmdAfficheHoteDoublon")
        Me.cmdAfficheHoteDoublon.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdAfficheHoteDoublon.Name = "cmdAfficheHoteDoublon"
        '
        'lblNbFicheReconnue
        '
        resources.ApplyResources(Me.lblNbFicheReconnue, "lblNbFicheReconnue")
        Appearance316.FontData.BoldAsString = resources.GetString("resource.BoldAsString2")
        resources.ApplyResources(Appearance316, "Appearance236")
        Me.lblNbFicheReconnue.Appearance = Appearance316
        Me.lblNbFicheReconnue.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ErrorProvider.SetIconAlignment(Me.lblNbFicheReconnue, CType(resources.GetObject("lblNbFicheReconnue.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.lblNbFicheReconnue.Name = "lblNbFicheReconnue"
        '
        'lblNbFicheExistante
        '
        Appearance317.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
        resources.ApplyResources(Appearance317, "Appearance235")
        Me.lblNbFicheExistante.Appearance = Appearance317
        Me.lblNbFicheExistante.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.lblNbFicheExistante, "lblNbFicheExistante")
        Me.lblNbFicheExistante.Name = "lblNbFicheExistante"
        '
        'lblNbFicheNouvelle
        '
        Appearance318.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        resources.ApplyResources(Appearance318, "Appearance234")
        Me.lblNbFicheNouvelle.Appearance = Appearance318
        Me.lblNbFicheNouvelle.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.lblNbFicheNouvelle, "lblNbFicheNouvelle")
        Me.lblNbFicheNouvelle.Name = "lblNbFicheNouvelle"
        '
        'chkFicheReconnue
        '
        resources.ApplyResources(Me.chkFicheReconnue, "chkFicheReconnue")
        Appearance319.FontData.Name = resources.GetString("resource.Name5")
        resources.ApplyResources(Appearance319, "Appearance233")
        Me.chkFicheReconnue.Appearance = Appearance319
        Me.chkFicheReconnue.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkFicheReconnue.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkFicheReconnue.Checked = True
        Me.chkFicheReconnue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ErrorProvider.SetIconAlignment(Me.chkFicheReconnue, CType(resources.GetObject("chkFicheReconnue.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.chkFicheReconnue.Name = "chkFicheReconnue"
        '
        'cmdAfficheHoteTs
        '
        Appearance320.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance320.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.cmdAfficheHoteTs.Appearance = Appearance320
        resources.ApplyResources(Me.cmdAfficheHoteTs, "cmdAfficheHoteTs")
        Me.cmdAfficheHoteTs.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdAfficheHoteTs.Name = "cmdAfficheHoteTs"
        '
        'lblFicheNonReconnue
        '
        resources.ApplyResources(Appearance321, "Appearance231")
        Me.lblFicheNonReconnue.Appearance = Appearance321
        Me.lblFicheNonReconnue.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.lblFicheNonReconnue, "lblFicheNonReconnue")
        Me.lblFicheNonReconnue.Name = "lblFicheNonReconnue"
        '
        'chkFicheNouvelle
        '
        Appearance322.FontData.Name = resources.GetString("resource.Name4")
        resources.ApplyResources(Appearance322, "Appearance230")
        Me.chkFicheNouvelle.Appearance = Appearance322
        Me.chkFicheNouvelle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkFicheNouvelle.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkFicheNouvelle.Checked = True
        Me.chkFicheNouvelle.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkFicheNouvelle, "chkFicheNouvelle")
        Me.chkFicheNouvelle.Name = "chkFicheNouvelle"
        '
        'lblFicheDoublon
        '
        Appearance323.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Appearance323, "Appearance229")
        Me.lblFicheDoublon.Appearance = Appearance323
        Me.lblFicheDoublon.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.lblFicheDoublon, "lblFicheDoublon")
        Me.lblFicheDoublon.Name = "lblFicheDoublon"
        '
        'UltraLabel17
        '
        Me.UltraLabel17.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel17, "UltraLabel17")
        Me.UltraLabel17.Name = "UltraLabel17"
        '
        'UltraLabel15
        '
        Me.UltraLabel15.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel15, "UltraLabel15")
        Me.UltraLabel15.Name = "UltraLabel15"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel10, "UltraLabel10")
        Me.UltraLabel10.Name = "UltraLabel10"
        '
        'cmdConfigTarif
        '
        resources.ApplyResources(Me.cmdConfigTarif, "cmdConfigTarif")
        Me.cmdConfigTarif.Name = "cmdConfigTarif"
        '
        'UltraLabel11
        '
        Appearance306.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Appearance306, "Appearance222")
        Me.UltraLabel11.Appearance = Appearance306
        Me.UltraLabel11.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel11, "UltraLabel11")
        Me.UltraLabel11.Name = "UltraLabel11"
        '
        'cboTarif
        '
        Appearance305.BackColor = System.Drawing.SystemColors.Window
        Appearance305.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance305.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance305.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTarif.Appearance = Appearance305
        Me.cboTarif.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTarif.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        resources.ApplyResources(Me.cboTarif, "cboTarif")
        Me.cboTarif.Name = "cboTarif"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel6, "UltraLabel6")
        Me.UltraLabel6.Name = "UltraLabel6"
        '
        'grdAssociationMode
        '
        Me.grdAssociationMode.Cursor = System.Windows.Forms.Cursors.Default
        Appearance308.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationMode.DisplayLayout.Appearance = Appearance308
        Me.grdAssociationMode.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationMode.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationMode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance309.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationMode.DisplayLayout.Override.CardAreaAppearance = Appearance309
        Appearance310.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance310.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance310.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance310.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance310, "Appearance191")
        Appearance310.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationMode.DisplayLayout.Override.HeaderAppearance = Appearance310
        Appearance311.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationMode.DisplayLayout.Override.RowAppearance = Appearance311
        Appearance312.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance312.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance312.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationMode.DisplayLayout.Override.RowSelectorAppearance = Appearance312
        Me.grdAssociationMode.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance313.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance313.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance313.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance313.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationMode.DisplayLayout.Override.SelectedRowAppearance = Appearance313
        Me.grdAssociationMode.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationMode.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdAssociationMode, "grdAssociationMode")
        Me.grdAssociationMode.Name = "grdAssociationMode"
        '
        'UltraLabel12
        '
        Appearance307.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UltraLabel12.Appearance = Appearance307
        Me.UltraLabel12.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel12, "UltraLabel12")
        Me.UltraLabel12.Name = "UltraLabel12"
        '
        'UltraLabel16
        '
        Me.UltraLabel16.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel16, "UltraLabel16")
        Me.UltraLabel16.Name = "UltraLabel16"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel13, "UltraLabel13")
        Me.UltraLabel13.Name = "UltraLabel13"
        '
        'cmdConfigBourse
        '
        resources.ApplyResources(Me.cmdConfigBourse, "cmdConfigBourse")
        Me.cmdConfigBourse.Name = "cmdConfigBourse"
        '
        'UltraLabel19
        '
        resources.ApplyResources(Me.UltraLabel19, "UltraLabel19")
        Me.UltraLabel19.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel19.Name = "UltraLabel19"
        '
        'UltraLabel20
        '
        resources.ApplyResources(Me.UltraLabel20, "UltraLabel20")
        Me.UltraLabel20.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel20.Name = "UltraLabel20"
        '
        'UltraLabel22
        '
        Me.UltraLabel22.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel22, "UltraLabel22")
        Me.UltraLabel22.Name = "UltraLabel22"
        '
        'grdDivisionSelect
        '
        Me.grdDivisionSelect.AfficheAjoutPanier = False
        Me.grdDivisionSelect.AfficheExpand = False
        Me.grdDivisionSelect.AfficheExportExcel = False
        Me.grdDivisionSelect.AfficheNbLigne = True
        Me.grdDivisionSelect.AfficheNbSelect = True
        Me.grdDivisionSelect.AfficheRecherche = False
        Me.grdDivisionSelect.Appli = VELRELIA.Global.Appli.TSNormal
        Me.grdDivisionSelect.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDivisionSelect.BackColor = System.Drawing.SystemColors.Control
        Me.grdDivisionSelect.CheckBoxOnColumnHeaderGrid = False
        Me.grdDivisionSelect.DataSource = Nothing
        Me.grdDivisionSelect.Etab = 0
        resources.ApplyResources(Me.grdDivisionSelect, "grdDivisionSelect")
        Appearance109.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance109.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance109.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance109.FontData.Name = resources.GetString("resource.Name2")
        Appearance109.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance109.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance109.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdDivisionSelect.HeaderAppearance = Appearance109
        Me.grdDivisionSelect.HeaderFontData = Appearance109.FontData
        Me.grdDivisionSelect.MarqueeText = ""
        Me.grdDivisionSelect.Name = "grdDivisionSelect"
        Me.grdDivisionSelect.TextGrid = ""
        Me.grdDivisionSelect.Valeur = ""
        Me.grdDivisionSelect.ValeurArray = CType(resources.GetObject("grdDivisionSelect.ValeurArray"), System.Collections.ArrayList)
        '
        'UltraLabel21
        '
        Me.UltraLabel21.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel21, "UltraLabel21")
        Me.UltraLabel21.Name = "UltraLabel21"
        '
        'pnlRecupSolde
        '
        Me.pnlRecupSolde.BackColor = System.Drawing.Color.Transparent
        Me.pnlRecupSolde.Controls.Add(Me.cboRecupSolde)
        Me.pnlRecupSolde.Controls.Add(Me.lblRecupSolde)
        resources.ApplyResources(Me.pnlRecupSolde, "pnlRecupSolde")
        Me.pnlRecupSolde.Name = "pnlRecupSolde"
        '
        'cboRecupSolde
        '
        Me.cboRecupSolde.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboRecupSolde, "cboRecupSolde")
        Me.cboRecupSolde.Name = "cboRecupSolde"
        '
        'lblRecupSolde
        '
        Me.lblRecupSolde.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRecupSolde, "lblRecupSolde")
        Me.lblRecupSolde.Name = "lblRecupSolde"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdRestore
        '
        resources.ApplyResources(Me.cmdRestore, "cmdRestore")
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.UseVisualStyleBackColor = True
        '
        'optTypeDonnees
        '
        Appearance163.BackColor = System.Drawing.Color.Transparent
        Appearance163.BackColor2 = System.Drawing.Color.Transparent
        Appearance163.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance163.BackColorDisabled2 = System.Drawing.Color.Transparent
        Appearance163.FontData.Name = resources.GetString("resource.Name1")
        Me.optTypeDonnees.Appearance = Appearance163
        Me.optTypeDonnees.BackColor = System.Drawing.Color.Transparent
        Me.optTypeDonnees.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem41.DataValue = "Fiche"
        resources.ApplyResources(ValueListItem41, "ValueListItem41")
        ValueListItem42.DataValue = "Bourse"
        resources.ApplyResources(ValueListItem42, "ValueListItem42")
        ValueListItem43.DataValue = "Opposition"
        resources.ApplyResources(ValueListItem43, "ValueListItem43")
        ValueListItem44.DataValue = "Encaiss"
        resources.ApplyResources(ValueListItem44, "ValueListItem44")
        ValueListItem45.DataValue = "AideELRETRA"
        resources.ApplyResources(ValueListItem45, "ValueListItem45")
        ValueListItem46.DataValue = "Revenu"
        resources.ApplyResources(ValueListItem46, "ValueListItem46")
        ValueListItem47.DataValue = "RevenuELRETRA"
        resources.ApplyResources(ValueListItem47, "ValueListItem47")
        Me.optTypeDonnees.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem41, ValueListItem42, ValueListItem43, ValueListItem44, ValueListItem45, ValueListItem46, ValueListItem47})
        Me.optTypeDonnees.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optTypeDonnees, "optTypeDonnees")
        Me.optTypeDonnees.Name = "optTypeDonnees"
        Me.optTypeDonnees.TextIndentation = 5
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        '
        'cboEncaissMoyPaiement
        '
        Me.cboEncaissMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboEncaissMoyPaiement, "cboEncaissMoyPaiement")
        Me.cboEncaissMoyPaiement.Name = "cboEncaissMoyPaiement"
        '
        'UltraLabel7
        '
        resources.ApplyResources(Me.UltraLabel7, "UltraLabel7")
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Name = "UltraLabel7"
        '
        'UltraLabel23
        '
        resources.ApplyResources(Me.UltraLabel23, "UltraLabel23")
        Me.UltraLabel23.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel23.Name = "UltraLabel23"
        '
        'cboEncaissCompteCredit
        '
        Me.cboEncaissCompteCredit.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboEncaissCompteCredit, "cboEncaissCompteCredit")
        Me.cboEncaissCompteCredit.Name = "cboEncaissCompteCredit"
        '
        'pnlEncaiss
        '
        Me.pnlEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.pnlEncaiss.Controls.Add(Me.Label4)
        Me.pnlEncaiss.Controls.Add(Me.UltraLabel7)
        Me.pnlEncaiss.Controls.Add(Me.UltraLabel23)
        Me.pnlEncaiss.Controls.Add(Me.cboEncaissMoyPaiement)
        Me.pnlEncaiss.Controls.Add(Me.cboEncaissCompteCredit)
        resources.ApplyResources(Me.pnlEncaiss, "pnlEncaiss")
        Me.pnlEncaiss.Name = "pnlEncaiss"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Name = "Label4"
        '
        'pnlBourse
        '
        Me.pnlBourse.BackColor = System.Drawing.Color.Transparent
        Me.pnlBourse.Controls.Add(Me.lblTypeDonneesComplement)
        Me.pnlBourse.Controls.Add(Me.cboImportBoursePeriode)
        Me.pnlBourse.Controls.Add(Me.Label2)
        Me.pnlBourse.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.pnlBourse, "pnlBourse")
        Me.pnlBourse.Name = "pnlBourse"
        '
        'lblTypeDonneesComplement
        '
        resources.ApplyResources(Me.lblTypeDonneesComplement, "lblTypeDonneesComplement")
        Me.lblTypeDonneesComplement.BackColor = System.Drawing.Color.Transparent
        Me.lblTypeDonneesComplement.Name = "lblTypeDonneesComplement"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'pnlOpposition
        '
        Me.pnlOpposition.BackColor = System.Drawing.Color.Transparent
        Me.pnlOpposition.Controls.Add(Me.chkOppositionQueOppositionsDuJour)
        Me.pnlOpposition.Controls.Add(Me.txtOppositionHeureFin)
        Me.pnlOpposition.Controls.Add(Me.txtOppositionHeureDebut)
        Me.pnlOpposition.Controls.Add(Me.chkOppositionTrancheCompete)
        Me.pnlOpposition.Controls.Add(Me.UltraLabel30)
        Me.pnlOpposition.Controls.Add(Me.UltraLabel29)
        Me.pnlOpposition.Controls.Add(Me.UltraLabel28)
        Me.pnlOpposition.Controls.Add(Me.UltraLabel25)
        Me.pnlOpposition.Controls.Add(Me.cboOppositionUsage)
        Me.pnlOpposition.Controls.Add(Me.UltraLabel24)
        Me.pnlOpposition.Controls.Add(Me.cboOppositionAppli)
        Me.pnlOpposition.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.pnlOpposition, "pnlOpposition")
        Me.pnlOpposition.Name = "pnlOpposition"
        '
        'chkOppositionQueOppositionsDuJour
        '
        resources.ApplyResources(Me.chkOppositionQueOppositionsDuJour, "chkOppositionQueOppositionsDuJour")
        Me.chkOppositionQueOppositionsDuJour.Checked = True
        Me.chkOppositionQueOppositionsDuJour.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOppositionQueOppositionsDuJour.Name = "chkOppositionQueOppositionsDuJour"
        Me.chkOppositionQueOppositionsDuJour.UseVisualStyleBackColor = True
        '
        'chkOppositionTrancheCompete
        '
        resources.ApplyResources(Me.chkOppositionTrancheCompete, "chkOppositionTrancheCompete")
        Me.chkOppositionTrancheCompete.Checked = True
        Me.chkOppositionTrancheCompete.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOppositionTrancheCompete.Name = "chkOppositionTrancheCompete"
        Me.chkOppositionTrancheCompete.UseVisualStyleBackColor = True
        '
        'UltraLabel25
        '
        resources.ApplyResources(Me.UltraLabel25, "UltraLabel25")
        Me.UltraLabel25.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel25.Name = "UltraLabel25"
        '
        'cboOppositionUsage
        '
        Me.cboOppositionUsage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboOppositionUsage, "cboOppositionUsage")
        Me.cboOppositionUsage.Name = "cboOppositionUsage"
        '
        'UltraLabel24
        '
        resources.ApplyResources(Me.UltraLabel24, "UltraLabel24")
        Me.UltraLabel24.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel24.Name = "UltraLabel24"
        '
        'cboOppositionAppli
        '
        Me.cboOppositionAppli.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboOppositionAppli, "cboOppositionAppli")
        Me.cboOppositionAppli.Name = "cboOppositionAppli"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Name = "Label5"
        '
        'pnlIdentificationHote
        '
        Me.pnlIdentificationHote.BackColor = System.Drawing.Color.Transparent
        Me.pnlIdentificationHote.Controls.Add(Me.chkIdentificationHote)
        Me.pnlIdentificationHote.Controls.Add(Me.cboChampIdentificationHote)
        resources.ApplyResources(Me.pnlIdentificationHote, "pnlIdentificationHote")
        Me.pnlIdentificationHote.Name = "pnlIdentificationHote"
        '
        'cmdCreationRaccourci
        '
        resources.ApplyResources(Me.cmdCreationRaccourci, "cmdCreationRaccourci")
        Me.cmdCreationRaccourci.Name = "cmdCreationRaccourci"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'cmdConfigRegime
        '
        resources.ApplyResources(Me.cmdConfigRegime, "cmdConfigRegime")
        Me.cmdConfigRegime.Name = "cmdConfigRegime"
        '
        'pnlAideELRETRA
        '
        Me.pnlAideELRETRA.BackColor = System.Drawing.Color.Transparent
        Me.pnlAideELRETRA.Controls.Add(Me.UltraLabel27)
        Me.pnlAideELRETRA.Controls.Add(Me.UltraLabel26)
        Me.pnlAideELRETRA.Controls.Add(Me.cboImportAideELRETRA)
        Me.pnlAideELRETRA.Controls.Add(Me.Label6)
        Me.pnlAideELRETRA.Controls.Add(Me.cboImportAideELRETRAPeriode)
        Me.pnlAideELRETRA.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.pnlAideELRETRA, "pnlAideELRETRA")
        Me.pnlAideELRETRA.Name = "pnlAideELRETRA"
        '
        'UltraLabel27
        '
        resources.ApplyResources(Me.UltraLabel27, "UltraLabel27")
        Me.UltraLabel27.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel27.Name = "UltraLabel27"
        '
        'UltraLabel26
        '
        resources.ApplyResources(Me.UltraLabel26, "UltraLabel26")
        Me.UltraLabel26.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel26.Name = "UltraLabel26"
        '
        'cboImportAideELRETRA
        '
        Me.cboImportAideELRETRA.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cboImportAideELRETRA, "cboImportAideELRETRA")
        Me.cboImportAideELRETRA.Name = "cboImportAideELRETRA"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Name = "Label6"
        '
        'pnlRevenuELRETRA
        '
        Me.pnlRevenuELRETRA.BackColor = System.Drawing.Color.Transparent
        Me.pnlRevenuELRETRA.Controls.Add(Me.Label7)
        Me.pnlRevenuELRETRA.Controls.Add(Me.cboImportRevenuELRETRAPeriode)
        Me.pnlRevenuELRETRA.Controls.Add(Me.Label8)
        Me.pnlRevenuELRETRA.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.pnlRevenuELRETRA, "pnlRevenuELRETRA")
        Me.pnlRevenuELRETRA.Name = "pnlRevenuELRETRA"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Name = "Label8"
        '
        'cmdOmtLvsTesterConnexion
        '
        resources.ApplyResources(Me.cmdOmtLvsTesterConnexion, "cmdOmtLvsTesterConnexion")
        Me.cmdOmtLvsTesterConnexion.Name = "cmdOmtLvsTesterConnexion"
        Me.cmdOmtLvsTesterConnexion.UseVisualStyleBackColor = True
        '
        'txtOmtLvsUrlEtab
        '
        resources.ApplyResources(Me.txtOmtLvsUrlEtab, "txtOmtLvsUrlEtab")
        Me.txtOmtLvsUrlEtab.Name = "txtOmtLvsUrlEtab"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'txtOmtLvsCodeApplication
        '
        resources.ApplyResources(Me.txtOmtLvsCodeApplication, "txtOmtLvsCodeApplication")
        Me.txtOmtLvsCodeApplication.Name = "txtOmtLvsCodeApplication"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'txtOmtLvsPwd
        '
        resources.ApplyResources(Me.txtOmtLvsPwd, "txtOmtLvsPwd")
        Me.txtOmtLvsPwd.Name = "txtOmtLvsPwd"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'txtOmtLvsLogin
        '
        resources.ApplyResources(Me.txtOmtLvsLogin, "txtOmtLvsLogin")
        Me.txtOmtLvsLogin.Name = "txtOmtLvsLogin"
        '
        'grpOmtLvsConfigWebService
        '
        Me.grpOmtLvsConfigWebService.BackColor = System.Drawing.Color.Transparent
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.cmdOmtLvsTesterConnexion)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.Label10)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsUrlEtab)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsLogin)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.Label15)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsPwd)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.Label14)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.Label11)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.Label13)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.Label12)
        Me.grpOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsCodeApplication)
        resources.ApplyResources(Me.grpOmtLvsConfigWebService, "grpOmtLvsConfigWebService")
        Me.grpOmtLvsConfigWebService.Name = "grpOmtLvsConfigWebService"
        Me.grpOmtLvsConfigWebService.TabStop = False
        '
        'grdAssociationGroupe
        '
        Me.grdAssociationGroupe.Cursor = System.Windows.Forms.Cursors.Default
        Appearance121.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.grdAssociationGroupe.DisplayLayout.Appearance = Appearance121
        Me.grdAssociationGroupe.DisplayLayout.InterBandSpacing = 10
        Me.grdAssociationGroupe.DisplayLayout.MaxColScrollRegions = 1
        Me.grdAssociationGroupe.DisplayLayout.MaxRowScrollRegions = 1
        Appearance122.BackColor = System.Drawing.Color.Transparent
        Me.grdAssociationGroupe.DisplayLayout.Override.CardAreaAppearance = Appearance122
        Appearance123.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance123.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance123.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance123.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance123, "Appearance155")
        Appearance123.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdAssociationGroupe.DisplayLayout.Override.HeaderAppearance = Appearance123
        Appearance124.BorderColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationGroupe.DisplayLayout.Override.RowAppearance = Appearance124
        Appearance125.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance125.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance125.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grdAssociationGroupe.DisplayLayout.Override.RowSelectorAppearance = Appearance125
        Me.grdAssociationGroupe.DisplayLayout.Override.RowSelectorWidth = 12
        Appearance126.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Appearance126.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        Appearance126.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance126.ForeColor = System.Drawing.Color.Black
        Me.grdAssociationGroupe.DisplayLayout.Override.SelectedRowAppearance = Appearance126
        Me.grdAssociationGroupe.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.grdAssociationGroupe.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        resources.ApplyResources(Me.grdAssociationGroupe, "grdAssociationGroupe")
        Me.grdAssociationGroupe.Name = "grdAssociationGroupe"
        '
        'lblGroupe
        '
        Me.lblGroupe.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblGroupe, "lblGroupe")
        Me.lblGroupe.Name = "lblGroupe"
        '
        'pnlRecupCarte2
        '
        Me.pnlRecupCarte2.BackColor = System.Drawing.Color.Transparent
        Me.pnlRecupCarte2.Controls.Add(Me.chkRecupCarte2ImporterMajuscules)
        Me.pnlRecupCarte2.Controls.Add(Me.chkRecupCarte2InverserBitPoidsFortPoidsFaible)
        Me.pnlRecupCarte2.Controls.Add(Me.chkRecupCarte2Raz)
        Me.pnlRecupCarte2.Controls.Add(Me.lblRecupCarte2)
        resources.ApplyResources(Me.pnlRecupCarte2, "pnlRecupCarte2")
        Me.pnlRecupCarte2.Name = "pnlRecupCarte2"
        '
        'chkRecupCarte2ImporterMajuscules
        '
        resources.ApplyResources(Me.chkRecupCarte2ImporterMajuscules, "chkRecupCarte2ImporterMajuscules")
        Me.chkRecupCarte2ImporterMajuscules.Checked = True
        Me.chkRecupCarte2ImporterMajuscules.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecupCarte2ImporterMajuscules.Name = "chkRecupCarte2ImporterMajuscules"
        Me.chkRecupCarte2ImporterMajuscules.UseVisualStyleBackColor = True
        '
        'chkRecupCarte2InverserBitPoidsFortPoidsFaible
        '
        resources.ApplyResources(Me.chkRecupCarte2InverserBitPoidsFortPoidsFaible, "chkRecupCarte2InverserBitPoidsFortPoidsFaible")
        Me.chkRecupCarte2InverserBitPoidsFortPoidsFaible.Name = "chkRecupCarte2InverserBitPoidsFortPoidsFaible"
        Me.chkRecupCarte2InverserBitPoidsFortPoidsFaible.UseVisualStyleBackColor = True
        '
        'chkRecupCarte2Raz
        '
        resources.ApplyResources(Me.chkRecupCarte2Raz, "chkRecupCarte2Raz")
        Me.chkRecupCarte2Raz.Name = "chkRecupCarte2Raz"
        Me.chkRecupCarte2Raz.UseVisualStyleBackColor = True
        '
        'lblRecupCarte2
        '
        Me.lblRecupCarte2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRecupCarte2, "lblRecupCarte2")
        Me.lblRecupCarte2.Name = "lblRecupCarte2"
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StatusBarTexte = "Assistant d'importation"
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.Panel0.ResumeLayout(False)
        Me.PanelLogo.ResumeLayout(False)
        Me.tabPageControl1.ResumeLayout(False)
        Me.tabPageControl1.PerformLayout()
        Me.tabPageControl2.ResumeLayout(False)
        Me.tabPageControl2.PerformLayout()
        Me.tabPageControl3.ResumeLayout(False)
        Me.tabPageControl3.PerformLayout()
        Me.tabPageControl4.ResumeLayout(False)
        Me.tabPageControl5.ResumeLayout(False)
        Me.tabPageControl6.ResumeLayout(False)
        Me.tabPageControl7.ResumeLayout(False)
        Me.tabPageControl8.ResumeLayout(False)
        Me.tabPageControl8.PerformLayout()
        Me.tabPageControl9.ResumeLayout(False)
        Me.tabPageControl9.PerformLayout()
        Me.tabPageControl10.ResumeLayout(False)
        Me.tabPageControl11.ResumeLayout(False)
        Me.tabPageControl12.ResumeLayout(False)
        Me.tabPageControl0.ResumeLayout(False)
        Me.tabPageControl0.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.grdApercuFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdApercuFichier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationDivision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdDivisionSortante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRecupMaj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdDefautValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdRegimeModeTarif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationElecom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationSexe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationRegime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationRedoublant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationBoursePart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationBourseTaux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChampIdentificationHote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTypeFichier.ResumeLayout(False)
        Me.pnlTypeFichier.PerformLayout()
        CType(Me.cboTypeFichier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChemin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTypeImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSeparateurText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.pctApercu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtAutreSeparateur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSeparateur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTypeHote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTarif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAssociationMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecupSolde.ResumeLayout(False)
        Me.pnlRecupSolde.PerformLayout()
        CType(Me.cboRecupSolde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTypeDonnees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEncaissMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEncaissCompteCredit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEncaiss.ResumeLayout(False)
        Me.pnlEncaiss.PerformLayout()
        Me.pnlBourse.ResumeLayout(False)
        Me.pnlBourse.PerformLayout()
        Me.pnlOpposition.ResumeLayout(False)
        Me.pnlOpposition.PerformLayout()
        CType(Me.cboOppositionUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOppositionAppli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIdentificationHote.ResumeLayout(False)
        Me.pnlIdentificationHote.PerformLayout()
        Me.pnlAideELRETRA.ResumeLayout(False)
        Me.pnlAideELRETRA.PerformLayout()
        CType(Me.cboImportAideELRETRA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRevenuELRETRA.ResumeLayout(False)
        Me.pnlRevenuELRETRA.PerformLayout()
        Me.grpOmtLvsConfigWebService.ResumeLayout(False)
        Me.grpOmtLvsConfigWebService.PerformLayout()
        CType(Me.grdAssociationGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecupCarte2.ResumeLayout(False)
        Me.pnlRecupCarte2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
