''' <summary>
''' Editeur d'un texte mis en forme (RTF) : visa d'une édition, texte d'un courrier. Enregistrer
''' lève SaveRTF avec le texte, que l'appelant enregistre ; TextRTF rend le texte en cours.
''' MaxWidth / MaxHeight donnent la taille (en points d'écran) de la zone du texte sur l'édition.
''' </summary>
Public Class frmEditeurRTF
    Inherits System.Windows.Forms.Form

    ''' <summary>Levé par Enregistrer, avec le texte RTF saisi.</summary>
    Public Event SaveRTF(ByVal textRTF As String)

    Friend WithEvents tsOutils As ToolStrip
    Friend WithEvents rtbTexte As RichTextBox
    Friend WithEvents cmdEnregistrer As Button
    Friend WithEvents cmdFermer As Button

    Public Sub New()
        tsOutils = New ToolStrip
        rtbTexte = New RichTextBox
        cmdEnregistrer = New Button
        cmdFermer = New Button
        Me.SuspendLayout()
        tsOutils.Items.Add(New ToolStripButton("G", Nothing, AddressOf Gras_Click) With {.Font = New Font("Tahoma", 9, FontStyle.Bold), .ToolTipText = "Gras"})
        tsOutils.Items.Add(New ToolStripButton("I", Nothing, AddressOf Italique_Click) With {.Font = New Font("Tahoma", 9, FontStyle.Italic), .ToolTipText = "Italique"})
        tsOutils.Items.Add(New ToolStripButton("S", Nothing, AddressOf Souligne_Click) With {.Font = New Font("Tahoma", 9, FontStyle.Underline), .ToolTipText = "Souligné"})
        tsOutils.Items.Add(New ToolStripSeparator)
        tsOutils.Items.Add(New ToolStripButton("Gauche", Nothing, Sub() rtbTexte.SelectionAlignment = HorizontalAlignment.Left))
        tsOutils.Items.Add(New ToolStripButton("Centré", Nothing, Sub() rtbTexte.SelectionAlignment = HorizontalAlignment.Center))
        tsOutils.Items.Add(New ToolStripButton("Droite", Nothing, Sub() rtbTexte.SelectionAlignment = HorizontalAlignment.Right))
        rtbTexte.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        rtbTexte.Location = New Point(8, 32)
        rtbTexte.Size = New Size(544, 280)
        cmdEnregistrer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdEnregistrer.Location = New Point(380, 320)
        cmdEnregistrer.Size = New Size(84, 26)
        cmdEnregistrer.Text = "Enregistrer"
        cmdFermer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdFermer.DialogResult = DialogResult.Cancel
        cmdFermer.Location = New Point(468, 320)
        cmdFermer.Size = New Size(84, 26)
        cmdFermer.Text = "Fermer"
        Me.ClientSize = New Size(560, 354)
        Me.Controls.Add(rtbTexte)
        Me.Controls.Add(cmdEnregistrer)
        Me.Controls.Add(cmdFermer)
        Me.Controls.Add(tsOutils)
        Me.CancelButton = cmdFermer
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Editeur de texte"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>Ouvre l'éditeur sur un texte RTF (vide si Nothing ou DBNull).</summary>
    Public Sub New(ByVal TexteRTF As Object)
        Me.New()
        Me.TextRTF = IIf(TexteRTF Is Nothing OrElse IsDBNull(TexteRTF), "", TexteRTF)
    End Sub

#Region " Propriétés "

    ''' <summary>Le texte en cours, au format RTF (un texte simple est accepté).</summary>
    Public Property TextRTF() As String
        Get
            Return rtbTexte.Rtf
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = ""
            If value.StartsWith("{\rtf") Then rtbTexte.Rtf = value Else rtbTexte.Text = value
        End Set
    End Property

    ''' <summary>Largeur de la zone du texte.</summary>
    Public Property MaxWidth() As Integer
        Get
            Return rtbTexte.Width
        End Get
        Set(ByVal value As Integer)
            Me.ClientSize = New Size(Me.ClientSize.Width + value - rtbTexte.Width, Me.ClientSize.Height)
        End Set
    End Property

    ''' <summary>Hauteur de la zone du texte.</summary>
    Public Property MaxHeight() As Integer
        Get
            Return rtbTexte.Height
        End Get
        Set(ByVal value As Integer)
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + value - rtbTexte.Height)
        End Set
    End Property

#End Region

#Region " Evènements "

    Private Sub cmdEnregistrer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEnregistrer.Click
        RaiseEvent SaveRTF(rtbTexte.Rtf)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Gras_Click(ByVal sender As Object, ByVal e As EventArgs)
        BasculerStyle(FontStyle.Bold)
    End Sub

    Private Sub Italique_Click(ByVal sender As Object, ByVal e As EventArgs)
        BasculerStyle(FontStyle.Italic)
    End Sub

    Private Sub Souligne_Click(ByVal sender As Object, ByVal e As EventArgs)
        BasculerStyle(FontStyle.Underline)
    End Sub

    ' Met ou ôte le style sur le texte sélectionné.
    Private Sub BasculerStyle(ByVal Style As FontStyle)
        Dim f As Font = IIf(rtbTexte.SelectionFont Is Nothing, rtbTexte.Font, rtbTexte.SelectionFont)
        rtbTexte.SelectionFont = New Font(f, f.Style Xor Style)
    End Sub

#End Region

End Class
