' Builds and sends coin-changer tickets for the form. Each of the two methods reads a Hashtable of
' amounts stored under ChampsUtilsTicket.SoldeArgent. It turns them into one string of printer
' commands for the printer registered in Printers under _AppliConteneur, and returns silently when
' there is none. Lines are appended with Printer.PreparerLigne after Printer.Init and closed with
' a full paper cut, and the string then goes to one of the ImprimerTicket overloads. The overload
' is chosen from iKSKImpPortCom, which only a Kiosk container reads from configuration; every
' other container keeps 0 and prints through the address adr.
Imports VELRELIA.Port
Imports System.Text
Imports VELRELIA.Ressources
Imports System.Drawing.Printing

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region " Ticket Monnayeur "


    ''' <summary>
    ''' Prints a cash summary for the changer. It shows the opening float, coins returned, coin box,
    ''' notes and the amount returned, each passed through Conversion.Convert.AmountToDecimal, and
    ''' adds a large warning when the coins returned differ from the coins owed. It reads the keys
    ''' fondcaisse, rendu, piece, bac, billet and vente from the SoldeArgent table.
    ''' </summary>
    Public Sub ImprimerTicketMonnayeur(ByVal adr As Integer, ByVal champs As Hashtable)
        'Vérification du driver imprimante
        If Printers.Count = 0 Then
            Exit Sub
        Else     'Si il existe...
            If Printers(_AppliConteneur) Is Nothing Then Exit Sub  'Si cet appli en particulier n'a pas d'imprimante on n'imprime pas.
        End If

        Dim Ticket As New StringBuilder       'Variable du ticket
        Dim Printer As Printer                'Imprimante de l'appli
        Dim SoldeArgent As Hashtable          'Data du ticket
        Dim Ligne As String
        Dim ExcedentePiece As Boolean = False

        Printer = CType(Printers(_AppliConteneur), Printer)
        ' Init is appended before any line, so every later command follows its output in the
        ' string.
        Ticket.Append(Printer.Init())     'Initialisation


        SoldeArgent = CType(champs(ChampsUtilsTicket.SoldeArgent), Hashtable)

        Ligne = CType(champs(ChampsUtilsTicket.Titre), String)
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))

        ' A centred rule of 24 dashes sits under the title; the later 20-dash rule is
        ' right-aligned above the total.
        Ligne = StrDup(24, "-")
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))

        'Affichage du fond de caisse
        Ligne = ""
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        ' Each line sent with Justifier alignment joins its label and amount with a '|' between
        ' them; keep that pattern when adding lines of this kind.
        Ligne = "Fond de caisse : |" & Conversion.Convert.AmountToDecimal(SoldeArgent.Item("fondcaisse"))
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

        'affichage de l'excédent en pièce
        Ligne = ""
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        ' The flag is set only when rendu and piece differ. For example, piece 500 and rendu 300
        ' print an excédent line for 500 and later a warning for 500 - 300 = 200, while equal
        ' values skip both. The comparison is made on the objects held in the table and is
        ' resolved at run time.
        If SoldeArgent("rendu") <> SoldeArgent("piece") Then
            Ligne = "Total excédent : |" & Conversion.Convert.AmountToDecimal(SoldeArgent.Item("piece"))
            Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))
            ExcedentePiece = True
        End If

        'affichage des pièces rendu
        Ligne = "Total retour des pièces : |" & Conversion.Convert.AmountToDecimal(SoldeArgent.Item("rendu"))
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

        'Affichage des pièces dans le bac
        Ligne = "Total bac à pièces : |" & Conversion.Convert.AmountToDecimal(SoldeArgent.Item("bac"))
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))


        ' affichage des billets
        If SoldeArgent("billet") <> -1 Then
            Ligne = "Total des billets : |" & Conversion.Convert.AmountToDecimal(SoldeArgent.Item("billet"))
            Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))
        End If

        'Affichage des espèces
        Ligne = StrDup(20, "-")
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))

        ' The label and the amount go on separate lines: the label bold and left-aligned, the
        ' amount right-aligned with " Euros".
        Ligne = "Total des espèces rendues : "
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        Ligne = Conversion.Convert.AmountToDecimal(SoldeArgent.Item("vente")) & " Euros"
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))

        'affichage du message d'excédent
        Ligne = ""
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ' The warning is set in bold double size and split over five short lines. Its amount is
        ' the raw difference piece - rendu, taken before conversion.
        If ExcedentePiece = True Then
            Ligne = "ATTENTION - Il reste "
            Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            Ligne = Conversion.Convert.AmountToDecimal(SoldeArgent.Item("piece") - SoldeArgent.Item("rendu")) & " Euros d'excédent"
            Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            Ligne = "dû au manque de pièces"
            Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            Ligne = "dans certain tubes du"
            Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            Ligne = "monnayeur."
            Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        End If

        'Affichage de l'heure
        Ligne = ""
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        ' The day name from "ddd" follows the current culture of the process.
        Ligne = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss")
        Ticket.Append(Printer.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        Dim iKSKImpPortCom As Integer
        ' The cut is appended after the timestamp, so it comes after the last printed line.
        Ticket.Append(Printer.PreparerCoupure(Printer.CoupurePapier.Total))
        ' Only a Kiosk container reads the key, with 0 as its default; for any other container the
        ' Integer keeps its default of 0.
        Select Case _AppliConteneur
            Case [Global].Appli.Kiosk
                iKSKImpPortCom = [Global].Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0)
        End Select

        ' The values -1 and any other non-zero value both use the single-argument overload. Only 0
        ' passes adr and the printer looked up again in Printers.
        Select Case iKSKImpPortCom
            ' le port de l'imprimante est le port COM 
            Case -1
                ImprimerTicket(Ticket.ToString)

                ' le port de l'imprime est lié à celui d'un lecteur existant
            Case 0
                ImprimerTicket(adr, CType(Printers(_AppliConteneur), Printer), Ticket.ToString())

            Case Else
                ImprimerTicket(Ticket.ToString)
        End Select

    End Sub


    ''' <summary>
    ''' Prints a cash-level report whose table values are appended in their string form, with no
    ''' AmountToDecimal conversion. When dernierReleve is True, only the coin, note and coin-box
    ''' totals are printed. Otherwise a coin section and a note section are printed, each only when
    ''' its detail string is not empty. The closing block depends on whether the fondCaisse key
    ''' exists.
    ''' </summary>
    Public Sub ImprimerTicketMonnayeurCashKeeper(ByVal adr As Integer, ByVal champs As Hashtable)
        If Printers.Count = 0 Then
            Exit Sub
        Else     'Si il existe...
            If Printers(_AppliConteneur) Is Nothing Then Exit Sub  'Si cet appli en particulier n'a pas d'imprimante on n'imprime pas.
        End If

        Dim ticket As New StringBuilder       'Variable du ticket
        Dim imprimante As Printer             'Imprimante de l'appli
        Dim releve As Hashtable               'Data du ticket
        Dim ligne As String

        imprimante = CType(Printers(_AppliConteneur), Printer)
        ticket.Append(imprimante.Init())     'Initialisation


        releve = CType(champs(ChampsUtilsTicket.SoldeArgent), Hashtable)

        ligne = CType(champs(ChampsUtilsTicket.Titre), String)
        ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))

        ligne = StrDup(24, "-")
        ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
        ligne = ""
        ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ' A missing dernierReleve converts to False, so the detailed branch is taken.
        If CType(releve("dernierReleve"), Boolean) = True Then
            ligne = "Montant total des pièces : " & releve("totalPiece")
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            ligne = "Montant total des billets : " & releve("totalBillet")
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            ligne = "Montant total du bac à pièces : " & releve("totalCashBox")
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
        Else
            If releve("piece") <> "" Then
                ligne = "Détail des pièces :"
                ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                ' The detail string is printed as a single left-aligned line, followed by its bold
                ' total.
                ligne = CType(releve("piece"), String)
                ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                ligne = "Montant total des pièces : " & releve("totalPiece")
                ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            End If

            If releve("billet") <> "" Then
                ligne = "Détail des billets :"
                ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                ligne = CType(releve("billet"), String)
                ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                ligne = "Montant total des billets : " & releve("totalBillet")
                ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            End If
        End If

        ' This right-aligned rule separates the coin and note part from the cash totals below it.
        ligne = StrDup(20, "-")
        ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))

        'Affichage des espèces

        If releve.ContainsKey("fondCaisse") Then
            'Legacy : on ne l'utilise plus maintenant
            ligne = "Montant total des espèces : " & releve("totalEspece")
            ' The presence of the fondCaisse key alone selects this layout: totalEspece,
            ' fondCaisse, a rule, then totalVente, with "Euros" on its own line. No arithmetic is
            ' done here; each value is printed as supplied.
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            ligne = "Montant du fond de caisse : " & releve("fondCaisse")
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            ligne = StrDup(20, "-")
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            ligne = "soit un total des ventes : " & releve("totalVente")
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))

            ligne = "Euros"
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
        Else
            ' Without fondCaisse, totalEspece is shown as the sales total in bold double size,
            ' with the label on the left and the amount on the right.
            ligne = "Total des ventes : "
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            ligne = releve("totalEspece") & " Euros"
            ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
        End If

        'Affichage de l'heure
        ligne = ""
        ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        ligne = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss")
        ticket.Append(imprimante.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        Dim iKSKImpPortCom As Integer
        ' As in the first method, the cut follows the timestamp, and the overload is chosen from
        ' iKSKImpPortCom, where 0 prints through adr and the printer object.
        ticket.Append(imprimante.PreparerCoupure(Printer.CoupurePapier.Total))
        Select Case _AppliConteneur
            Case [Global].Appli.Kiosk
                iKSKImpPortCom = [Global].Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0)
        End Select

        Select Case iKSKImpPortCom
            ' le port de l'imprimante est le port COM 
            Case -1
                ImprimerTicket(ticket.ToString)

                ' le port de l'imprime est lié à celui d'un lecteur existant
            Case 0
                ImprimerTicket(adr, CType(Printers(_AppliConteneur), Printer), ticket.ToString())

            Case Else
                ImprimerTicket(ticket.ToString)
        End Select
    End Sub

#End Region

End Class
