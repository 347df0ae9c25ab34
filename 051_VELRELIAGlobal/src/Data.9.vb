' Loads two sets of reference data. The first function inserts a fixed list of establishment rows
' through V51_InsererEtabTeneurCompte, one row per call. The second fills TSC_HoteSepa from
' TSF_Hote, carries over an id counter, then gives a new RUM to each host with a TSC_HoteRib row
' that has HoteRib_AutorisePrelev set. Both are Shared members of the partial Data class and stop
' at the first failed step with False, without undoing rows already written. Database work goes
' through BDD, which reports errors via ErrorMessage; RUM creation and assignment go through Sepa.
Option Strict Off
Option Explicit On

Partial Public Class Data


    ' Fonction de remplissage de la table TS_EtabTeneurCompte
    Public Shared Function V51_RemplirTableEtabTeneurCompte() As Boolean
        ' Each call passes a name, a dashed account string, an 11-character code and a
        ' seven-character code. The If Not ... Return False block repeats for every entry, so the
        ' function succeeds only when every insertion reports True. To add an establishment, add
        ' another three-line block of the same form before the final Return True.
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'AIN", "FR35-3000-1002-24A0-1400-0000-024", "BDFEFRPPCCT", "0010000") Then
            ' Returning here skips every later entry. Rows already inserted by earlier calls are
            ' not removed by this function, so a failure part-way leaves the table partly filled
            ' and the caller only sees False.
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'AISNE", "FR97-3000-1004-55A0-2400-0000-002", "BDFEFRPPCCT", "0020000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'ALLIER", "FR96-3000-1005-78A0-3400-0000-048", "BDFEFRPPCCT", "0030000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES ALPES-DE-HAUTE-PROVENCE", "FR87-3000-1003-27A0-4400-0000-078", "BDFEFRPPCCT", "0040000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES HAUTES-ALPES", "FR13-3000-1004-08A0-5400-0000-075", "BDFEFRPPCCT", "0050000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES ALPES-MARITIMES", "FR58-3000-1005-96A0-6400-0000-019", "BDFEFRPPCCT", "0060000") Then
            Return False
        End If
        ' Names starting with RF come right after the entry whose fourth argument shares their
        ' first three characters, e.g. 0060000 then 0061000. The table order is simply call order;
        ' nothing here sorts or links the entries.
        If Not V51_InsererEtabTeneurCompte("RF DE GRASSE", "FR58-3000-1005-96B0-6000-0000-008", "BDFEFRPPCCT", "0061000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'ARDÈCHE", "FR52-3000-1006-55A0-7400-0000-055", "BDFEFRPPCCT", "0070000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES ARDENNES", "FR38-3000-1005-34A0-8400-0000-075", "BDFEFRPPCCT", "0080000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'ARIÈGE", "FR06-3000-1003-96A0-9400-0000-059", "BDFEFRPPCCT", "0090000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'AUBE", "FR41-3000-1008-44A1-0400-0000-080", "BDFEFRPPCCT", "0100000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'AUDE", "FR30-3000-1002-57A1-1400-0000-009", "BDFEFRPPCCT", "0110000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'AVEYRON", "FR13-3000-1006-99A1-2400-0000-023", "BDFEFRPPCCT", "0120000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DES BOUCHES-DU-RHÔNE", "FR09-3000-1005-12A1-3400-0000-063", "BDFEFRPPCCT", "0130000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE AIX-EN-PROVENCE", "FR88-3000-1001-07B1-3100-0000-079", "BDFEFRPPCCT", "0131000") Then
            Return False
        End If
        ' Several RF entries can follow the same entry: 0131000 and 0132000 both come after
        ' 0130000, each inserted as a separate, independent row.
        If Not V51_InsererEtabTeneurCompte("RF DE ARLES", "FR79-3000-1001-47B1-3300-0000-090", "BDFEFRPPCCT", "0132000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DU CALVADOS", "FR79-3000-1002-44A1-4400-0000-057", "BDFEFRPPCCT", "0140000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU CANTAL", "FR71-3000-1001-61A1-5400-0000-089", "BDFEFRPPCCT", "0150000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE CHARENTE", "FR20-3000-1001-29A1-6400-0000-035", "BDFEFRPPCCT", "0160000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE CHARENTE-MARITIME", "FR43-3000-1006-95A1-7400-0000-032", "BDFEFRPPCCT", "0170000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU CHER", "FR20-3000-1002-26A1-8400-0000-034", "BDFEFRPPCCT", "0180000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE CORRÈZE", "FR26-3000-1008-46A1-9400-0000-094", "BDFEFRPPCCT", "0190000") Then
            Return False
        End If
        ' This name uses the typographic apostrophe ’ rather than the ASCII ' seen in entries such
        ' as DDFiP DE L'AIN. Text searches or comparisons on these names cannot assume a single
        ' apostrophe character.
        If Not V51_InsererEtabTeneurCompte("DRFiP DE CÔTE D’OR", "FR83-3000-1003-34A2-1400-0000-013", "BDFEFRPPCCT", "0210000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE CÔTES-D’ARMOR", "FR61-3000-1007-12A2-2400-0000-017", "BDFEFRPPCCT", "0220000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA CREUSE", "FR05-3000-1004-22A2-3400-0000-050", "BDFEFRPPCCT", "0230000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA DORDOGNE", "FR42-3000-1006-24A2-4400-0000-075", "BDFEFRPPCCT", "0240000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DU DOUBS", "FR21-3000-1002-00A2-5400-0000-081", "BDFEFRPPCCT", "0250000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA DRÔME", "FR37-3000-1008-51A2-6400-0000-064", "BDFEFRPPCCT", "0260000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'EURE", "FR59-3000-1003-76A2-7400-0000-059", "BDFEFRPPCCT", "0270000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'EURE-ET-LOIR", "FR70-3000-1002-84A2-8400-0000-032", "BDFEFRPPCCT", "0280000") Then
            Return False
        End If
        ' Names are stored exactly as written: FINISTERE here has no accent, while ISÈRE or LOZÈRE
        ' further down keep theirs.
        If Not V51_InsererEtabTeneurCompte("DDFiP DU FINISTERE", "FR05-3000-1002-28A2-9400-0000-047", "BDFEFRPPCCT", "0290000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE QUIMPER", "FR33-3000-1006-64B2-9100-0000-058", "BDFEFRPPCCT", "0292000") Then
            Return False
        End If
        ' The fourth argument is not always numeric: 02A0000 and the next entry's 02B0000 contain
        ' letters. The value has to stay a string throughout and cannot be parsed as an integer.
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA CORSE-DU-SUD", "FR62-3000-1001-09A2-A400-0000-090", "BDFEFRPPCCT", "02A0000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA HAUTE-CORSE", "FR83-3000-1001-74A2-B400-0000-036", "BDFEFRPPCCT", "02B0000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU GARD", "FR28-3000-1006-00A3-0400-0000-044", "BDFEFRPPCCT", "0300000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA HAUTE-GARONNE", "FR75-3000-1008-33A3-1400-0000-089", "BDFEFRPPCCT", "0310000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU GERS", "FR45-3000-1001-58A3-2400-0000-077", "BDFEFRPPCCT", "0320000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA GIRONDE", "FR54-3000-1002-15A3-3400-0000-046", "BDFEFRPPCCT", "0330000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE L'HÉRAULT", "FR44-3000-1005-72A3-4400-0000-074", "BDFEFRPPCCT", "0340000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE L'ILLE-ET-VILAINE", "FR92-3000-1006-82A3-5400-0000-024", "BDFEFRPPCCT", "0350000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'INDRE", "FR55-3000-1002-86A3-6400-0000-095", "BDFEFRPPCCT", "0360000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'INDRE-ET-LOIRE", "FR30-3000-1008-39A3-7400-0000-093", "BDFEFRPPCCT", "0370000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'ISÈRE", "FR76-3000-1004-19A3-8400-0000-039", "BDFEFRPPCCT", "0380000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE VIENNE", "FR21-3000-1008-79B3-8100-0000-078", "BDFEFRPPCCT", "0381000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU JURA", "FR10-3000-1004-86A3-9400-0000-052", "BDFEFRPPCCT", "0390000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES LANDES", "FR82-3000-1005-54A4-0400-0000-050", "BDFEFRPPCCT", "0400000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU LOIR-ET-CHER", "FR58-3000-1002-08A4-1400-0000-050", "BDFEFRPPCCT", "0410000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA LOIRE", "FR79-3000-1007-29A4-2400-0000-043", "BDFEFRPPCCT", "0420000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE ROANNE", "FR47-3000-1006-88B4-2000-0000-065", "BDFEFRPPCCT", "0422000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA HAUTE-LOIRE", "FR48-3000-1006-62A4-3400-0000-029", "BDFEFRPPCCT", "0430000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA LOIRE-ATLANTIQUE", "FR62-3000-1005-89A4-4400-0000-008", "BDFEFRPPCCT", "0440000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE SAINT-NAZAIRE", "FR52-3000-1007-52B4-4000-0000-074", "BDFEFRPPCCT", "0441000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DU LOIRET", "FR61-3000-1006-15A4-5400-0000-054", "BDFEFRPPCCT", "0450000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU LOT", "FR64-3000-1002-46A4-6400-0000-011", "BDFEFRPPCCT", "0460000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU LOT-ET-GARONNE", "FR21-3000-1001-03A4-7400-0000-070", "BDFEFRPPCCT", "0470000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA LOZÈRE", "FR42-3000-1005-27A4-8400-0000-063", "BDFEFRPPCCT", "0480000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU MAINE-ET-LOIRE", "FR35-3000-1001-27A4-9400-0000-097", "BDFEFRPPCCT", "0490000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA MANCHE", "FR56-3000-1007-45A5-0400-0000-090", "BDFEFRPPCCT", "0500000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA MARNE", "FR74-3000-1002-77A5-1400-0000-077", "BDFEFRPPCCT", "0510000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE REIMS", "FR14-3000-1006-73B5-1100-0000-009", "BDFEFRPPCCT", "0512000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA HAUTE-MARNE", "FR36-3000-1002-95A5-2400-0000-049", "BDFEFRPPCCT", "0520000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA MAYENNE", "FR67-3000-1004-59A5-3400-0000-062", "BDFEFRPPCCT", "0530000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA MEURTHE-ET-MOSELLE", "FR10-3000-1005-83A5-4400-0000-093", "BDFEFRPPCCT", "0540000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA MEUSE", "FR37-3000-1001-72A5-5400-0000-001", "BDFEFRPPCCT", "0550000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU MORBIHAN", "FR74-3000-1008-59A5-6400-0000-026", "BDFEFRPPCCT", "0560000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA MOSELLE", "FR27-3000-1005-29A5-7400-0000-077", "BDFEFRPPCCT", "0570000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE SARREGUEMINES", "FR81-3000-1007-74B5-7000-0000-077", "BDFEFRPPCCT", "0571000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA NIÈVRE", "FR73-3000-1005-94A5-8400-0000-023", "BDFEFRPPCCT", "0580000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DU NORD", "FR48-3000-1004-68A5-9400-0000-021", "BDFEFRPPCCT", "0590000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE DOUAI", "FR49-3000-1003-45B5-9400-0000-070", "BDFEFRPPCCT", "0593000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE DUNKERQUE", "FR26-3000-1003-61B5-9500-0000-087", "BDFEFRPPCCT", "0594000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE VALENCIENNES", "FR07-3000-1008-55B5-9700-0000-078", "BDFEFRPPCCT", "0595000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'OISE", "FR85-3000-1001-85A6-0400-0000-046", "BDFEFRPPCCT", "0600000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'ORNE", "FR54-3000-1001-18A6-1400-0000-032", "BDFEFRPPCCT", "0610000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU PAS-DE-CALAIS", "FR90-3000-1001-52A6-2400-0000-055", "BDFEFRPPCCT", "0620000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE BOULOGNE-SUR-MER", "FR50-3000-1002-22B6-2300-0000-056", "BDFEFRPPCCT", "0622000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DU PUY-DE-DOME", "FR88-3000-1003-01A6-3400-0000-002", "BDFEFRPPCCT", "0630000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES PYRÉNÉES-ATLANTIQUES", "FR57-3000-1006-22A6-4400-0000-085", "BDFEFRPPCCT", "0640000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES HAUTES-PYRÉNÉES", "FR46-3000-1008-11A6-5400-0000-014", "BDFEFRPPCCT", "0650000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES PYRÉNÉES-ORIENTALES", "FR38-3000-1006-31A6-6400-0000-046", "BDFEFRPPCCT", "0660000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DU BAS-RHIN", "FR35-3000-1008-06A6-7400-0000-088", "BDFEFRPPCCT", "0670000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE HAGUENAU", "FR72-3000-1004-26B6-7000-0000-054", "BDFEFRPPCCT", "0671000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU HAUT-RHIN", "FR43-3000-1003-07A6-8400-0000-055", "BDFEFRPPCCT", "0680000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE MULHOUSE", "FR25-3000-1005-81B6-8000-0000-008", "BDFEFRPPCCT", "0681000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DU RHÔNE", "FR73-3000-1004-97A6-9400-0000-066", "BDFEFRPPCCT", "0690000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA HAUTE-SAÔNE", "FR81-3000-1008-71A7-0400-0000-033", "BDFEFRPPCCT", "0700000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA SAÔNE-ET-LOIRE", "FR58-3000-1004-99A7-1400-0000-035", "BDFEFRPPCCT", "0710000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA SARTHE", "FR28-3000-1005-03A7-2400-0000-023", "BDFEFRPPCCT", "0720000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA SAVOIE", "FR59-3000-1002-79A7-3400-0000-036", "BDFEFRPPCCT", "0730000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA HAUTE-SAVOIE", "FR16-3000-1001-36A7-4400-0000-095", "BDFEFRPPCCT", "0740000") Then
            Return False
        End If
        ' This entry and the next do not follow the DDFiP, DRFiP or RF naming, and their account
        ' strings carry U and W where other entries have A or B. Nothing in this function treats
        ' them differently; they are inserted like any other.
        If Not V51_InsererEtabTeneurCompte("RECETTE GÉNÉRALE DES FINANCES DE PARIS", "FR13-3000-1000-64U7-5400-0000-006", "BDFEFRPPCCT", "0750000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("TG DE L’ASS. PUB. DES HÔPITAUX DE PARIS", "FR13-3000-1000-64W7-5400-0000-003", "BDFEFRPPCCT", "0753000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA SEINE-MARITIME", "FR50-3000-1007-07A7-6400-0000-065", "BDFEFRPPCCT", "0760000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE LE HAVRE", "FR57-3000-1004-28B7-6300-0000-063", "BDFEFRPPCCT", "0762000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA SEINE-ET-MARNE", "FR57-3000-1005-25A7-7400-0000-030", "BDFEFRPPCCT", "0770000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE MEAUX", "FR72-3000-1005-23B7-7100-0000-015", "BDFEFRPPCCT", "0772000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES YVELINES", "FR70-3000-1008-66A7-8400-0000-007", "BDFEFRPPCCT", "0780000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE POISSY VAL-DE-SEINE", "FR70-3000-1008-66B7-8000-0000-093", "BDFEFRPPCCT", "0781000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES DEUX-SÈVRES", "FR13-3000-1006-02A7-9400-0000-038", "BDFEFRPPCCT", "0790000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA SOMME", "FR65-3000-1001-23A8-0400-0000-093", "BDFEFRPPCCT", "0800000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU TARN", "FR69-3000-1001-16A8-1400-0000-052", "BDFEFRPPCCT", "0810000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU TARN-ET-GARONNE", "FR86-3000-1005-47A8-2400-0000-037", "BDFEFRPPCCT", "0820000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU VAR", "FR90-3000-1008-31A8-3400-0000-093", "BDFEFRPPCCT", "0830000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE DRAGUIGNAN", "FR45-3000-1003-52B8-3000-0000-089", "BDFEFRPPCCT", "0831000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU VAUCLUSE", "FR11-3000-1001-69A8-4400-0000-080", "BDFEFRPPCCT", "0840000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA VENDÉE", "FR28-3000-1006-97A8-5400-0000-065", "BDFEFRPPCCT", "0850000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA VIENNE", "FR75-3000-1006-39A8-6400-0000-013", "BDFEFRPPCCT", "0860000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA HAUTE-VIENNE", "FR44-3000-1004-75A8-7400-0000-096", "BDFEFRPPCCT", "0870000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES VOSGES", "FR89-3000-1003-72A8-8400-0000-040", "BDFEFRPPCCT", "0880000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'YONNE", "FR26-3000-1001-67A8-9400-0000-059", "BDFEFRPPCCT", "0890000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU TERRITOIRE DE BELFORT", "FR55-3000-1001-89A9-0400-0000-068", "BDFEFRPPCCT", "0900000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE L'ESSONNE", "FR54-3000-1003-12A9-1400-0000-017", "BDFEFRPPCCT", "0910000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DES HAUTS-DE-SEINE", "FR30-3000-1009-36A9-2400-0000-017", "BDFEFRPPCCT", "0920000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DE LA SEINE-SAINT-DENIS", "FR45-3000-1009-34A9-3400-0000-095", "BDFEFRPPCCT", "0930000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE SAINT-DENIS", "FR16-3000-1007-18B9-3000-0000-026", "BDFEFRPPCCT", "0931000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU VAL-DE-MARNE", "FR05-3000-1009-07A9-4400-0000-063", "BDFEFRPPCCT", "0940000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE NOGENT-SUR-MARNE", "FR11-3000-1009-45B9-4000-0000-064", "BDFEFRPPCCT", "0941000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DDFiP DU VAL-D’OISE", "FR82-3000-1006-51A9-5400-0000-071", "BDFEFRPPCCT", "0950000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("RF DE SARCELLES", "FR82-3000-1006-51B9-5000-0000-060", "BDFEFRPPCCT", "0951000") Then
            Return False
        End If
        ' Rows go in strictly in call order, so these two land after 0950000 even though their
        ' fourth arguments, 9300000 and 0756000, would sort elsewhere. Any reader that needs an
        ' ordering must sort on the column itself.
        If Not V51_InsererEtabTeneurCompte("TG POUR L’ETRANGER (Nantes)", "FR88-3000-1005-89A4-4B00-0000-076", "BDFEFRPPCCT", "9300000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("AG. COMPT. DES SVC. INDUS. DE L’ARMEMENT", "FR13-3000-1000-64Y7-5400-0000-097", "BDFEFRPPCCT", "0756000") Then
            Return False
        End If

        ' The six remaining entries pass IDDOFRP1XXX as the third argument instead of BDFEFRPPCCT.
        ' Their account strings have 4515 as the second block rather than 3000.
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA GUADELOUPE", "FR07-4515-9000-021A-0400-0000-017", "IDDOFRP1XXX", "1010000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA GUYANE", "FR64-4515-9000-042A-0400-0000-034", "IDDOFRP1XXX", "1020000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA MARTINIQUE", "FR80-4515-9000-053A-0400-0000-066", "IDDOFRP1XXX", "1030000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA REUNION", "FR21-4515-9000-067A-0400-0000-045", "IDDOFRP1XXX", "1040000") Then
            Return False
        End If
        If Not V51_InsererEtabTeneurCompte("SAINT-PIERRE ET MIQUELON", "FR37-4515-9000-078A-0400-0000-077", "IDDOFRP1XXX", "1050000") Then
            Return False
        End If
        ' The fourth argument 1430000 breaks the 1010000 to 1050000 run of the five entries before
        ' it. Values are taken exactly as written; nothing here derives or checks them.
        If Not V51_InsererEtabTeneurCompte("DRFiP DE LA MAYOTTE", "FR81-4515-9000-084A-0400-0000-068", "IDDOFRP1XXX", "1430000") Then
            Return False
        End If

        ' Only reached when every call above returned True; there is no other path to True.
        Return True

    End Function

    ''' <summary>
    ''' Runs three steps in a fixed order: copy host ids into TSC_HoteSepa, copy the id counter,
    ''' then assign RUM values. The RUM query joins on rows that only exist after the first step. A
    ''' database failure shows BDD.ErrorMessage and returns False. A Sepa failure returns False with
    ''' no message from here. Nothing completed before a failure is undone.
    ''' </summary>
    Public Shared Function V51_RemplirTableHoteSepa() As Boolean
        '*** Attention, cela suppose que les 2 tables sont vides...
        'Copie des idHote de TSF_Hote dans TSC_Hote_Sepa
        Dim Sql As String = "  INSERT INTO TSC_HoteSepa (HoteSepa_Id, Hote_Id) "
        ' Each row copies Hote_Id into both columns, so after this step HoteSepa_Id equals Hote_Id
        ' for every host, e.g. host 42 gets HoteSepa_Id 42.
        Sql &= "   SELECT Hote_Id, Hote_Id FROM TSF_Hote"
        ' On failure the user sees BDD.ErrorMessage and no later step runs, so neither the counter
        ' row nor any RUM is created.
        If Not BDD.ExecuteInsert(Sql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'copie des ServeurId_Prochain_Id de ZZZ_ServeurId dans la nouvelle table
        Dim mDs As New DataSet
        ' Reads the counter kept for TSF_Hote so that the counter row created below for
        ' TSC_HoteSepa starts at the same value, matching the ids just copied from TSF_Hote.
        Sql = "  SELECT ServeurId_Prochain_Id FROM ZZZ_ServeurId "
        Sql &= " WHERE ServeurId_Nom_Table = 'TSF_Hote' "
        ' The result is loaded into mDs under the table name NextId, which the checks below read
        ' back.
        If Not BDD.ExecuteSelect(Sql, "NextId", mDs, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Only a result of exactly one row is used. With zero rows or duplicate rows for TSF_Hote,
        ' the block is skipped without error, no counter row is written for TSC_HoteSepa, and the
        ' function carries on to the RUM step.
        If mDs.Tables("NextId").Rows.Count = 1 Then
            ' A NULL counter value is skipped in the same silent way, so in that case too no
            ' counter row is written.
            If Not IsDBNull(mDs.Tables("NextId").Rows(0)("ServeurId_Prochain_Id")) Then
                ' The counter is concatenated as text into the VALUES list, which Option Strict
                ' Off allows with an Object operand; e.g. a value of 1250 gives VALUES
                ' ('TSC_HoteSepa', 1250). This is an INSERT, not an update, so running the
                ' function again adds another TSC_HoteSepa row to ZZZ_ServeurId.
                Sql = " INSERT INTO ZZZ_ServeurId (ServeurId_Nom_Table, ServeurId_Prochain_Id) VALUES ('TSC_HoteSepa', " & mDs.Tables("NextId").Rows(0)("ServeurId_Prochain_Id") & ")"
                ' A failure here leaves TSC_HoteSepa already filled by the first step but with no
                ' counter row.
                If Not BDD.ExecuteInsert(Sql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If

        'Génération de RUM uniques pour chaque hote disposant d'un RIB autorisant le prélèvement.
        Dim HotesPrelevables As New DataSet
        ' DISTINCT is needed because the join with TSC_HoteRib yields one row per matching RIB
        ' row. Without it, a host with two qualifying RIB rows would appear twice and go through
        ' the RUM loop twice.
        Sql = "  SELECT DISTINCT Hote_Id, HoteSepa_Id "
        Sql &= " FROM TSC_HoteSepa "
        Sql &= "   INNER JOIN TSF_Hote USING (Hote_Id) "
        ' Inner joins leave out any host that has no TSC_HoteRib row, or that is missing from
        ' TSF_Hote or TSC_HoteSepa, so such a host gets no RUM.
        Sql &= "   INNER JOIN TSC_HoteRib USING (Hote_Id) "
        ' Only rows with HoteRib_AutorisePrelev true qualify. Rows where it is false or NULL do
        ' not match, so a host whose RIB rows are all like that is skipped.
        Sql &= " WHERE HoteRib_AutorisePrelev = True "
        If Not BDD.ExecuteSelect(Sql, "HotesPrelevables", HotesPrelevables, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Dim RUM As String
        ' Hosts are handled one at a time in the order the query returns them; there is no ORDER
        ' BY, so that order is not fixed.
        For Each l As DataRow In HotesPrelevables.Tables("HotesPrelevables").Rows
            ' The RUM is generated from Hote_Id, while the assignment below uses HoteSepa_Id from
            ' the same row; after the first step both hold the same number.
            RUM = Sepa.GenerateRUM(CInt(l("Hote_Id")))
            ' A Nothing result ends the function with False and no message from here. Hosts
            ' earlier in the loop have already been through AttribuerNouvelleRUM, which is not
            ' undone, and later hosts are not processed.
            If RUM Is Nothing Then Return False

            ' The stored value is the generated one with two plus signs in front, e.g. a generated
            ' ABC123 becomes ++ABC123. Any comparison with raw GenerateRUM output has to allow for
            ' this prefix.
            RUM = "++" & RUM
            ' Now() is read anew on each pass, so hosts in the same run can get slightly different
            ' timestamps. A False result ends the function the same way as a failed generation.
            If Not Sepa.AttribuerNouvelleRUM(CInt(l("HoteSepa_Id")), RUM, Now()) Then Return False
        Next
        ' Also reached when no host qualifies: the loop body never runs and the function still
        ' reports success.
        Return True
    End Function

End Class
