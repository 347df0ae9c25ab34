' Generates and regenerates the TG disk files of type RemboursementSolde from this form. Each path
' opens a frmDiskTGInfo dialog, copies the user's choices onto the shared _diskTG object, runs the
' generation, then prints the optional alphabetical list and slip and always the disk edition.
' _diskTG is created in ChargeFeuille, so that must run before either generation method.
Imports VELRELIA.Global
Imports VELRELIA.DiskTG
Imports VELRELIA.Data
Imports VELRELIA.Validation
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Environnement
Imports VELRELIA.Ressources
Imports VELRELIA.Passe
Imports VELRELIA.Graphisme
Imports VELRELIA.TS_Object
Imports VELRELIA.Edition
Imports VELRELIA.Affichage

Partial Public Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Permet de générer le fichier disk TG
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function GenererDiskTG() As Boolean
        Dim frmDiskTGInfo As New frmDiskTGInfo
        ' Tomorrow is only the proposed compensation date; the dialog can change it before it is
        ' copied onto _diskTG.
        frmDiskTGInfo.DateCompensation = Date.Today.AddDays(1)
        frmDiskTGInfo.Etab_Id = CInt(cboEtab.Value)
        frmDiskTGInfo.TypeDisk = DiskTG.TypeDiskTG.RemboursementSolde

        If frmDiskTGInfo.ShowDialog = DialogResult.OK Then
            InitHotesSelectionnes()

            ' Generation goes ahead only when DataHote exists and holds at least one row;
            ' otherwise the method falls through to False.
            If Not _diskTG.DataHote Is Nothing Then
                If _diskTG.DataHote.Rows.Count > 0 Then
                    'Génération des fichiers
                    _diskTG.Etab_Id = CInt(cboEtab.Value)
                    _diskTG.EtabDisk_Id = frmDiskTGInfo.EtabDisk_Id
                    _diskTG.DateCompens = frmDiskTGInfo.DateCompensation
                    _diskTG.FormatDisk = frmDiskTGInfo.FormatDisk
                    _diskTG.MessageReleveBancaire = frmDiskTGInfo.MessageReleveBancaire
                    _diskTG.Reference2 = frmDiskTGInfo.Reference2
                    _diskTG.CompresserZip = frmDiskTGInfo.CompresserZip

                    ' The editions run only when generation reports success.
                    If _diskTG.GenererDiskTG Then
                        If frmDiskTGInfo.EditionAlphabetique Then
                            _diskTG.EditionListe(False)
                        End If

                        If frmDiskTGInfo.EditionBordereau Then
                            _diskTG.EditionBordereau()
                        End If

                        _diskTG.EditionDiskTG()

                        Return True
                    End If
                End If
            End If
        End If

        ' False covers a cancelled dialog, an empty or missing DataHote, and a failed generation
        ' alike.
        Return False
    End Function

    ''' <summary>
    ''' Unlike GenererDiskTG, this reads the establishment from cboEtabDiskTG, skips the DataHote
    ''' check and also passes DateSeance.
    ''' </summary>
    Private Function RegenererDiskTG() As Boolean
        Dim frmDiskTGInfo As New frmDiskTGInfo
        ' Date.Now keeps the current time, whereas GenererDiskTG uses Date.Today, which is
        ' midnight.
        frmDiskTGInfo.DateCompensation = Date.Now.AddDays(1)
        frmDiskTGInfo.Etab_Id = CInt(cboEtabDiskTG.Value)
        frmDiskTGInfo.TypeDisk = DiskTG.TypeDiskTG.RemboursementSolde

        If frmDiskTGInfo.ShowDialog = DialogResult.OK Then
            ' The hourglass cursor is set here and is not restored within this method.
            Cursor.Current = Curseur(Curseurs.Sablier)

            'Génération des fichiers
            _diskTG.Etab_Id = CInt(cboEtabDiskTG.Value)
            _diskTG.EtabDisk_Id = frmDiskTGInfo.EtabDisk_Id
            _diskTG.DateCompens = frmDiskTGInfo.DateCompensation
            _diskTG.DateSeance = frmDiskTGInfo.DateSeance
            _diskTG.FormatDisk = frmDiskTGInfo.FormatDisk
            _diskTG.MessageReleveBancaire = frmDiskTGInfo.MessageReleveBancaire
            _diskTG.Reference2 = frmDiskTGInfo.Reference2
            _diskTG.CompresserZip = frmDiskTGInfo.CompresserZip

            If _diskTG.RegenererDiskTG Then
                If frmDiskTGInfo.EditionAlphabetique Then
                    _diskTG.EditionListe(False)
                End If

                If frmDiskTGInfo.EditionBordereau Then
                    _diskTG.EditionBordereau()
                End If

                _diskTG.EditionDiskTG()

                Return True
            End If
        End If

        Return False
    End Function

    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while the tab is selected and loaded, and is shown again once
        ' _diskTG exists.
        Me.Visible = False

        'Sélection tab remboursement
        tabRemboursement.Tabs("Remboursement").Tag = True
        tabRemboursement.Tabs("Remboursement").Selected = True
        ChargeTabRemboursement()
        ResetTab()

        _diskTG = New DiskTG(DiskTG.TypeDiskTG.RemboursementSolde)

        Me.Visible = True
        Me.Focus()
    End Sub
End Class
