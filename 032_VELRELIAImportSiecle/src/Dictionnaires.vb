''' <summary>
''' Keeps one shared table of regime labels, built on the first read of Regimes and reused
''' afterwards. Each key is one spelling of a regime, and its value is a comma-separated list of the
''' spellings it is treated as matching. Food-regime keys come first, then the boarding keys INTERN
''' and EXTERN.
''' </summary>
Public Class Dictionnaires

    '-------------------------------------------------------------------
    ' VARIABLES
    '-------------------------------------------------------------------

    Private Shared _Regimes As Generic.Dictionary(Of String, String) = Nothing

    '-------------------------------------------------------------------
    ' PRPRIETES
    '-------------------------------------------------------------------

    Public Shared ReadOnly Property Regimes() As Generic.Dictionary(Of String, String)
        Get
            ' Building the table is deferred to the first read. Later reads return the same
            ' instance, and because the property only stops the reference from being replaced, any
            ' caller that changes the dictionary changes it for every later caller.
            If _Regimes Is Nothing Then
                ' The default comparer is case-sensitive, so "dp" will not find the "DP" key. Add
                ' throws ArgumentException on a repeated key, so a duplicate added below makes the
                ' first read fail.
                _Regimes = New Generic.Dictionary(Of String, String)

                ' 1. Bloc regime nourriture
                _Regimes.Add("DP DAN", "DP,Demi-Pensionnaire,DPDAN,DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                ' Generic half-board keys map to the same 23 tokens: DP, Demi-Pensionnaire, the
                ' other DAN spelling, and the ten 5-day and ten 4-day spellings. The 3-, 2- and
                ' 1-day spellings are not among them.
                _Regimes.Add("DPDAN", "DP,Demi-Pensionnaire,DP DAN,DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                _Regimes.Add("DP", "DP,Demi-Pensionnaire,DP DAN,DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                _Regimes.Add("Demi-Pensionnaire", "DP,Demi-Pensionnaire,DP DAN,DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                _Regimes.Add("DemiPensionnaire", "DP,Demi-Pensionnaire,DP DAN,DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")

                ' 5 J
                _Regimes.Add("DP 5J", "DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP,Demi-Pensionnaire")
                ' 5-day lists hold 12 tokens: the ten 5-day spellings plus the generic DP and
                ' Demi-Pensionnaire. For example, splitting the value of "DP 5" on commas gives
                ' "DP" as its eleventh token.
                _Regimes.Add("DP 5 J", "DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP,Demi-Pensionnaire")
                _Regimes.Add("DP 5", "DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP,Demi-Pensionnaire")
                _Regimes.Add("DP5J", "DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP,Demi-Pensionnaire")
                _Regimes.Add("DP5 J", "DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP,Demi-Pensionnaire")
                _Regimes.Add("DP5", "DP 5J,DP 5 J,DP5,DP5J,DP5JOURS,DP 5JOURS,DP 5 JOURS,DP5JOUR,DP 5JOUR,DP 5 JOUR,DP,Demi-Pensionnaire")

                ' 4 J
                _Regimes.Add("DP 4J", "DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                ' 4-day lists hold only their ten own spellings, with no generic DP. Splitting the
                ' value of "DP 4" gives no "DP" token, unlike the 5-day block. The 3-, 2- and
                ' 1-day blocks follow the same pattern.
                _Regimes.Add("DP 4 J", "DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                _Regimes.Add("DP 4", "DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                _Regimes.Add("DP4J", "DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                _Regimes.Add("DP4 J", "DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")
                _Regimes.Add("DP4", "DP 4J,DP 4 J,DP4,DP4J,DP4JOURS,DP 4JOURS,DP 4 JOURS,DP4JOUR,DP 4JOUR,DP 4 JOUR")

                ' 3 J
                _Regimes.Add("DP 3J", "DP 3J,DP 3 J,DP3,DP3J,DP3JOURS,DP 3JOURS,DP 3 JOURS,DP3JOUR,DP 3JOUR,DP 3 JOUR")
                _Regimes.Add("DP 3 J", "DP 3J,DP 3 J,DP3,DP3J,DP3JOURS,DP 3JOURS,DP 3 JOURS,DP3JOUR,DP 3JOUR,DP 3 JOUR")
                _Regimes.Add("DP 3", "DP 3J,DP 3 J,DP3,DP3J,DP3JOURS,DP 3JOURS,DP 3 JOURS,DP3JOUR,DP 3JOUR,DP 3 JOUR")
                _Regimes.Add("DP3J", "DP 3J,DP 3 J,DP3,DP3J,DP3JOURS,DP 3JOURS,DP 3 JOURS,DP3JOUR,DP 3JOUR,DP 3 JOUR")
                _Regimes.Add("DP3 J", "DP 3J,DP 3 J,DP3,DP3J,DP3JOURS,DP 3JOURS,DP 3 JOURS,DP3JOUR,DP 3JOUR,DP 3 JOUR")
                _Regimes.Add("DP3", "DP 3J,DP 3 J,DP3,DP3J,DP3JOURS,DP 3JOURS,DP 3 JOURS,DP3JOUR,DP 3JOUR,DP 3 JOUR")

                ' 2 J
                _Regimes.Add("DP 2J", "DP 2J,DP 2 J,DP2,DP2J,DP2JOURS,DP 2JOURS,DP 2 JOURS,DP2JOUR,DP 2JOUR,DP 2 JOUR")
                _Regimes.Add("DP 2 J", "DP 2J,DP 2 J,DP2,DP2J,DP2JOURS,DP 2JOURS,DP 2 JOURS,DP2JOUR,DP 2JOUR,DP 2 JOUR")
                _Regimes.Add("DP 2", "DP 2J,DP 2 J,DP2,DP2J,DP2JOURS,DP 2JOURS,DP 2 JOURS,DP2JOUR,DP 2JOUR,DP 2 JOUR")
                _Regimes.Add("DP2J", "DP 2J,DP 2 J,DP2,DP2J,DP2JOURS,DP 2JOURS,DP 2 JOURS,DP2JOUR,DP 2JOUR,DP 2 JOUR")
                _Regimes.Add("DP2 J", "DP 2J,DP 2 J,DP2,DP2J,DP2JOURS,DP 2JOURS,DP 2 JOURS,DP2JOUR,DP 2JOUR,DP 2 JOUR")
                _Regimes.Add("DP2", "DP 2J,DP 2 J,DP2,DP2J,DP2JOURS,DP 2JOURS,DP 2 JOURS,DP2JOUR,DP 2JOUR,DP 2 JOUR")

                ' 1 J
                _Regimes.Add("DP 1J", "DP 1J,DP 1 J,DP1,DP1J,DP1JOURS,DP 1JOURS,DP 1 JOURS,DP1JOUR,DP 1JOUR,DP 1 JOUR")
                _Regimes.Add("DP 1 J", "DP 1J,DP 1 J,DP1,DP1J,DP1JOURS,DP 1JOURS,DP 1 JOURS,DP1JOUR,DP 1JOUR,DP 1 JOUR")
                _Regimes.Add("DP 1", "DP 1J,DP 1 J,DP1,DP1J,DP1JOURS,DP 1JOURS,DP 1 JOURS,DP1JOUR,DP 1JOUR,DP 1 JOUR")
                _Regimes.Add("DP1J", "DP 1J,DP 1 J,DP1,DP1J,DP1JOURS,DP 1JOURS,DP 1 JOURS,DP1JOUR,DP 1JOUR,DP 1 JOUR")
                _Regimes.Add("DP1 J", "DP 1J,DP 1 J,DP1,DP1J,DP1JOURS,DP 1JOURS,DP 1 JOURS,DP1JOUR,DP 1JOUR,DP 1 JOUR")
                _Regimes.Add("DP1", "DP 1J,DP 1 J,DP1,DP1J,DP1JOURS,DP 1JOURS,DP 1 JOURS,DP1JOUR,DP 1JOUR,DP 1 JOUR")

                ' 2. Bloc regime hébergement
                _Regimes.Add("INTERN", "Interne,INT,Pensionnaire,PEN")
                _Regimes.Add("EXTERN", "Externe,EXT")

            End If
            ' Later reads skip the If block and return the table that already exists, whatever
            ' changes callers have made to it.
            Return _Regimes
        End Get
    End Property

End Class
