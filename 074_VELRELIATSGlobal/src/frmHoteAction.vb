' Lets the user move the record identified by HoteId from its current TypeHote to another type,
' then rewrites its accounting balances to match. The caller sets HoteId, EtabId, Mode, NomPrenom
' and TypeHote before showing the form. Setting TypeHote fills the choice list. On OK, the change
' is validated and then applied by UpdateHote inside one database transaction. UpdateHote updates
' the row, calls TransfererSolde per tariff application and logs an event. _TypeHote keeps the old
' type throughout, so TransfererSolde can compare old and new accounts.
#Region "Imports"
Imports VELRELIA.Global
#End Region

Public Class frmHoteAction

#Region "Propriétés"
    ''' <summary>
    ''' Identifies the TSF_Hote row that is updated. It is also passed to every balance, journal and
    ''' event call, so it must be set before OK is clicked.
    ''' </summary>
    Private _HoteId As Integer
    Public Property HoteId() As Integer
        Get
            Return (_HoteId)
        End Get
        Set(ByVal Value As Integer)
            _HoteId = Value
        End Set
    End Property

    Private _NomPrenom As String
    Public Property NomPrenom() As String
        Get
            Return (_NomPrenom)
        End Get
        Set(ByVal Value As String)
            _NomPrenom = Value
            ' Each assignment rewrites the title label, so the label always shows the last name
            ' assigned.
            Me.lblTitre.Text = "Basculer " & Me._NomPrenom & " dans les :"
        End Set
    End Property

    ''' <summary>
    ''' Holds the current type until a successful update, when cmdOk_Click overwrites it with the
    ''' chosen one. During UpdateHote it still holds the old type, which TransfererSolde and the
    ''' event text rely on.
    ''' </summary>
    Private _TypeHote As [Global].TypeHote
    Public Property TypeHote() As [Global].TypeHote
        Get
            Return (_TypeHote)
        End Get
        Set(ByVal Value As [Global].TypeHote)
            _TypeHote = Value
            ' Every assignment clears and rebuilds the choice list from the new value.
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Only used to pick the default accounts in TransfererSolde.
    ''' </summary>
    Private _EtabId As Integer
    Public Property EtabId() As Integer
        Get
            Return (_EtabId)
        End Get
        Set(ByVal Value As Integer)
            _EtabId = Value
        End Set
    End Property

    ''' <summary>
    ''' Forwarded unchanged to each journal insert written by TransfererSolde.
    ''' </summary>
    Private _Mode As [Global].Mode
    Public Property Mode() As [Global].Mode
        Get
            Return (_Mode)
        End Get
        Set(value As [Global].Mode)
            _Mode = value
        End Set
    End Property
#End Region

#Region "Evènements du Form"
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Passed to Data.IsTypeHoteModifiable and appended to the refusal message.
        Dim Message As String = ""

        If Data.IsTypeHoteModifiable(Me._HoteId, CType(Me.optTypeHote.Value, TypeHote), Message) = False Then
            MessageBox.Show("Impossible de modifier le type de cet hôte" & vbCrLf & Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' If IsHyperOk or UpdateHote returns False, the form stays open and this handler shows
        ' nothing itself.
        If Passe.Hyper.IsHyperOk() = True Then
            If Me.UpdateHote() = True Then
                ' Assigns the field rather than the property, so InitForm does not rebuild the
                ' list on a form that is closing.
                Me._TypeHote = CType(Me.optTypeHote.Value, TypeHote)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

#End Region

#Region "Méthodes privées"
    Private Sub InitForm()
        ' Display strings are keyed by the enum's numeric value as text, since CStr on an enum
        ' yields its number; UpdateHote uses the same keys.
        Dim CollTypeHote As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)

        Me.optTypeHote.Items.Clear()

        ' Only types other than the current one are offered, and Stagiaire only when the
        ' "UseStagiaire" parameter is true. For Heb with that parameter false, the list holds just
        ' Resident. Any other type value leaves the list empty.
        Select Case Me._TypeHote
            Case TypeHote.Heb
                Me.optTypeHote.Items.Add(TypeHote.Resident, CType(CollTypeHote.GetObject(CStr(TypeHote.Resident)), String))
                If CBool([Global].Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur) = True Then
                    Me.optTypeHote.Items.Add(TypeHote.Stagiaire, CType(CollTypeHote.GetObject(CStr(TypeHote.Stagiaire)), String))
                End If
            Case TypeHote.Resident
                Me.optTypeHote.Items.Add(TypeHote.Heb, CType(CollTypeHote.GetObject(CStr(TypeHote.Heb)), String))
                If CBool([Global].Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur) = True Then
                    Me.optTypeHote.Items.Add(TypeHote.Stagiaire, CType(CollTypeHote.GetObject(CStr(TypeHote.Stagiaire)), String))
                End If
            Case TypeHote.Stagiaire
                Me.optTypeHote.Items.Add(TypeHote.Heb, CType(CollTypeHote.GetObject(CStr(TypeHote.Heb)), String))
                Me.optTypeHote.Items.Add(TypeHote.Resident, CType(CollTypeHote.GetObject(CStr(TypeHote.Resident)), String))
        End Select

        ' Preselects the first added item, so the default target for Heb or Stagiaire is the first
        ' type listed for it.
        Me.optTypeHote.CheckedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns True only when the update, every transfer, the commit and the close all succeed.
    ''' Each failure jumps to EndOfFunction, which restores the cursor and, if a transaction is
    ''' still open, rolls it back and closes the connection.
    ''' </summary>
    Private Function UpdateHote() As Boolean
        Dim ResultatOk As Boolean
        Dim TransacOpen As Boolean
        Dim DS As DataSet = New DataSet

        TransacOpen = False
        ResultatOk = False

        Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Returns before any transaction exists; no message is shown here.
        If Variables.BDD.Open = False Then
            Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Return (False)
        End If

        ' Jumps with TransacOpen still False, so EndOfFunction skips the rollback.
        If Variables.BDD.BeginTransaction(False) = False Then GoTo EndOfFunction

        TransacOpen = True

        Dim CurrAppli As Infragistics.Win.ValueListItem

        Dim CmdSql As String
        CmdSql = "UPDATE TSF_Hote " & _
                 "SET "
        ' Stores the integer value of the selected option in Hote_EleCom.
        CmdSql &= "Hote_EleCom = " & CInt(Me.optTypeHote.Value) & " "
        CmdSql &= "WHERE Hote_Id = " & Me._HoteId & " "

        If Variables.BDD.ExecuteUpdate(CmdSql, False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo EndOfFunction
        End If

        ' Two calls per tariff application, one for each value of iCpt_4_ou_7. The first failure
        ' leaves the loop and triggers the rollback at EndOfFunction.
        For Each CurrAppli In Variables.ListAppliTarif.ValueListItems
            If TransfererSolde(CInt(CurrAppli.DataValue), 4) = False Then GoTo EndOfFunction
            If TransfererSolde(CInt(CurrAppli.DataValue), 7) = False Then GoTo EndOfFunction
        Next

        Dim CollTypeHote As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)

        ' _TypeHote is still the old type here, so the text reads from old to new.
        Evenement.SetEvenFiche(Me._HoteId, Acte.Personne_BasculerCatFiche, "Passage de '" & CollTypeHote.GetString(CStr(CInt(Me._TypeHote))) & "' vers '" & CollTypeHote.GetString(CStr(Me.optTypeHote.Value)) & "'")

        If Variables.BDD.CommitTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo EndOfFunction
        Else
            ' Cleared so EndOfFunction does not try to roll back a committed transaction.
            TransacOpen = False
        End If

        ' A failed close after a successful commit still makes the method return False, with no
        ' rollback since TransacOpen is False.
        If Variables.BDD.Close = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo EndOfFunction
        Else
            ResultatOk = True
        End If

