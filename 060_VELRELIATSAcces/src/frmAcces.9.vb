' Code-behind for the access form: it loads the form with the history tab active, and it records
' manual passages for a host on a reader. InsertAccesPassage reads the host record, resolves the
' access accounts and the tariff, then saves the requested number of passages. Each saved passage
' also gets an event on the host's record.
Imports VELRELIA.Global
Imports VELRELIA.ControlsActif
Imports VELRELIA.Forms
Imports System.Data.SqlClient

Partial Public Class frmAcces
  Inherits Forms.FormTS

#Region " Composants "
#End Region

#Region " Chargement "

  Public Overrides Sub ChargeFeuille()
    ' Cache la feuille
    Visible = False

    ' Par defaut, active l'onglet Historique
    tabAcces.Tabs("Historique").Tag = True
    ' The tab is flagged through its Tag and selected before ChargeTabAcces and ResetTab run, all
    ' while the form is hidden.
    tabAcces.Tabs("Historique").Selected = True
    ChargeTabAcces()

    ResetTab()

    ' Affiche la feuille
    Visible = True
    Focus()

  End Sub

#End Region

  'Drop d'un hote sur la liste des lecteurs de sa page
  'pour qu'il soit autorise a passer sur le lecteur
  Public Function InsertAccesPassage(ByVal _Hote_Id As Integer, _
                                     ByVal _Date_Action As Date, _
                                     ByVal _Lecteur_Id As Integer, _
                                     ByVal _Nombre As Integer, _
                                     ByVal _Detail As String, _
                                     Optional ByVal NumSerie As String = "") As Boolean
    Dim Cpt_Acces_Id As Integer
    Dim Cpt_Solde_Id As Integer
    Dim _SQL As String
    Dim _Ds As DataSet
    Dim Hote_EleCom As TypeHote
    Dim Etab_Id As Integer
    Dim Usage_id As Integer
    Dim SiteVIP As Boolean
    Dim LecteurFictif As Boolean
    Dim Lieu_ListCpt As String
    Dim j As Integer
    Dim InsertOk As Boolean = False
    Dim Mode As Mode
    Dim Tarif_Id As Integer
    Dim Privilege_Id As String
    Dim Duree As Integer
    Dim Regime_Id As Integer
    Dim Alarme As Long
    Dim Ident_Liste As New ArrayList
    Dim _retour As Boolean

    _SQL = "SELECT Hote_EleCom, Hote_Mode, Hote_Elenom, Hote_Elepre, Etab_Id, Regime_Id "
    _SQL += "FROM TSF_Hote "
    _SQL += "WHERE Hote_Id = " & _Hote_Id & " "

    _Ds = New DataSet

    ' On a query failure the error is shown and the function returns _retour, which is never
    ' assigned and so is False.
    If Not Variables.BDD.ExecuteSelect(_SQL, "Hote", _Ds) Then
      MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      Hote_EleCom = _Ds.Tables(0).Rows(0).Item("Hote_EleCom")
      Mode = _Ds.Tables(0).Rows(0).Item("Hote_Mode")
      Etab_Id = _Ds.Tables(0).Rows(0).Item("Etab_Id")
      'Pour la prise en compte du regime d'acces
      Regime_Id = Conversion.Convert.ToInt(_Ds.Tables(0).Rows(0).Item("Regime_Id"))

      ' Accounts are looked up with the establishment selected in cboHistoEtab, not with the
      ' host's own Etab_Id.
      Acces.GetCompteAcces(Hote_EleCom, cboHistoEtab.Value, _
                           Cpt_Acces_Id, Cpt_Solde_Id)
      Privilege_Id = ""
      Acces.GetTarif(_Hote_Id, _Lecteur_Id, Tarif_Id, Privilege_Id, Duree)
      Ident_Liste = New ArrayList
      ' The alarm bitmask is built from a list holding only ARRET.
      Ident_Liste.Add(Anomalie.ARRET)
      Alarme = Conversion.Convert.EncodeToBit(Ident_Liste)

      ' A _Nombre of zero or less skips the loop and returns False.
      For j = 1 To _Nombre
        ' Ajout d'une condition pour la génération du numéro de série
        If NumSerie = "" Then
          NumSerie = Utils.GetNumSerie().ToString()
        End If

        If Acces.SavePassage(_Hote_Id, 1011, 24, Duree, _Date_Action, Mode, Regime_Id, _
                             _Lecteur_Id, True, Cpt_Acces_Id, Cpt_Solde_Id, _
                             Journal.GetSoldeCompte(Cpt_Acces_Id, _Hote_Id), Tarif_Id.ToString, _
                             Privilege_Id, Alarme, _
                             _Detail, False, NumSerie) Then
          Evenement.SetEvenFiche(_Hote_Id, 1011, "Ajout d'un passage manuel pour le " & _Date_Action.ToShortDateString())
          ' One successful save is enough: if only the second of three saves succeeds, the
          ' function returns True.
          InsertOk = True
        End If
      Next
      Return InsertOk
    End If

    Return _retour

  End Function

End Class
