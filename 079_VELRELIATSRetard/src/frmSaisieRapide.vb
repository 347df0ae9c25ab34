''' <summary>
''' Builds one value string per weekday from a quick-entry form. On load, the day checkboxes are
''' preset from the working-day bits of the first establishment configuration. On OK, each checked
''' day gets the grid string built from the hour checkboxes, and each unchecked day gets 168 zeros.
''' The seven read-only Valeur properties expose these strings to the caller and stay empty until OK
''' is clicked.
''' </summary>
Public Class frmSaisieRapide

    ''' <summary>
    ''' Each Valeur property returns its backing field, which only cmdOk_Click assigns.
    ''' </summary>
    Public ReadOnly Property ValeurLun() As String
        Get
            Return _ValeurLun
        End Get
    End Property
    Private _ValeurLun As String = ""

    Public ReadOnly Property ValeurMar() As String
        Get
            Return _ValeurMar
        End Get
    End Property
    Private _ValeurMar As String = ""

    Public ReadOnly Property ValeurMer() As String
        Get
            Return _ValeurMer
        End Get
    End Property
    Private _ValeurMer As String = ""

    Public ReadOnly Property ValeurJeu() As String
        Get
            Return _ValeurJeu
        End Get
    End Property
    Private _ValeurJeu As String = ""

    Public ReadOnly Property ValeurVen() As String
        Get
            Return _ValeurVen
        End Get
    End Property
    Private _ValeurVen As String = ""

    Public ReadOnly Property ValeurSam() As String
        Get
            Return _ValeurSam
        End Get
    End Property
    Private _ValeurSam As String = ""

    Public ReadOnly Property ValeurDim() As String
        Get
            Return _ValeurDim
        End Get
    End Property
    Private _ValeurDim As String = ""

    Private Sub frmSaisieRapide_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ecrire4.png")

        Dim Conf As DataClass.TSF_EtabConfig = Nothing
        Dim tmp As Boolean = False
        ' The loop exits on its first pass, so Conf is the first configuration in the collection;
        ' with an empty collection Conf stays Nothing and the reads below fail.
        For Each Conf In VELRELIA.[Global].Variables.ListEtabConfig.Values
            Exit For
        Next

        ' Bits 2 to 7 feed Monday to Saturday, and bit 1 feeds Sunday.
        chkLun.Checked = Conversion.Convert.IsBitTrue(Conf.EtabConfig_J_Ouvres, 2)
        chkMar.Checked = Conversion.Convert.IsBitTrue(Conf.EtabConfig_J_Ouvres, 3)
        chkMer.Checked = Conversion.Convert.IsBitTrue(Conf.EtabConfig_J_Ouvres, 4)
        chkJeu.Checked = Conversion.Convert.IsBitTrue(Conf.EtabConfig_J_Ouvres, 5)
        chkVen.Checked = Conversion.Convert.IsBitTrue(Conf.EtabConfig_J_Ouvres, 6)
        chkSam.Checked = Conversion.Convert.IsBitTrue(Conf.EtabConfig_J_Ouvres, 7)
        chkDim.Checked = Conversion.Convert.IsBitTrue(Conf.EtabConfig_J_Ouvres, 1)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' IIf evaluates both arguments, so GetGrilleJour runs for every day even when unchecked;
        ' all checked days receive the same grid string.
        Me._ValeurLun = IIf(chkLun.Checked, GetGrilleJour(), New String("0", 168)).ToString
        Me._ValeurMar = IIf(chkMar.Checked, GetGrilleJour(), New String("0", 168)).ToString
        Me._ValeurMer = IIf(chkMer.Checked, GetGrilleJour(), New String("0", 168)).ToString
        Me._ValeurJeu = IIf(chkJeu.Checked, GetGrilleJour(), New String("0", 168)).ToString
        Me._ValeurVen = IIf(chkVen.Checked, GetGrilleJour(), New String("0", 168)).ToString
        Me._ValeurSam = IIf(chkSam.Checked, GetGrilleJour(), New String("0", 168)).ToString
        Me._ValeurDim = IIf(chkDim.Checked, GetGrilleJour(), New String("0", 168)).ToString
    End Sub

    Private Function GetGrilleJour() As String
        Dim res As String = ""
        Dim ctrl As System.Windows.Forms.CheckBox = Nothing
        ' Characters are appended in grpHeure.Controls order, not screen position, and controls
        ' that are not checkboxes are skipped.
        For i As Integer = 0 To Me.grpHeure.Controls.Count - 1
            If TypeOf Me.grpHeure.Controls(i) Is System.Windows.Forms.CheckBox Then
                ctrl = CType(Me.grpHeure.Controls(i), System.Windows.Forms.CheckBox)
                If ctrl.Checked Then
                    res &= Me.Grille.Valeur(0)
                Else
                    ' An unchecked hour adds NbSections zeros, for example 4 zeros when NbSections
                    ' is 4.
                    res &= New String("0", Me.Grille.NbSections)
                End If
            End If
        Next
        ' Drops the first and last 6 characters, so the built string needs at least 12 characters
        ' or Substring throws; 180 characters become 168.
        res = res.Substring(6, res.Length - 12)
        Return res
    End Function

End Class
