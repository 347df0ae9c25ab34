' Defines the disk batch kinds and output formats, turns the batch kind into an SQL filter on
' TSC_DiskTG, and manages the SEPA payment numbering for host rows. InitInfosSepa reuses numbers
' already stored on matching host rows, or asks Sepa.GetSepaNumPourXml for new ones and writes
' them back onto those rows. A UTF-8 encoding subclass reports its names in upper case for SEPA
' files.
Imports System.Data
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports PassePartoutV3
Imports System.Environment
Imports EasyMSSQL_DLL

Partial Public Class DiskTG

    ''' <summary>
    ''' Batch kinds that GetWhereCondition maps to TSC_DiskTG filters; Remboursement has the same
    ''' value as RemboursementCaution, so both select the same rows.
    ''' </summary>
    Enum TypeDiskTG
        RemboursementSolde
        RemboursementCaution
        RemboursementELRETRA
        PaiementSepareELRETRA
        PrelevementELRETRA
        Prelevement
        ' Nom employé par 027 (autre version de l'énumération)
        Remboursement = RemboursementCaution
    End Enum

    Enum FormatDiskTG
        GFC
        BDF
        CFONB160
        SEPA
    End Enum


#Region "Where Condition"
    ''' <summary>
    ''' Returns a fragment whose every condition starts with " AND", so it must be appended after an
    ''' existing WHERE clause; the kind comes from the shared _TypeDisk field.
    ''' </summary>
    Private Function GetWhereCondition() As String
        Dim sCdt As String = ""

        ' Prelevement and PrelevementELRETRA both require DiskTG_Prelevement and differ only on
        ' whether Creance_Id is null; the other kinds exclude prélèvement rows.
        Select Case _TypeDisk
            Case TypeDiskTG.RemboursementSolde
                sCdt &= " AND TSC_DiskTG.Caution_Id IS Null "
                sCdt &= " AND TSC_DiskTG.Creance_Id IS Null "
                sCdt &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.RemboursementCaution
                sCdt &= " AND TSC_DiskTG.Caution_Id IS NOT Null "
                sCdt &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.RemboursementELRETRA
                sCdt &= " AND TSC_DiskTG.Creance_Id IS NOT Null "
                sCdt &= " AND TSC_DiskTG.TypeAvance_Id IS NOT NULL "
                sCdt &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.PaiementSepareELRETRA
                sCdt &= " AND TSC_DiskTG.Creance_Id IS NOT Null "
                sCdt &= " AND TSC_DiskTG.Source_Id IS NOT NULL "
                sCdt &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.Prelevement
                sCdt &= " AND TSC_DiskTG.Creance_Id IS Null "
                sCdt &= " AND TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.PrelevementELRETRA
                sCdt &= " AND TSC_DiskTG.Creance_Id IS NOT Null "
                sCdt &= " AND TSC_DiskTG.DiskTG_Prelevement "
        End Select

        Return sCdt
    End Function
#End Region

#Region "Prélèvement SEPA Initialisation des informations"

    ''' <summary>
    ''' Gives the host rows matching the FRST flag one shared set of SEPA numbers through the ByRef
    ''' parameters. It returns False on a numbering refusal or an exception, and the caller should
    ''' not build the file then.
    ''' </summary>
    Private Function InitInfosSepa(ByVal drEtab As DataRow, ByVal rowsHote As DataRow(), ByVal bPrelev As Boolean, ByVal bPrelevSepaFRST As Boolean, ByRef iNumReglement As Integer, ByRef iJour As Integer, ByRef iNumDuJour As Integer) As Boolean
        Try
            For Each drHote As DataRow In rowsHote
                ' Only rows whose DiskTG_Sepa_SDD_Frst equals bPrelevSepaFRST count, so FRST and
                ' non-FRST rows keep separate numbering. The first matching row that already has a
                ' number wins.
                If (bPrelevSepaFRST AndAlso drHote("DiskTG_Sepa_SDD_Frst")) OrElse (Not bPrelevSepaFRST AndAlso Not drHote("DiskTG_Sepa_SDD_Frst")) Then
                    If Not IsDBNull(drHote("DiskTG_Sepa_NumReglement")) Then
                        iNumReglement = drHote("DiskTG_Sepa_NumReglement")
                        iJour = drHote("DiskTG_Sepa_Jour")
                        iNumDuJour = drHote("DiskTG_Sepa_NumDuJour")
                        Return True
                    End If
                End If
            Next

            ' Builds the last two year digits followed by the three-digit day of the year, then
            ' converts the text to an Integer, which drops any leading zero.
            iJour = Now.Year.ToString.Substring(2) & Now.DayOfYear.ToString("000")
            If Not Sepa.GetSepaNumPourXml(bPrelev, iJour, iNumReglement, iNumDuJour) Then
                Return False

            Else
                ' Stores the new numbers on every matching row so a later call reuses them instead
                ' of asking for new ones.
                For Each drHote As DataRow In rowsHote
                    If (bPrelevSepaFRST AndAlso drHote("DiskTG_Sepa_SDD_Frst")) OrElse (Not bPrelevSepaFRST AndAlso Not drHote("DiskTG_Sepa_SDD_Frst")) Then
                        drHote("DiskTG_Sepa_NumReglement") = iNumReglement
                        drHote("DiskTG_Sepa_Jour") = iJour
                        drHote("DiskTG_Sepa_NumDuJour") = iNumDuJour
                    End If
                Next
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show("Erreur lors de l'initialisation des informations propres au SEPA." & vbCrLf & vbCrLf & "Détail :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "Prélèvement SEPA DisktTG create Document XML"

    ''' <summary>
    ''' Holds two XML documents, each with its own payment number.
    ''' </summary>
    Private Structure InfosFichierSepa
        Public bPrelevement As Integer
        Public oDoc As Xml.XmlDocument
        Public oDoc2 As Xml.XmlDocument
        Public iNumReglement As Integer
        Public iNumReglement2 As Integer
    End Structure

#End Region

End Class

#Region "Compatibilité Format SEPA"
''' <summary>
''' UTF8Encoding whose EncodingName and WebName come back in upper case, so anything that prints
''' WebName, such as an XML declaration written with this encoding, shows "UTF-8".
''' </summary>
Public Class MyUTF8EncodingMajuscule
    Inherits Text.UTF8Encoding

    Public Sub New(ByVal encoderShouldEmitUTF8Identifier As Boolean)
        MyBase.New(encoderShouldEmitUTF8Identifier)
    End Sub

    Public Overrides ReadOnly Property EncodingName() As String
        Get
            Return MyBase.EncodingName.ToUpper
        End Get
    End Property

    Public Overrides ReadOnly Property WebName() As String
        Get
            Return MyBase.WebName.ToUpper
        End Get
    End Property
End Class
#End Region