EndOfFunction:
        Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

        ' Reached only after a failure between BeginTransaction and a successful commit.
        If TransacOpen = True Then
            If Variables.BDD.RollbackTransaction(False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return (False)
            End If

            If Variables.BDD.Close = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return (False)
            End If
        End If
        Return (ResultatOk)
    End Function

    ''' <summary>Nous permet de réaliser un virement entre deux compte (à la suite d'un changement de type d'hôte)</summary>
    ''' <remarks>Le montant du virement ainsi que le sens est déterminé par le solde du compte</remarks>
    Private Function TransfererSolde(ByVal iAppli As Integer, ByVal iCpt_4_ou_7 As Integer) As Boolean
        ' mCompte1 is the default account for the old type and mCompte2 for the chosen type, for
        ' the same application and the same iCpt_4_ou_7 class. When both are equal, nothing is
        ' written. Otherwise the old account's balance for this record decides the direction. A
        ' balance of 150 moves 150 from mCompte1 to mCompte2. A balance of -150 moves 150 from
        ' mCompte2 to mCompte1. A zero balance writes nothing.
        Dim mCompte1 As Integer
        Dim mCompte2 As Integer
        Dim mSolde As Integer = 0
        Dim Libelle As String
        Dim DateOp As Date
        Dim NumPiece As Integer

        Libelle = "Vir.Int. dû à un changement de type d'hôte"
        DateOp = Date.Now
        NumPiece = 0

        mCompte1 = Data.GetDefaultCompte(Me._EtabId, Data.GetCompteAffect(CType(iAppli, [Global].Appli), Me._TypeHote), iCpt_4_ou_7)
        mCompte2 = Data.GetDefaultCompte(Me._EtabId, Data.GetCompteAffect(CType(iAppli, [Global].Appli), CType(Me.optTypeHote.Value, TypeHote)), iCpt_4_ou_7)

        If mCompte1 <> mCompte2 Then
            mSolde = [Global].Journal.GetSoldeCompte(mCompte1, Me._HoteId)

            If mSolde <> 0 Then
                Dim DS As DataSet
                Dim CmptDest As Integer
                Dim CmptSrce As Integer

                If mSolde > 0 Then
                    CmptSrce = mCompte1
                    CmptDest = mCompte2
                Else
                    CmptSrce = mCompte2
                    CmptDest = mCompte1
                End If

                DS = New DataSet

                ' One piece number is drawn and shared by all four journal lines below, tying them
                ' together.
                If Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DS, False) = False Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return (False)
                End If

                NumPiece = CInt(DS.Tables(0).Rows(0).Item(0))

                ' Four lines of the same amount: debit the source, credit account 0, debit account
                ' 0, credit the destination. The two account-0 lines offset each other. An insert
                ' returning less than 1 stops here with False, and UpdateHote's rollback handles
                ' lines already written.
                If [Global].Journal.InsertDebitJournal(Me._HoteId, _
                                                      NumPiece, _
                                                      Math.Abs(mSolde), _
                                                      Me._Mode, _
                                                      Acte.Transfert_Interne, _
                                                      Libelle, _
                                                      DateOp, _
                                                      CmptSrce, _
                                                      31683, _
                                                      0 _
                                                     ) < 1 Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return (False)
                End If

                If [Global].Journal.InsertCreditJournal(Me._HoteId, _
                                                       NumPiece, _
                                                       Math.Abs(mSolde), _
                                                       Me._Mode, _
                                                       Acte.Transfert_Interne, _
                                                       Libelle, _
                                                       DateOp, _
                                                       0, _
                                                       31683, _
                                                       0 _
                                                      ) < 1 Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return (False)
                End If

                If [Global].Journal.InsertDebitJournal(Me._HoteId, _
                                                      NumPiece, _
                                                      Math.Abs(mSolde), _
                                                      Me._Mode, _
                                                      Acte.Transfert_Interne, _
                                                      Libelle, _
                                                      DateOp, _
                                                      0, _
                                                      31683, _
                                                      0 _
                                                     ) < 1 Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return (False)
                End If

                If [Global].Journal.InsertCreditJournal(Me._HoteId, _
                                                       NumPiece, _
                                                       Math.Abs(mSolde), _
                                                       Me._Mode, _
                                                       Acte.Transfert_Interne, _
                                                       Libelle, _
                                                       DateOp, _
                                                       CmptDest, _
                                                       31683, _
                                                       0 _
                                                      ) < 1 Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return (False)
                End If
            End If
        End If

        ' Also reached when both accounts are the same or the balance is zero, so those cases
        ' count as success.
        Return (True)
    End Function

#End Region

End Class
