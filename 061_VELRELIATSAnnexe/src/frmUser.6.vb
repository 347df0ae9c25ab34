Option Strict Off
Option Explicit On 
Partial Public Class frmUser
    Inherits VELRELIA.Forms.FormTS
#Region " Code généré par le Concepteur Windows Form "
	
#End Region 
End Class
