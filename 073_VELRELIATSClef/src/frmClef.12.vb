' Saves the door configuration grid of the key form to the GCL_Porte table and moves between the
' form's tabs. Validation checks every grid row, the insert writes only the last grid row, and the
' update sends one UPDATE per changed row inside a single transaction. The delete targets the
' first selected row, and each successful write reloads the grid through SelectListeConfigPorte.
' The AfficheConfig and AfficheEdit overloads switch to a tab, then select and activate the grid
' rows whose key column equals a given value. ChargeFeuille prepares the tab control while the
' form is hidden.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global.Variables
Imports System.Configuration
Imports System.Windows.Forms
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass


Partial Public Class frmClef
    Inherits FormTS

#Region "Configuration"

#Region "Porte"

    ''' <summary>
    ''' Stops at the first row whose Porte_Lib or Batiment_Id text is blank after trimming, puts the
    ''' focus on that cell with the message and returns False. An empty grid returns True. Porte_Lib
    ''' is checked first, so a row missing both values reports the label.
    ''' </summary>
    Private Function IsSaisieValideConfigPorte() As Boolean
        Dim row As UltraGridRow

        For Each row In grdConfigPorte.Rows
            If row.Cells("Porte_Lib").Text.Trim = "" Then
                grdConfigPorte.CellFocus(row.Cells("Porte_Lib"), "Ce champ doit être rempli")
                Return False
            End If
            If row.Cells("Batiment_Id").Text.Trim = "" Then
                grdConfigPorte.CellFocus(row.Cells("Batiment_Id"), "Ce champ doit être rempli")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Precondition: the grid holds at least one row, and the last one is the new door. Porte_Id is
    ''' not read from the grid; NextId('GCL_Porte') supplies it inside the statement.
    ''' </summary>
    Private Sub InsertConfigPorte()
        Dim sSQL As String
        Dim row As UltraGridRow

        row = grdConfigPorte.Rows(grdConfigPorte.Rows.Count - 1)
        Cursor.Current = Curseur(Curseurs.Sablier)

        sSQL = "INSERT INTO GCL_Porte ("
        sSQL = sSQL & " Porte_Id,"
        sSQL = sSQL & " Batiment_Id,"
        sSQL = sSQL & " Porte_Lib,"
        sSQL = sSQL & " Porte_Etage,"
        sSQL = sSQL & " Porte_Note,"
        sSQL = sSQL & " Porte_Serrure_Nom,"
        sSQL = sSQL & " Porte_Serrure_Dim,"
        sSQL = sSQL & " Porte_Serrure_Ref,"
        sSQL = sSQL & " Porte_Serrure_Note"
        sSQL = sSQL & " ) VALUES ( "
        'INSERTION
        sSQL = sSQL & " NextId('GCL_Porte'), "
        ' Batiment_Id is appended directly, while every text column goes through Convert.ToTxtBDD.
        sSQL &= row.Cells("Batiment_Id").Value & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("Porte_Lib").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("Porte_Etage").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("Porte_Note").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("Porte_Serrure_Nom").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("Porte_Serrure_Dim").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("Porte_Serrure_Ref").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("Porte_Serrure_Note").Value) & ")"

        ' On failure the error is shown and the grid is not reloaded, so the unsaved row stays
        ' visible. The cursor is reset in both cases.
        If BDD.ExecuteInsert(sSQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeConfigPorte()
        End If

        Cursor.Current = Curseur(Curseurs.Flèche)
    End Sub

    ''' <summary>
    ''' Opens the connection and a transaction before the loop so that every row's UPDATE joins
    ''' them. Each of these BDD calls passes False, unlike the single-statement insert and delete
    ''' calls, which take no such argument.
    ''' </summary>
    Private Sub UpdateConfigPorte()
        Dim sSQL As String
        Dim row As UltraGridRow
        Dim rows As RowEnumerator

        sSQL = ""

        Cursor.Current = Curseur(Curseurs.Sablier)

        If BDD.Open = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        rows = grdConfigPorte.Rows.GetEnumerator
        While rows.MoveNext
            row = rows.Current
            ' Only rows with DataChanged set produce an UPDATE. For example, with five rows of
            ' which two were edited, two statements run, each keyed by its own row's Porte_Id.
            If row.DataChanged Then
                sSQL = "  UPDATE GCL_Porte "
                sSQL += " SET "
                sSQL &= " Batiment_Id = " & row.Cells("Batiment_Id").Value & ","
                sSQL &= " Porte_Lib = " & Convert.ToTxtBDD(row.Cells("Porte_Lib").Value) & ","
                sSQL &= " Porte_Etage = " & Convert.ToTxtBDD(row.Cells("Porte_Etage").Value) & ","
                sSQL &= " Porte_Note = " & Convert.ToTxtBDD(row.Cells("Porte_Note").Value) & ","
                sSQL &= " Porte_Serrure_Nom = " & Convert.ToTxtBDD(row.Cells("Porte_Serrure_Nom").Value) & ","
                sSQL &= " Porte_Serrure_Ref = " & Convert.ToTxtBDD(row.Cells("Porte_Serrure_Ref").Value) & ","
                sSQL &= " Porte_Serrure_Dim = " & Convert.ToTxtBDD(row.Cells("Porte_Serrure_Dim").Value) & ","
                sSQL &= " Porte_Serrure_Note = " & Convert.ToTxtBDD(row.Cells("Porte_Serrure_Note").Value)

                sSQL &= " WHERE Porte_Id = " & row.Cells("Porte_Id").Value

                ' A failed UPDATE jumps straight to FinUpdate and skips CommitTransaction and
                ' Close, so this method commits none of the loop's updates.
                If BDD.ExecuteUpdate(sSQL, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinUpdate
                End If
            End If
        End While

        ' The grid is reloaded only when both the commit and the close succeed.
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If BDD.Close = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                SelectListeConfigPorte()
            End If
        End If

' Every path, including the early GoTo jumps, ends here, so the arrow cursor is restored on
' success and on failure.
FinUpdate:
        Cursor.Current = Curseur(Curseurs.Flèche)
    End Sub

    Private Sub DeleteConfigPorte()
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        sSQL = "  DELETE"
        sSQL += " FROM" & vbTab & "GCL_Porte "
        ' Only the first selected row is deleted, so at least one row must be selected before this
        ' runs.
        sSQL &= " WHERE" & vbTab & "Porte_Id = " & grdConfigPorte.Selected.Rows(0).Cells("Porte_Id").Value
        If BDD.ExecuteDelete(sSQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeConfigPorte()
        End If

        Cursor.Current = Curseur(Curseurs.Flèche)
    End Sub

#End Region

#End Region

#Region "Onglet"

    Public Overloads Sub AfficheConfig()
        tabClef.SelectedTab = tabClef.Tabs.Item("Configuration")
    End Sub

    ''' <summary>
    ''' Maps the sub-tab name to a grid and key column: "Cle" gives grdConfigClef with
    ''' FamilleClef_Id, and "Porte" gives grdConfigPorte with Porte_Id. Any other name does nothing,
    ''' not even the switch to the Configuration tab.
    ''' </summary>
    Public Overloads Sub AfficheConfig(ByVal sOnglet As String, ByVal iValueLigne As Integer)
        Dim grdTmp As TS_Grid = Nothing
        Dim selCol As String = ""
        Dim boolTrouve As Boolean = False

        boolTrouve = False
        Select Case sOnglet
            Case "Cle"
                grdTmp = grdConfigClef
                selCol = "FamilleClef_Id"
                boolTrouve = True
            Case "Porte"
                grdTmp = grdConfigPorte
                selCol = "Porte_Id"
                boolTrouve = True
        End Select

        If boolTrouve = True Then
            AfficheConfig()

            ' sOnglet is also used as the sub-tab key, so the Select Case strings must match the
            ' tab keys in tabConfig.
            tabConfig.Tabs.Item(sOnglet).Selected = True : grdTmp.Select()


            Dim row As UltraGridRow
            For Each row In grdTmp.Rows
                ' Every matching row is selected, expanded and activated, not just the first one.
                ' If several rows share the value, the last one activated stays the active row.
                If row.Cells(selCol).Value = iValueLigne Then
                    row.Selected = True
                    row.ExpandAll()
                    row.Activate()
                End If
            Next
        End If
    End Sub

    Public Overloads Sub AfficheEdit()
        tabClef.SelectedTab = tabClef.Tabs.Item("Edition")
    End Sub

    ''' <summary>
    ''' Follows the same pattern as AfficheConfig, but only "Pret" is recognised. It maps to
    ''' grdEditionPret and its Clef_Id column under the Edition tab, and any other name does
    ''' nothing.
    ''' </summary>
    Public Overloads Sub AfficheEdit(ByVal sOnglet As String, ByVal iValueLigne As Integer)
        Dim grdTmp As TS_Grid = Nothing
        Dim selCol As String = ""
        Dim boolTrouve As Boolean = False

        boolTrouve = False
        Select Case sOnglet
            Case "Pret"
                grdTmp = grdEditionPret
                selCol = "Clef_Id"
                boolTrouve = True
        End Select

        If boolTrouve = True Then
            AfficheEdit()

            tabEdition.Tabs.Item(sOnglet).Selected = True : grdTmp.Select()


            Dim row As UltraGridRow
            For Each row In grdTmp.Rows
                If row.Cells(selCol).Value = iValueLigne Then
                    row.Selected = True
                    row.ExpandAll()
                    row.Activate()
                End If
            Next
        End If
    End Sub
#End Region

#Region "Chargement Fenêtre Principal"

    ''' <summary>
    ''' The form stays hidden while the tabs are loaded and reset, then it is shown and given the
    ''' focus.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        ' The Hote tab gets True in its Tag and is selected before ChargeTabClef and then
        ' ResetTabClef run, in that order.
        tabClef.Tabs("Hote").Tag = True
        tabClef.Tabs("Hote").Selected() = True
        ChargeTabClef()

        ResetTabClef()
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

End Class
