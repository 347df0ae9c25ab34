' Packs groups of checkbox states on the form into integer bit flags: one value per host type, and
' one for the active reservation options. Each checked box adds its own power of two, so each flag
' can be read back by its bit. Option Strict Off lets the Object that IIf returns be added into an
' Integer.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Forms
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.Date
Imports VELRELIA.Reports
Imports System.ComponentModel
Imports VELRELIA.Conversion


Partial Public Class frmReserv
    Inherits FormTS

#Region " Methodes "
    ''' <summary>
    ''' The six boxes map to bits 1 to 32. For example, with For and DebitSurReserv checked the
    ''' result is 1 + 4 = 5, and with all six checked it is 63.
    ''' </summary>
    Private Function GetConfigElvCom(ByVal ElvCom As TypeHote) As Integer
        Dim Ret As Integer = 0
        If ElvCom = TypeHote.Elevage Then
            Ret += IIf(chkElvFor.Checked, 1.0, 0)
            Ret += IIf(chkElvArg.Checked, 2.0, 0)
            Ret += IIf(chkElvDebitSurReserv.Checked, 4.0, 0)
            Ret += IIf(chkElvAutoriseReservNonPrevu.Checked, 8.0, 0)
            Ret += IIf(chkElvAutoriseReservMulti.Checked, 16.0, 0)
            Ret += IIf(chkElvAutoriseReservSoldeNeg.Checked, 32.0, 0)
        ElseIf ElvCom = TypeHote.Commission Then
            Ret += IIf(chkComFor.Checked, 1.0, 0)
            Ret += IIf(chkComArg.Checked, 2.0, 0)
            Ret += IIf(chkComDebitSurReserv.Checked, 4.0, 0)
            Ret += IIf(chkComAutoriseReservNonPrevu.Checked, 8.0, 0)
            Ret += IIf(chkComAutoriseReservMulti.Checked, 16.0, 0)
            Ret += IIf(chkComAutoriseReservSoldeNeg.Checked, 32.0, 0)
        Else
            Ret += IIf(chkStgFor.Checked, 1.0, 0)
            Ret += IIf(chkStgArg.Checked, 2.0, 0)
            Ret += IIf(chkStgDebitSurReserv.Checked, 4.0, 0)
            Ret += IIf(chkStgAutoriseReservNonPrevu.Checked, 8.0, 0)
            Ret += IIf(chkStgAutoriseReservMulti.Checked, 16.0, 0)
            Ret += IIf(chkStgAutoriseReservSoldeNeg.Checked, 32.0, 0)
        End If

        Return Ret
    End Function

    ''' <summary>
    ''' Five boxes give bits 1 to 16, so the result ranges from 0 to 31.
    ''' </summary>
    Private Function GetReservActive() As Integer
        Dim Ret As Integer = 0
        Ret += IIf(chkConfig_Active_Pdj.Checked, 1.0, 0)
        Ret += IIf(chkConfig_Active_Coll.Checked, 2.0, 0)
        Ret += IIf(chkConfig_Active_Dej.Checked, 4.0, 0)
        Ret += IIf(chkConfig_Active_Gout.Checked, 8.0, 0)
        Ret += IIf(chkConfig_Active_Din.Checked, 16.0, 0)
        Return Ret

    End Function

#End Region

#Region " Windows Form Designer generated code "


#End Region

End Class
