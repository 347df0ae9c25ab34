' Copies per-day Lecteur settings between a grid row and three editor controls, Timer, Grille and
' Pouss, each of which takes a seven-element string array through its Valeur property. Index 0
' matches the row's "_Lun" column and index 6 matches "_Dim". AffectLecteur loads the controls and
' the holiday checkbox from the row. RecupLecteur writes the same values back into the same cells,
' so the two use the same column-to-index mapping. SelectLecteur sets one value for all seven
' days, either on the editor of the active tab or on a TS_Grille passed in.
Partial Public Class frmAcces
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Fills the Timer, Grille and Pouss editors from the row, one array each. Every cell goes
    ''' through the same rule, so an editor never receives DBNull or a blank string.
    ''' </summary>
    Private Sub AffectLecteur(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        ' Declared with upper bound 6, which gives seven slots, 0 through 6, one per day column.
        Dim ListeLecteur(6) As String

        Dim GrilleVal As String()
        Dim PoussVal As String()


        ' OrElse short-circuits, so Trim is never called on DBNull. IIf still evaluates both
        ' result arguments, but each is only a constant or the cell value. For example, DBNull
        ' gives C_Aucun, "  " gives C_Aucun, and " A " is kept as " A ". The untrimmed value is
        ' stored because Trim only feeds the test.
        ListeLecteur(0) = IIf(IsDBNull(Row.Cells("Lecteur_Timer_Lun").Value) OrElse Row.Cells("Lecteur_Timer_Lun").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Timer_Lun").Value)
        ListeLecteur(1) = IIf(IsDBNull(Row.Cells("Lecteur_Timer_Mar").Value) OrElse Row.Cells("Lecteur_Timer_Mar").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Timer_Mar").Value)
        ListeLecteur(2) = IIf(IsDBNull(Row.Cells("Lecteur_Timer_Mer").Value) OrElse Row.Cells("Lecteur_Timer_Mer").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Timer_Mer").Value)
        ListeLecteur(3) = IIf(IsDBNull(Row.Cells("Lecteur_Timer_Jeu").Value) OrElse Row.Cells("Lecteur_Timer_Jeu").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Timer_Jeu").Value)
        ListeLecteur(4) = IIf(IsDBNull(Row.Cells("Lecteur_Timer_Ven").Value) OrElse Row.Cells("Lecteur_Timer_Ven").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Timer_Ven").Value)
        ListeLecteur(5) = IIf(IsDBNull(Row.Cells("Lecteur_Timer_Sam").Value) OrElse Row.Cells("Lecteur_Timer_Sam").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Timer_Sam").Value)
        ListeLecteur(6) = IIf(IsDBNull(Row.Cells("Lecteur_Timer_Dim").Value) OrElse Row.Cells("Lecteur_Timer_Dim").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Timer_Dim").Value)

        ' The whole array is handed over at once, so every day must be filled before this
        ' assignment.
        Timer.Valeur = ListeLecteur

        ' Applies the same DBNull-or-blank rule inline, in Lun to Dim order, so position i lines
        ' up with Timer's index i.
        GrilleVal = New String() {IIf(IsDBNull(Row.Cells("Lecteur_Grille_Lun").Value) OrElse Row.Cells("Lecteur_Grille_Lun").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Grille_Lun").Value), IIf(IsDBNull(Row.Cells("Lecteur_Grille_Mar").Value) OrElse Row.Cells("Lecteur_Grille_Mar").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Grille_Mar").Value), _
    IIf(IsDBNull(Row.Cells("Lecteur_Grille_Mer").Value) OrElse Row.Cells("Lecteur_Grille_Mer").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Grille_Mer").Value), IIf(IsDBNull(Row.Cells("Lecteur_Grille_Jeu").Value) OrElse Row.Cells("Lecteur_Grille_Jeu").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Grille_Jeu").Value), _
    IIf(IsDBNull(Row.Cells("Lecteur_Grille_Ven").Value) OrElse Row.Cells("Lecteur_Grille_Ven").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Grille_Ven").Value), IIf(IsDBNull(Row.Cells("Lecteur_Grille_Sam").Value) OrElse Row.Cells("Lecteur_Grille_Sam").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Grille_Sam").Value), _
    IIf(IsDBNull(Row.Cells("Lecteur_Grille_Dim").Value) OrElse Row.Cells("Lecteur_Grille_Dim").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Grille_Dim").Value)}

        Grille.Valeur = GrilleVal

        PoussVal = New String() {IIf(IsDBNull(Row.Cells("Lecteur_Pouss_Lun").Value) OrElse Row.Cells("Lecteur_Pouss_Lun").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Pouss_Lun").Value), IIf(IsDBNull(Row.Cells("Lecteur_Pouss_Mar").Value) OrElse Row.Cells("Lecteur_Pouss_Mar").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Pouss_Mar").Value), _
    IIf(IsDBNull(Row.Cells("Lecteur_Pouss_Mer").Value) OrElse Row.Cells("Lecteur_Pouss_Mer").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Pouss_Mer").Value), IIf(IsDBNull(Row.Cells("Lecteur_Pouss_Jeu").Value) OrElse Row.Cells("Lecteur_Pouss_Jeu").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Pouss_Jeu").Value), _
    IIf(IsDBNull(Row.Cells("Lecteur_Pouss_Ven").Value) OrElse Row.Cells("Lecteur_Pouss_Ven").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Pouss_Ven").Value), IIf(IsDBNull(Row.Cells("Lecteur_Pouss_Sam").Value) OrElse Row.Cells("Lecteur_Pouss_Sam").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Pouss_Sam").Value), _
    IIf(IsDBNull(Row.Cells("Lecteur_Pouss_Dim").Value) OrElse Row.Cells("Lecteur_Pouss_Dim").Value.Trim = "", C_Aucun, Row.Cells("Lecteur_Pouss_Dim").Value)}

        Pouss.Valeur = PoussVal

        ' Assigned straight from the cell value, with no placeholder substitution like the day
        ' columns get.
        chkLecteur_Timer_Vacances.Checked = Row.Cells("Lecteur_Timer_IgnoreVacances").Value

    End Sub
    ''' <summary>
    ''' Reverses AffectLecteur: whatever each editor's Valeur holds at index i goes into that
    ''' editor's matching day column. No value is turned back into DBNull or blank here, so a
    ''' C_Aucun placeholder is written as it stands.
    ''' </summary>
    Private Sub RecupLecteur(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Row.Cells("Lecteur_Timer_Lun").Value = Timer.Valeur(0)
        Row.Cells("Lecteur_Timer_Mar").Value = Timer.Valeur(1)
        Row.Cells("Lecteur_Timer_Mer").Value = Timer.Valeur(2)
        Row.Cells("Lecteur_Timer_Jeu").Value = Timer.Valeur(3)
        Row.Cells("Lecteur_Timer_Ven").Value = Timer.Valeur(4)
        Row.Cells("Lecteur_Timer_Sam").Value = Timer.Valeur(5)
        Row.Cells("Lecteur_Timer_Dim").Value = Timer.Valeur(6)

        Row.Cells("Lecteur_Grille_Lun").Value = Grille.Valeur(0)
        Row.Cells("Lecteur_Grille_Mar").Value = Grille.Valeur(1)
        Row.Cells("Lecteur_Grille_Mer").Value = Grille.Valeur(2)
        Row.Cells("Lecteur_Grille_Jeu").Value = Grille.Valeur(3)
        Row.Cells("Lecteur_Grille_Ven").Value = Grille.Valeur(4)
        Row.Cells("Lecteur_Grille_Sam").Value = Grille.Valeur(5)
        Row.Cells("Lecteur_Grille_Dim").Value = Grille.Valeur(6)

        Row.Cells("Lecteur_Pouss_Lun").Value = Pouss.Valeur(0)
        Row.Cells("Lecteur_Pouss_Mar").Value = Pouss.Valeur(1)
        Row.Cells("Lecteur_Pouss_Mer").Value = Pouss.Valeur(2)
        Row.Cells("Lecteur_Pouss_Jeu").Value = Pouss.Valeur(3)
        Row.Cells("Lecteur_Pouss_Ven").Value = Pouss.Valeur(4)
        Row.Cells("Lecteur_Pouss_Sam").Value = Pouss.Valeur(5)
        Row.Cells("Lecteur_Pouss_Dim").Value = Pouss.Valeur(6)

        ' Keeps the checkbox and its cell in step, so loading and saving the same row round-trips
        ' the flag.
        Row.Cells("Lecteur_Timer_IgnoreVacances").Value = chkLecteur_Timer_Vacances.Checked
    End Sub

    ''' <summary>
    ''' Builds an array with Valeur repeated in all seven slots, so every day of the target gets the
    ''' same setting.
    ''' </summary>
    Private Sub SelectLecteur(ByVal Valeur As String, Optional ByVal GrilleDroit As VELRELIA.ControlsLook.TS_Grille = Nothing)
        Dim ListeLectValeur(6) As String

        ListeLectValeur(0) = Valeur
        ListeLectValeur(1) = Valeur
        ListeLectValeur(2) = Valeur
        ListeLectValeur(3) = Valeur
        ListeLectValeur(4) = Valeur
        ListeLectValeur(5) = Valeur
        ListeLectValeur(6) = Valeur

        ' With no grid passed in, the target follows the active tab's key. A key other than
        ' "Grille", "Pouss" or "Timer" matches no Case, and nothing is assigned.
        If GrilleDroit Is Nothing Then
            Select Case tabLecteur.SelectedTab.Key
                Case "Grille"
                    Grille.Valeur = ListeLectValeur
                Case "Pouss"
                    Pouss.Valeur = ListeLectValeur
                Case "Timer"
                    Timer.Valeur = ListeLectValeur
            End Select
        Else
            ' An explicit grid takes priority, and the selected tab is not consulted at all.
            GrilleDroit.Valeur = ListeLectValeur
        End If
    End Sub
End Class
