' Wraps one XML file on disk, addressed by XPath, so callers can read, add, change, remove and
' count elements without handling XmlDocument themselves. Each instance method reloads the file,
' works on a fresh document and saves it again, so the file is the only state kept between calls.
' The constructor creates an empty file when none exists, and CreateRoot must write a root element
' before the element methods can load it; until then, loading fails and the error is reported or a
' default value is returned. Shared helpers read and write whole files through a DataSet, retrying
' while the file is locked by another process.
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports System.Windows.Forms

''' <summary>
''' Gestion des fichiers XML
''' </summary>
Public Class XML
    ''' <summary>
    ''' Path of the file that every instance method loads and saves, set once by the constructor.
    ''' </summary>
    Private _FileName As String

#Region " Constructeur"
    Public Sub New(ByVal FileName As String)
        ' File.Create leaves a zero-length file, which XmlDocument cannot load, so CreateRoot is
        ' needed next.
        If Not File.Exists(FileName) Then CreateNewFile(FileName)
        _FileName = FileName
    End Sub
#End Region

#Region " Créer la racine"
    ''' <summary>
    ''' Créer la racine du fichier
    ''' </summary>
    Public Sub CreateRoot(ByVal Racine As String)
        Try
            Dim Doc As New XmlDocument()
            ' Replaces whatever the file held with a declaration and an empty root; Save then
            ' writes the file in the ISO-8859-1 encoding named in the declaration.
            Doc.LoadXml("<?xml version='1.0' encoding='ISO-8859-1'?><" + Racine + "></" + Racine + ">")
            Doc.Save(_FileName)
        Catch ex As Exception
            MsgBox("Erreur dans la création de la racine : " & ex.Message)
        End Try
    End Sub
#End Region

#Region " Ajouter un élément"
    ''' <summary>
    ''' Ajout d'un noeud 
    ''' </summary>
    Public Sub AddElement(ByVal Path As String, ByVal Nom As String, ByVal Valeur As String)
        Try
            Dim Doc As New XmlDocument
            Dim oNoeud As XmlNode
            Dim NewElement As XmlElement
            Doc.Load(_FileName)
            ' SelectSingleNode takes the first match; if nothing matches, oNoeud is Nothing and
            ' AppendChild throws into the message box.
            oNoeud = Doc.SelectSingleNode(Path)
            NewElement = Doc.CreateElement(Nom)

            NewElement.InnerText = Valeur
            oNoeud.AppendChild(NewElement)
            Doc.Save(_FileName)
        Catch ex As Exception
            MsgBox("Erreur dans la création de l'élément XML : " & ex.Message)
        End Try
    End Sub

    Public Sub AddElement(ByVal Path As String, ByVal Nom As String, ByVal Valeur As String, ByVal Position As Integer)
        Try
            Dim Doc As New XmlDocument
            Dim root As XmlElement
            Dim oNoeud As XmlNode
            Doc.Load(_FileName)
            ' Position is a 0-based index into every match of Path across the whole document, not
            ' only among siblings.
            oNoeud = Doc.SelectNodes(Path)(Position)
            root = Doc.CreateElement(Nom)
            root.InnerText = Valeur
            oNoeud.AppendChild(root)
            Doc.Save(_FileName)
        Catch ex As Exception
            MsgBox("Erreur dans la création de l'élément XML : " & ex.Message)
        End Try
    End Sub
#End Region

