using System;
using System.ComponentModel;
using System.Globalization;
using System.Resources;
using System.Runtime.CompilerServices;

namespace VELRELIA.DateTime.My.Resources
{
    [global::Microsoft.VisualBasic.HideModuleName()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
    internal sealed class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        private static System.Globalization.CultureInfo resourceCulture;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(VELRELIA.DateTime.My.Resources.Resources.resourceMan, null))
                {
                    System.Resources.ResourceManager resourceManager = new System.Resources.ResourceManager("VELRELIA.DateTime.Resources", typeof(Resources).Assembly);
                    VELRELIA.DateTime.My.Resources.Resources.resourceMan = resourceManager;
                }
                return VELRELIA.DateTime.My.Resources.Resources.resourceMan;
            }
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static System.Globalization.CultureInfo Culture
        {
            get
            {
                return VELRELIA.DateTime.My.Resources.Resources.resourceCulture;
            }
            set
            {
                VELRELIA.DateTime.My.Resources.Resources.resourceCulture = value;
            }
        }
    }
}
