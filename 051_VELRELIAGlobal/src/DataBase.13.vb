' Upgrades the database to version 21 inside one transaction. It reserves thirteen account ids
' with repeated NextId('TSC_Compte') queries, inserts those accounts, and then seeds the ELRETRA
' advance types, sources, grant types, bonuses and statistic type. Each of these rows points back
' to ids reserved earlier. It then adds a configuration row for every school that lacks one,
' restructures ksk_prelev, records '21' as VersionBDD, commits and closes. Because later inserts
' use ids fetched by earlier steps as foreign keys, the steps must run in this order. The first
' step that reports failure ends the function with False.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Environnement
Imports VELRELIA.Protocole
Imports VELRELIA.Data
Imports VELRELIA.Ressources
Imports System.Windows.Forms

Partial Public Class DataBase

#Region "Méthodes Privées"

#Region "Mise à niveau"

    ''' <summary>
    ''' Returns True only after every insert, the schema change, the version update, the commit and
    ''' the close have all reported success. Each BDD call is checked right away, and the first
    ''' False stops the remaining steps.
    ''' </summary>
    Private Shared Function UpgradeV21() As Boolean


        '---> Ouverture de la base de données
        If BDD.Open() = False Then
            ' At this point no transaction has been opened, so nothing has been written yet.
            Return False
        End If

        '---> Ouverture de la transaction
        If BDD.BeginTransaction(False) = False Then
            ' All the work below runs between this call and CommitTransaction. Every later
            ' Execute* call passes False as its last argument, the same as here.
            Return False
        End If

        '---> Récupération des Id des Comptes 

        Dim ds As New DataSet


        '---> Id Créance en cours 
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            ' Every account id comes from its own NextId query rather than being computed locally.
            ' The thirteen values become Compte_Id keys and are reused further down, so each one
            ' must differ from the others.
            Return False
        End If
        ' Reads the first cell of the first result table. CType to Integer throws if that cell is
        ' DBNull or cannot be converted, so a missing sequence value raises an exception instead
        ' of returning False.
        Dim IdCreanceEnCours As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ' Clearing ds before each query means the next read of Tables(0) does not depend on a
        ' table left over from the previous result.
        ds = Nothing

        '---> Id Créance passée
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdCreancePassee As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id Contentieux
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdContentieux As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id Excédent Trop-Perçu
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdExcedentTropPerçu As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id Excédent Fonds Sociaux
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdExcedentFondsSociaux As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id Excédent Aides Région
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdExcedentAidesRegion As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id Excédent Aides Départ.
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdExcedentAidesDepart As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id Excédent Aides Etat
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdExcedentAidesEtat As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id 'Fond Social'
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdFondSocial As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id 'Aides Région'
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdAidesRegion As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id 'Aides Départ.'
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdAidesDepart As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id 'Aides Etat'
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdAidesEtat As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing

        '---> Id 'Caisse Forfaits'
        If BDD.ExecuteSelect("SELECT NextId('TSC_Compte')", "ProchainId", ds, False) = False Then
            Return False
        End If
        ' Unlike the earlier ids, ds is not cleared after this read; it is set to Nothing again
        ' just before the first ELRETRA_TypeAvance query.
        Dim IdCaisseForfaits As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)

        ' Several INSERT statements are joined with semicolons in this one string and sent in a
        ' single ExecuteInsert call. The Integer ids are turned into text by concatenation.
        Dim Requete As String

        '---> Insertions des comptes 
        Requete = "  INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        ' All thirteen accounts are written with Compte_Bloque False and Appli_Id 11. Only the id,
        ' the Compte_Cpt_Affect number and the label change from row to row.
        Requete &= " VALUES      (" & IdCreanceEnCours & "       ,              4112,      'Créance en cours',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdCreancePassee & " ,              4111,        'Créance passée',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdContentieux & "   ,               416,           'Contentieux',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdExcedentTropPerçu & "          ,              4191,   'Excédent Trop-Perçu',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        ' Every "Excédent" account created here is later linked to exactly one ELRETRA_TypeAvance
        ' row through its Compte_Id.
        Requete &= " VALUES      (" & IdExcedentFondsSociaux & "          ,            441164,'Excédent Fonds Sociaux',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdExcedentAidesRegion & "         ,            441281, 'Excédent Aides Région',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdExcedentAidesDepart & "         ,            441282,'Excédent Aides Départ.',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte  (Compte_Id        , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdExcedentAidesEtat & "        ,             44112,   'Excédent Aides Etat',         False,      11 ); "

        ' The insert order differs from the order the ids were fetched; for example, IdAidesEtat
        ' is inserted before IdFondSocial. Each row takes its key from its own variable, so
        ' reordering these statements does not change which id goes with which label.
        Requete &= " INSERT INTO TSC_Compte   (Compte_Id       , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdAidesEtat & "       ,              7412,            'Aides Etat',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte   (Compte_Id       , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdAidesRegion & "        ,              7442,          'Aides Région',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte   (Compte_Id       , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdAidesDepart & "        ,              7443,         'Aides Départ.',         False,      11 ); "

        Requete &= " INSERT INTO TSC_Compte   (Compte_Id       , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        Requete &= " VALUES      (" & IdFondSocial & "         ,             74117,           'Fond Social',         False,      11 ); "


        Requete &= " INSERT INTO TSC_Compte   (Compte_Id       , Compte_Cpt_Affect,              Compte_Lib, Compte_Bloque, Appli_Id) "
        ' IdCaisseForfaits is reused below as EtabConfig_CompteHebergement for every school
        ' configured by this upgrade.
        Requete &= " VALUES      (" & IdCaisseForfaits & ",             70621,       'Caisse Forfaits',         False,      11 ); "

        ' This single call writes all thirteen accounts. The ELRETRA inserts below reference these
        ' Compte_Id values, so this call must come first.
        If BDD.ExecuteInsert(Requete, False) = False Then
            Return False
        End If

        '----------------------------------------------
        '---> Chargement des tables de ELRETRA
        '----------------------------------------------


        '---> Récupération des Id


        '---> Type Avance
        '-------------------------
        ds = Nothing
        ' Five advance-type ids are reserved here, one query each, in the same way as the account
        ' ids.
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_TypeAvance')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdTADAide As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_TypeAvance')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdTADRegion As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_TypeAvance')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdTADDepart As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_TypeAvance')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdTADFondSocial As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_TypeAvance')", "ProchainId", ds, False) = False Then
            Return False
        End If
        ' IdTADTropPercu is the only advance type without a matching source. It is used instead as
        ' EtabConfig_TypeAvanceRappelEncaiss in each school configuration.
        Dim IdTADTropPercu As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)

        Requete = "  INSERT INTO ELRETRA_TypeAvance (TypeAvance_Id,          TypeAvance_Lib, TypeAvance_Num,             Compte_Id) "
        ' Each advance type takes an "Excédent" account as its Compte_Id and a TypeAvance_Num from
        ' 1 to 5 in statement order. For example, IdTADAide gets 'Excédent Aides Etat', number 1,
        ' and Compte_Id = IdExcedentAidesEtat.
        Requete &= " VALUES           (" & IdTADAide & ",   'Excédent Aides Etat',              1, " & IdExcedentAidesEtat & "); "

        Requete &= " INSERT INTO ELRETRA_TypeAvance (TypeAvance_Id,          TypeAvance_Lib, TypeAvance_Num,             Compte_Id) "
        Requete &= " VALUES           (" & IdTADRegion & " , 'Excédent Aides Région',              2, " & IdExcedentAidesRegion & " ); "

        Requete &= " INSERT INTO ELRETRA_TypeAvance (TypeAvance_Id,          TypeAvance_Lib, TypeAvance_Num,             Compte_Id) "
        Requete &= " VALUES           (" & IdTADDepart & " ,'Excédent Aides Départ.',              3, " & IdExcedentAidesDepart & " ); "

        Requete &= " INSERT INTO ELRETRA_TypeAvance (TypeAvance_Id,          TypeAvance_Lib, TypeAvance_Num,             Compte_Id) "
        Requete &= " VALUES           (" & IdTADFondSocial & "  ,'Excédent Fonds Sociaux',              4, " & IdExcedentFondsSociaux & "  ); "


        Requete &= " INSERT INTO ELRETRA_TypeAvance (TypeAvance_Id,          TypeAvance_Lib, TypeAvance_Num,             Compte_Id) "
        Requete &= " VALUES           (" & IdTADTropPercu & "  ,   'Excédent Trop-Perçu',              5, " & IdExcedentTropPerçu & "  ); "

        ' This runs after the account insert, so every Compte_Id here refers to a row already
        ' written in this transaction.
        If BDD.ExecuteInsert(Requete, False) = False Then
            Return False
        End If

        '---> Source
        '-------------------------

        ds = Nothing
        ' Four source ids are reserved, one for each aid type that has both an aid account and an
        ' advance type.
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_Source')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdSouAide As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_Source')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdSouRegion As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_Source')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdSouDepart As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)
        ds = Nothing
        If BDD.ExecuteSelect("SELECT NextId('ELRETRA_Source')", "ProchainId", ds, False) = False Then
            Return False
        End If
        Dim IdSouFondSocial As Integer = CType(ds.Tables(0).Rows(0)(0), Integer)


        Requete = "  INSERT INTO ELRETRA_Source (Source_Id,      Source_Lib,             Compte_Id,          TypeAvance_Id) "
        ' Each source joins an aid account (not its "Excédent" twin) to the matching advance type.
        ' For example, 'Aides Région' gets Compte_Id = IdAidesRegion and TypeAvance_Id =
        ' IdTADRegion.
        Requete &= " VALUES       (" & IdSouAide & ",    'Aides Etat'," & IdAidesEtat & "," & IdTADAide & "); "

        Requete &= " INSERT INTO ELRETRA_Source (Source_Id,      Source_Lib,             Compte_Id,          TypeAvance_Id) "
        Requete &= " VALUES       (" & IdSouRegion & " ,  'Aides Région'," & IdAidesRegion & " ," & IdTADRegion & " ); "

        Requete &= " INSERT INTO ELRETRA_Source (Source_Id,      Source_Lib,             Compte_Id,          TypeAvance_Id) "
        Requete &= " VALUES       (" & IdSouDepart & " , 'Aides Départ.'," & IdAidesDepart & " ," & IdTADDepart & " ); "

        Requete &= " INSERT INTO ELRETRA_Source (Source_Id,      Source_Lib,             Compte_Id,          TypeAvance_Id) "
        Requete &= " VALUES       (" & IdSouFondSocial & "  ,   'Fond Social'," & IdFondSocial & "  ," & IdTADFondSocial & "  ); "


        ' Needs both the account rows and the advance-type rows written above, because each source
        ' references one of each.
        If BDD.ExecuteInsert(Requete, False) = False Then
            Return False
        End If



        '---> Typologie Bourse
        '-------------------------

        '---> Insertion des types
        Requete = "  INSERT INTO ELRETRA_Bourse (Bourse_Id, Bourse_Code_Gep,                               Bourse_Lib, Bourse_Lib_Court, Bourse_Part, Bourse_Nb_PartTaux, Bourse_Paiement_Separe, Bourse_Avant_RP) "
        ' Here the id comes from NextId inside the SQL itself and is never read back, because no
        ' later step refers to a specific grant. The second-cycle row has Bourse_Part True and 0
        ' for Bourse_Nb_PartTaux. The three first-cycle rows have Bourse_Part False and 1, 2 and
        ' 3.
        Requete &= " VALUES      (NextId('ELRETRA_Bourse'),               1,          'Bourse nationale second cycle',            'NAT.',        True,                  0,                  False,            True); "

        Requete &= " INSERT INTO ELRETRA_Bourse (Bourse_Id, Bourse_Code_Gep,                               Bourse_Lib, Bourse_Lib_Court, Bourse_Part, Bourse_Nb_PartTaux, Bourse_Paiement_Separe, Bourse_Avant_RP) "
        Requete &= " VALUES      (NextId('ELRETRA_Bourse'),              81,'Bourse nationale premier cycle - Taux 1',            'NAT.',       False,                  1,                  False,            True); "

        Requete &= " INSERT INTO ELRETRA_Bourse (Bourse_Id, Bourse_Code_Gep,                               Bourse_Lib, Bourse_Lib_Court, Bourse_Part, Bourse_Nb_PartTaux, Bourse_Paiement_Separe, Bourse_Avant_RP) "
        Requete &= " VALUES      (NextId('ELRETRA_Bourse'),              82,'Bourse nationale premier cycle - Taux 2',            'NAT.',       False,                  2,                  False,            True); "

        Requete &= " INSERT INTO ELRETRA_Bourse (Bourse_Id, Bourse_Code_Gep,                               Bourse_Lib, Bourse_Lib_Court, Bourse_Part, Bourse_Nb_PartTaux, Bourse_Paiement_Separe, Bourse_Avant_RP) "
        Requete &= " VALUES      (NextId('ELRETRA_Bourse'),              83,'Bourse nationale premier cycle - Taux 3',            'NAT.',       False,                  3,                  False,            True); "


        ' All four grant types are inserted in one call.
        If BDD.ExecuteInsert(Requete, False) = False Then
            Return False
        End If

        '---> Typologie Primes
        '-------------------------

        '---> Insert Primes
        Requete = "  INSERT INTO ELRETRA_Subvention (Subvention_Id,                Subvention_Lib, Subvention_Lib_Court, Subvention_Paiement_Separe, Subvention_Avant_RP,          Source_Id) "
        ' All seven bonuses take IdSouAide as their Source_Id and have Subvention_Avant_RP True.
        ' Doubled apostrophes such as d''entrée put a single quote inside the SQL string literal.
        Requete &= " VALUES          (NextId('ELRETRA_Subvention'),'Prime d''entrée en terminale',               'TERM',                      False,                True," & IdSouAide & "); "

        Requete &= " INSERT INTO ELRETRA_Subvention (Subvention_Id,                Subvention_Lib, Subvention_Lib_Court, Subvention_Paiement_Separe, Subvention_Avant_RP,          Source_Id) "
        Requete &= " VALUES          (NextId('ELRETRA_Subvention'), 'Prime d''entrée en première',               'PREM',                      False,                True," & IdSouAide & "); "

        Requete &= " INSERT INTO ELRETRA_Subvention (Subvention_Id,                Subvention_Lib, Subvention_Lib_Court, Subvention_Paiement_Separe, Subvention_Avant_RP,          Source_Id) "
        Requete &= " VALUES          (NextId('ELRETRA_Subvention'),  'Prime d''entrée en seconde',                'SEC',                      False,                True," & IdSouAide & "); "

        Requete &= " INSERT INTO ELRETRA_Subvention (Subvention_Id,                Subvention_Lib, Subvention_Lib_Court, Subvention_Paiement_Separe, Subvention_Avant_RP,          Source_Id) "
        ' This is the only bonus with Subvention_Paiement_Separe True; the other six have False.
        Requete &= " VALUES          (NextId('ELRETRA_Subvention'),         'Prime d''équipement',              'EQUIP',                       True,                True," & IdSouAide & "); "

        Requete &= " INSERT INTO ELRETRA_Subvention (Subvention_Id,                Subvention_Lib, Subvention_Lib_Court, Subvention_Paiement_Separe, Subvention_Avant_RP,          Source_Id) "
        Requete &= " VALUES          (NextId('ELRETRA_Subvention'),      'Prime de qualification',               'QUAL',                      False,                True," & IdSouAide & "); "

        Requete &= " INSERT INTO ELRETRA_Subvention (Subvention_Id,                Subvention_Lib, Subvention_Lib_Court, Subvention_Paiement_Separe, Subvention_Avant_RP,          Source_Id) "
        Requete &= " VALUES          (NextId('ELRETRA_Subvention'),             'Prime de mérite',              'MERIT',                      False,                True," & IdSouAide & "); "


        Requete &= " INSERT INTO ELRETRA_Subvention (Subvention_Id,                Subvention_Lib, Subvention_Lib_Court, Subvention_Paiement_Separe, Subvention_Avant_RP,          Source_Id) "
        Requete &= " VALUES          (NextId('ELRETRA_Subvention'), 'Prime d''aide à l''internat',              'INTER',                      False,                True," & IdSouAide & "); "

        ' Relies on the ELRETRA_Source insert having succeeded, because each bonus references
        ' IdSouAide.
        If BDD.ExecuteInsert(Requete, False) = False Then
            Return False
        End If

        '---> Insert Types Stat
        Requete = "  INSERT INTO ELRETRA_StatElretra (StatElretra_Id,           StatElretra_Lib) "
        ' A single statistic type is created, with an id drawn inside the SQL in the same way as
        ' the grants and bonuses.
        Requete &= " VALUES       (NextId('ELRETRA_StatELRETRA'),'FARPI'); "

        If BDD.ExecuteInsert(Requete, False) = False Then
            Return False
        End If

        '---> Initialisation de la table ELRETRA_ETAB_CONFIG
        '-----------------------------------------------
        '---> Récupération des établissements
        Dim EtabSansConfigELRETRA As New DataSet
        ' Only schools with no ELRETRA_EtabConfig row are selected. Schools that already have a
        ' configuration are left as they are. When every school is already configured, the loop
        ' below does nothing.
        If BDD.ExecuteSelect("SELECT Etab_Id " & _
                             "FROM TSF_Etab " & _
                             "WHERE Etab_Id NOT IN (SELECT ELRETRA_EtabConfig.Etab_Id " & _
                                                   "FROM ELRETRA_EtabConfig)", "EtabSansConfigELRETRA", EtabSansConfigELRETRA, _
         False) = False Then
            ' The school list is read in the same transaction as the inserts above, so the loop
            ' sees the data written so far.
            Return False
        End If

        '---> Boucle sur les établissements pour insérer la configuration 
        For Each EtabRow As DataRow In EtabSansConfigELRETRA.Tables("EtabSansConfigELRETRA").Rows

            ' Each school gets its own statement and its own ExecuteInsert call. Every school
            ' points to the same shared values: IdCaisseForfaits for lodging, the three
            ' receivable/dispute accounts, IdSouAide as grant source and IdTADTropPercu for the
            ' reminder advance type.
            Requete = "  INSERT INTO ELRETRA_EtabConfig (EtabConfig_Id,        Etab_Id      , EtabConfig_CompteHebergement, EtabConfig_CompteCreance, EtabConfig_CompteCreancePassee, EtabConfig_CompteContentieux, EtabConfig_SourceBourse, EtabConfig_TypeAvanceRappelEncaiss) "
            ' EtabRow("Etab_Id") is an Object joined to the string by late binding, which Option
            ' Strict Off allows. The ids are written into the SQL text as numbers.
            Requete &= " VALUES          (NextId('ELRETRA_EtabConfig')," & EtabRow("Etab_Id") & _
                                "," & IdCaisseForfaits & _
                                "," & IdCreanceEnCours & "   ," & _
                                IdCreancePassee & "   ," & _
                                IdContentieux & "   ," & _
                                IdSouAide & "    ," & _
                                IdTADTropPercu & "               );"

            ' If one school fails, the loop stops with False, and the schools after it get no
            ' configuration row from this run.
            If BDD.ExecuteInsert(Requete, False) = False Then
                Return False
            End If

        Next

        '---> Fonds Social : Changement de la structure de la table 

        Requete = " ALTER TABLE ksk_prelev DROP COLUMN appli_id;" & vbNewLine

        ' The column is added without a value, and is then set to MAIN storage and made NOT NULL.
        ' The SET NOT NULL step succeeds only if ksk_prelev has no rows, because existing rows
        ' would hold NULL in compte_id.
        Requete &= " ALTER TABLE ksk_prelev ADD COLUMN compte_id numeric;" & vbNewLine
        Requete &= " ALTER TABLE ksk_prelev ALTER COLUMN compte_id SET STORAGE MAIN;" & vbNewLine
        Requete &= " ALTER TABLE ksk_prelev ALTER COLUMN compte_id SET NOT NULL;" & vbNewLine

        ' The statements are PostgreSQL DDL (COMMENT ON COLUMN, SET STORAGE, USING btree).
        ' vbNewLine only separates them inside the one string sent below.
        Requete &= " COMMENT ON COLUMN ksk_prelev.compte_id IS 'Identifiant du compte à créditer';" & vbNewLine

        Requete &= " ALTER TABLE ksk_prelev"
        ' vbTab is the only whitespace between "ksk_prelev" and "ADD CONSTRAINT" and between
        ' "MATCH SIMPLE" and "ON UPDATE"; without it the SQL words would run together.
        Requete &= vbTab + "ADD CONSTRAINT fkc_ksk_prelev_tsc_compte FOREIGN KEY (compte_id)"
        ' With CASCADE on both actions, deleting an account deletes its ksk_prelev rows, and
        ' changing a compte_id updates them to the new value.
        Requete &= " REFERENCES tsc_compte (compte_id) MATCH SIMPLE"
        Requete &= vbTab + "ON UPDATE CASCADE ON DELETE CASCADE;" + vbNewLine

        Requete &= " CREATE INDEX fki_ksk_prelev_tsc_compte"
        Requete &= vbTab + "ON ksk_prelev Using btree (compte_id);"


        ' Uses ExecuteCommand because these are schema statements, not row inserts. All of them
        ' are sent in a single call, so one failing statement makes the whole call report False.
        If BDD.ExecuteCommand(Requete, False) = False Then
            Return False
        End If


        '--------------------------------------------------------
        '---> Mise à jour de la version de la base de données
        '--------------------------------------------------------
        Requete = "UPDATE ZZZ_Parametre "
        ' The value is written as the text '21' in Parametre_Valeur, on the ZZZ_Parametre row
        ' whose Parametre_Nom is 'VersionBDD'.
        Requete &= " SET "
        Requete &= vbTab + "Parametre_Valeur = '21' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "
        ' The version is updated inside the same transaction as the data and schema changes, so it
        ' is committed together with them.
        If BDD.ExecuteUpdate(Requete, False) = False Then
            Return False
        End If

        '---> Validation de la transaction
        If BDD.CommitTransaction() = False Then
            Return False
        End If

        '---> Fermeture de la base de données
        If BDD.Close() = False Then
            Return False
        End If

        '---> Sortie
        Return True

    End Function

#End Region

#End Region

End Class