#Region " Ajouter une liste de sélément"
    Public Sub AddElement(ByVal Path As String, ByVal hTab As Hashtable)
        Try
            Dim Doc As New XmlDocument
            Dim root As XmlElement
            Doc.Load(_FileName)
            Dim ccc = ""
            ' Only the first slash splits the path: for "Root/Item", an empty Item element is
            ' appended under the node matching "Root".
            If Path.Contains("/") Then
                Dim iSplash As Integer = Path.IndexOf("/")
                ccc = Path.Substring(iSplash + 1)
                root = Doc.CreateElement(ccc)
                root.InnerText = String.Empty
                Dim oNode As XmlNode = Doc.SelectSingleNode(Path.Substring(0, iSplash))
                oNode.AppendChild(root)
            End If

            ' Takes the last node matching Path, which is the element just appended above when the
            ' path had a slash, so the new children go under that fresh element.
            Dim oNoeud As XmlNode = Doc.SelectNodes(Path).Item(Doc.SelectNodes(Path).Count - 1)
            Dim key As String
            ' Each Hashtable entry becomes a child named after its key with its value as text; the
            ' children follow the Hashtable's enumeration order, which is not the insertion order.
            For Each key In hTab.Keys
                root = Doc.CreateElement(key)
                root.InnerText = hTab(key)
                oNoeud.AppendChild(root)
            Next
            Doc.Save(_FileName)
            Doc = Nothing
        Catch ex As Exception
            MessageBox.Show("Erreur dans la création de l'élément XML : " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " Compter le nombre d'éléments"
    Public Function CountElements(ByVal Path As String) As Integer
        ' Gives 0 when Path matches nothing and -1 when the file cannot be loaded, so callers can
        ' tell the two apart.
        CountElements = 0
        Try
            Dim Doc As New XmlDocument
            Doc.Load(_FileName)
            CountElements = Doc.SelectNodes(Path).Count
        Catch ex As Exception
            CountElements = -1
        End Try
    End Function
#End Region

#Region " Retourner une collection d'élément"
    Public Function GetElements(ByVal TableName As String) As DataRow()
        Try
            Dim ds As New DataSet
            ' ReadXml infers a table for each repeated element name, so TableName is the name of a
            ' repeated element rather than a path.
            ds.ReadXml(_FileName)
            Dim dt As DataTable = ds.Tables(TableName)
            GetElements = dt.Select()
            ds = Nothing
        Catch ex As Exception
            ' Only a parse error whose message contains this French text about unclosed elements
            ' is shown to the user; every other failure, including an unknown table name, silently
            ' returns Nothing.
            If ex.Message.Contains("Les éléments suivants ne sont pas fermés") Then
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Return Nothing
        End Try
    End Function
#End Region

#Region " Retourner une valeur d'élément"
    Public Function GetElementValue(ByVal Path As String, ByVal Position As Integer) As String
        GetElementValue = ""
        Try
            Dim Doc As New XmlDocument
            Doc.Load(_FileName)
            ' Reads the first child of the Position-th match; for an element holding only text,
            ' that child is the text node, so its text is returned.
            If Not Doc.SelectNodes(Path)(Position).FirstChild Is Nothing Then
                GetElementValue = Doc.SelectNodes(Path)(Position).FirstChild.InnerText
            End If
            Doc = Nothing
        Catch ex As Exception
            GetElementValue = ""
        End Try
    End Function

#End Region

#Region " Supprimer un element"
    Public Sub DeleteElement(ByVal Path As String, ByVal Nom As String, ByVal Position As Integer)
        Try
            Dim Doc As New XmlDocument
            Doc.Load(_FileName)
            ' The Position-th match of Path/Nom must be a child of the first node matching Path,
            ' otherwise RemoveChild throws and the error is shown.
            Dim oNoeud As XmlNode = Doc.SelectSingleNode(Path)
            Dim myElement As XmlElement = Doc.SelectNodes(Path & "/" & Nom)(Position)
            oNoeud.RemoveChild(myElement)
            Doc.Save(_FileName)
        Catch ex As Exception
            MsgBox("Erreur dans la suppression de l'élément : " & ex.Message)
        End Try
    End Sub
#End Region

#Region " Retourner l'index d'un element"
    Public Function GetIndexOfElement(ByVal Path As String, ByVal Valeur As String) As Integer
        ' Starts at -1 so the first increment gives 0, which makes the result a 0-based index into
        ' the matches of Path.
        GetIndexOfElement = -1
        Try
            Dim Doc As New XmlDocument
            Doc.Load(_FileName)

            Dim oRoot As XmlElement
            Dim oNodelist As XmlNodeList = Doc.SelectNodes(Path)
            Dim Element As Boolean = False
            For Each oRoot In oNodelist
                GetIndexOfElement += 1
                If oRoot.InnerText = Valeur Then
                    Element = True
                    Exit For
                End If
            Next
            ' Resets to -1 when no match was found, because the loop leaves the counter at the
            ' number of nodes minus one.
            If Not Element Then GetIndexOfElement = -1

        Catch ex As Exception
            MsgBox("Erreur de retour de l'index : " & ex.Message)
            GetIndexOfElement = -1
        End Try
    End Function
#End Region

#Region " Modifier un élément"
    Public Sub UpdateElement(ByVal Path As String, ByVal Nom As String, ByVal Position As Integer, ByVal Valeur As String)
        Try
            Dim Doc As New XmlDocument
            Doc.Load(_FileName)
            Dim oParent As XmlNode = Doc.SelectNodes(Path)(Position)
            ' The same Position indexes both the parent list and the list of Nom children across
            ' the document, which lines up when each parent holds one Nom child.
            Dim oChild As XmlElement = Doc.SelectNodes(Path & "/" & Nom)(Position)
            ' A new element replaces the old one, so any attributes or child elements of the old
            ' Nom element are dropped.
            Dim root As XmlElement = Doc.CreateElement(Nom)
            root.InnerText = Valeur
            oParent.ReplaceChild(root, oChild)
            Doc.Save(_FileName)
        Catch ex As Exception
            MsgBox("Erreur dans la modification de l'élément : " & ex.Message)
        End Try
    End Sub
#End Region

#Region " Créer le fichier"
    Private Sub CreateNewFile(ByVal FileName As String)
        Try
            File.Create(FileName).Close()
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region " Charger un fichier XML dans un datatset"
    Public Shared Function ChargerFichierXmlDansDataSet(ByVal sFichierXML As String) As DataSet

        Dim ds As New DataSet
        ' Counts attempts: an IOException, such as a file held by another process, is retried
        ' after 500 ms up to the ninth attempt, and the tenth failure is rethrown, giving at most
        ' 4.5 seconds of waiting.
        Dim iTentative As Integer = 0
        While True
            Try
                iTentative += 1
                ds.ReadXml(sFichierXML)
                Exit While
            Catch ex As IOException
                If iTentative > 0 AndAlso iTentative < 10 Then
                    System.Threading.Thread.Sleep(500)
                    Continue While
                End If
                Throw ex
            End Try
        End While

        If ds Is Nothing Then Throw New Exception("Erreur de lecture du fichier XML")

        Return ds
    End Function
#End Region

#Region " Sauver un fichier XML depuis un dataset"
    Public Shared Sub SauverFichierXmlDepuisDataSet(ByVal ds As DataSet, ByVal sFichierXML As String)
        ' Same retry rule as the load helper: up to ten attempts, 500 ms apart, and only
        ' IOException is retried.
        Dim iTentative As Integer = 0
        While True
            Try
                iTentative += 1
                ds.WriteXml(sFichierXML)
                Exit While
            Catch ex As IOException
                If iTentative > 0 AndAlso iTentative < 10 Then
                    System.Threading.Thread.Sleep(500)
                    Continue While
                End If
                Throw ex
            End Try
        End While

        If ds Is Nothing Then Throw New Exception("Erreur d'écriture du fichier XML")
    End Sub
#End Region

    ''' <summary>
    ''' Reads a key/value table and reports whether appli is enabled, either through its own reader
    ''' flag or through an active GRIDPIC entry.
    ''' </summary>
    Public Shared Function IsEvrotecPourAppli(ByVal sFichierEVROTEC As String, ByVal appli As Integer) As Boolean

        Dim ds As New DataSet
        ' This read sits outside the Try, so a missing or unreadable file raises an exception to
        ' the caller instead of returning False.
        ds.ReadXml(sFichierEVROTEC)
        Try
            Dim rows As DataRow() = Nothing
            Select Case appli
                Case 1 'SELF
                    rows = ds.Tables(0).Select("key = 'bSelfLecteurRS232'")
                    Exit Select
                Case 3 'CFT
                    rows = ds.Tables(0).Select("key = 'bCFTLecteurRS232'")
                    Exit Select
                Case 17 'KSK ou ESP
                    ' Case 17 sets no flag row, so only the GRIDPIC scan below can return True for
                    ' it.
                    Exit Select
                Case 20 'KSK
                    rows = ds.Tables(0).Select("key = 'bKSKLecteurRS232'")
                    Exit Select
            End Select
            If rows IsNot Nothing AndAlso rows.Length > 0 AndAlso rows(0)("value") = "True" Then
                Return True
            End If

            ' peut être de type gridpictureXApplication

            For Each dr As DataRow In ds.Tables(0).Rows
                ' For example, a GRIDPIC2_APPLICATION row whose value equals appli leads to a
                ' lookup of GRIDPIC2_ACTIVE, and True is returned only when exactly one such row
                ' exists and its value is 1.
                If dr("key").ToString.StartsWith("GRIDPIC") AndAlso dr("key").ToString.EndsWith("_APPLICATION") AndAlso dr("value") = appli Then
                    Dim oGridActive As DataRow() = ds.Tables(0).Select("key = '" & dr("key").ToString.Replace("_APPLICATION", "_ACTIVE").Replace("'", "''") & "'")
                    If oGridActive.Length = 1 AndAlso oGridActive(0)("value") = 1 Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

#Region " Fermer les balises XML ouvertes mais non fermées"
    ''' <summary>Fermer les balises XML ouvertes</summary>
    ''' <example>
    ''' <RacineFerme>
    '''  <Balise1>
    '''  </Balise1>
    '''  <Balise2>
    '''  </Balise2>
    ''' </RacineFerme>
    ''' <RacineOuverte>
    '''  <Balise1Ouvert>
    '''  </Balise1Ouvert>
    '''	 <Balise2Ouvert>
    ''' </Exemple>
    Private Function FermerBalisesResteesOuvertes() As Integer
        ' Appends closing tags for elements left open at the end of the file and returns how many
        ' were added, or 0 on error.
        Try
            ' On lit le fichier
            Dim sContenuFichierXML As String = System.IO.File.ReadAllText(_FileName)

            Dim i As Integer = 0
            Dim sBaliseEnCours As String = ""
            ' Acts as a stack: open tags are kept most recent first, separated by semicolons.
            Dim sBalisesOuvertes As String = ""

            ' On parcourt le fichier caractère par caractère
            While i < sContenuFichierXML.Length - 1
                ' Si on est au début d'une balise, on la reconnaît
                If sContenuFichierXML(i) = "<" Then
                    sBaliseEnCours = ""
                    ' We are at the beginning (or ending) of a tag.
                    Do While sContenuFichierXML(i) <> ">" AndAlso i < sContenuFichierXML.Length - 1
                        sBaliseEnCours &= sContenuFichierXML(i)
                        i += 1
                        ' On a la balise en entier
                    Loop
                    ' The inner loop stops on the '>' without copying it, so it is added here; the
                    ' outer loop's increment then moves past it.
                    sBaliseEnCours &= ">"

                    ' Si c'est une declaration XML, on ne va pas plus loin
                    If sBaliseEnCours.StartsWith("<?") Then Continue While

                    ' Si c'est une balise fermante
                    If sBaliseEnCours.StartsWith("</") Then
                        ' Si on a une balise fermante, sa correspondante ouvrante doit
                        ' etre la première de la liste des balises ouvertes. On teste cela,
                        ' et si oui, on l'enleve de la liste
                        If sBalisesOuvertes.Substring(0, sBaliseEnCours.Length - 1) = sBaliseEnCours.Replace("</", "<") Then
                            sBalisesOuvertes = sBalisesOuvertes.Substring(sBaliseEnCours.Length)
                        End If
                    Else
                        ' Ici c'est une balise ouvrante. On regarde si elle est fermée immédiatement
                        ' (genre <tabla></tabla>), et dans ce cas on n'en tient pas compte, sinon on l'ajoute a la liste.
                        If sBaliseEnCours.EndsWith("/>") Then Continue While ' Balise ouvrante auto-fermante

                        ' On ajoute la balise dans la liste, avec un séparateur
                        If sBalisesOuvertes.Length > 0 Then
                            sBalisesOuvertes = sBaliseEnCours & ";" & sBalisesOuvertes
                        Else
                            sBalisesOuvertes = sBaliseEnCours
                        End If
                    End If
                End If
                i += 1
            End While

            ' If there's opened tags, they are left. We close them.
            If sBalisesOuvertes.Length > 0 Then
                ' Because the stack is most recent first, innermost tags are closed first:
                ' "<B>;<A>" writes "</B>" and then "</A>" and returns 2.
                Dim aBalisesAFermer As String() = sBalisesOuvertes.Split(";")

                ' On ecrit à la fin du fichier la fermeture les balises ouvertes
                Dim sw As New System.IO.StreamWriter(_FileName, True)
                For Each sBaliseAFermer As String In aBalisesAFermer
                    Dim sBaliseFermante = sBaliseAFermer.Replace("<", "</")
                    sw.Write(sBaliseFermante & ControlChars.CrLf)
                Next
                sw.Flush()
                sw.Close()

                Return aBalisesAFermer.Length
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region
End Class
